''' <summary>
''' frmTool.Timer1 fills the text boxes of this window, which are set in its designer part.
''' </summary>
Public Class frmDriverRaceInfo

End Class
