''' <summary>
''' frmTool.Timer1 fills the labels of this window, which are set in its designer part.
''' </summary>
Public Class frmActiveDriver

End Class
