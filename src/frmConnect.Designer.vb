<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnect
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpConnect = New System.Windows.Forms.GroupBox
        Me.lblIP = New System.Windows.Forms.Label
        Me.txtIP = New System.Windows.Forms.TextBox
        Me.lblPort = New System.Windows.Forms.Label
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.lblPass = New System.Windows.Forms.Label
        Me.txtPass = New System.Windows.Forms.TextBox
        Me.cmdConnect = New System.Windows.Forms.Button
        Me.grpConnect.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpConnect
        '
        Me.grpConnect.Controls.Add(Me.lblIP)
        Me.grpConnect.Controls.Add(Me.txtIP)
        Me.grpConnect.Controls.Add(Me.lblPort)
        Me.grpConnect.Controls.Add(Me.txtPort)
        Me.grpConnect.Controls.Add(Me.lblPass)
        Me.grpConnect.Controls.Add(Me.txtPass)
        Me.grpConnect.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpConnect.Location = New System.Drawing.Point(12, 12)
        Me.grpConnect.Name = "grpConnect"
        Me.grpConnect.Size = New System.Drawing.Size(257, 108)
        Me.grpConnect.TabIndex = 6
        Me.grpConnect.TabStop = False
        Me.grpConnect.Text = "Connect"
        '
        'lblIP
        '
        Me.lblIP.Location = New System.Drawing.Point(8, 25)
        Me.lblIP.Name = "lblIP"
        Me.lblIP.Size = New System.Drawing.Size(100, 15)
        Me.lblIP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIP.TabIndex = 0
        Me.lblIP.Text = "IP address"
        '
        'txtIP
        '
        Me.txtIP.Location = New System.Drawing.Point(110, 22)
        Me.txtIP.Name = "txtIP"
        Me.txtIP.Size = New System.Drawing.Size(140, 20)
        Me.txtIP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIP.TabIndex = 1
        Me.txtIP.Text = "127.0.0.1"
        '
        'lblPort
        '
        Me.lblPort.Location = New System.Drawing.Point(8, 51)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(100, 15)
        Me.lblPort.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPort.TabIndex = 2
        Me.lblPort.Text = "Port"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(110, 48)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(140, 20)
        Me.txtPort.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPort.TabIndex = 3
        Me.txtPort.Text = "29999"
        '
        'lblPass
        '
        Me.lblPass.Location = New System.Drawing.Point(8, 77)
        Me.lblPass.Name = "lblPass"
        Me.lblPass.Size = New System.Drawing.Size(100, 15)
        Me.lblPass.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPass.TabIndex = 4
        Me.lblPass.Text = "Admin password"
        '
        'txtPass
        '
        Me.txtPass.Location = New System.Drawing.Point(110, 74)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.Size = New System.Drawing.Size(140, 20)
        Me.txtPass.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPass.TabIndex = 5
        Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'cmdConnect
        '
        Me.cmdConnect.Location = New System.Drawing.Point(183, 128)
        Me.cmdConnect.Name = "cmdConnect"
        Me.cmdConnect.Size = New System.Drawing.Size(86, 26)
        Me.cmdConnect.TabIndex = 20
        Me.cmdConnect.Text = "Connect"
        '
        'frmConnect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(281, 168)
        Me.Controls.Add(Me.grpConnect)
        Me.Controls.Add(Me.cmdConnect)
        Me.AcceptButton = Me.cmdConnect
        Me.Name = "frmConnect"
        Me.Text = "Connect"
        Me.grpConnect.ResumeLayout(False)
        Me.grpConnect.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpConnect As System.Windows.Forms.GroupBox
    Friend WithEvents lblIP As System.Windows.Forms.Label
    Friend WithEvents txtIP As System.Windows.Forms.TextBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents lblPass As System.Windows.Forms.Label
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents cmdConnect As System.Windows.Forms.Button
End Class
