<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTrack
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Box1 = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.txtZoom = New System.Windows.Forms.TextBox
        Me.txtPosX = New System.Windows.Forms.TextBox
        Me.txtPosY = New System.Windows.Forms.TextBox
        CType(Me.Box1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Box1
        '
        Me.Box1.BackColor = System.Drawing.SystemColors.Info
        Me.Box1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Box1.Location = New System.Drawing.Point(0, 0)
        Me.Box1.Name = "Box1"
        Me.Box1.Size = New System.Drawing.Size(588, 590)
        Me.Box1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Box1.TabIndex = 0
        Me.Box1.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        '
        'txtZoom
        '
        Me.txtZoom.Location = New System.Drawing.Point(611, 12)
        Me.txtZoom.Name = "txtZoom"
        Me.txtZoom.Size = New System.Drawing.Size(88, 20)
        Me.txtZoom.TabIndex = 6
        Me.txtZoom.Text = "250000"
        Me.txtZoom.Visible = False
        '
        'txtPosX
        '
        Me.txtPosX.Location = New System.Drawing.Point(611, 60)
        Me.txtPosX.Name = "txtPosX"
        Me.txtPosX.Size = New System.Drawing.Size(88, 20)
        Me.txtPosX.TabIndex = 7
        Me.txtPosX.Text = "300"
        Me.txtPosX.Visible = False
        '
        'txtPosY
        '
        Me.txtPosY.Location = New System.Drawing.Point(611, 86)
        Me.txtPosY.Name = "txtPosY"
        Me.txtPosY.Size = New System.Drawing.Size(88, 20)
        Me.txtPosY.TabIndex = 8
        Me.txtPosY.Text = "300"
        Me.txtPosY.Visible = False
        '
        'frmTrack
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(591, 594)
        Me.Controls.Add(Me.txtPosY)
        Me.Controls.Add(Me.txtPosX)
        Me.Controls.Add(Me.txtZoom)
        Me.Controls.Add(Me.Box1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmTrack"
        Me.Text = "Track"
        CType(Me.Box1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Box1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtZoom As System.Windows.Forms.TextBox
    Friend WithEvents txtPosX As System.Windows.Forms.TextBox
    Friend WithEvents txtPosY As System.Windows.Forms.TextBox
End Class
