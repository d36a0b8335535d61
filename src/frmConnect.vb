''' <summary>
''' Asks for the game's IP address, InSim port and admin password and hands them to frmTool.Connect.
''' </summary>
Public Class frmConnect
    Private Sub cmdConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnect.Click
        frmTool.Connect(txtIP.Text, Val(txtPort.Text), txtPass.Text)
        Me.Close()
    End Sub
End Class
