Partial Class frmDX
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents boxTrack As System.Windows.Forms.PictureBox
    Friend WithEvents txtPosY As System.Windows.Forms.TextBox
    Friend WithEvents txtPosX As System.Windows.Forms.TextBox
    Friend WithEvents txtZoom As System.Windows.Forms.TextBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtPosY = New System.Windows.Forms.TextBox()
        Me.txtPosX = New System.Windows.Forms.TextBox()
        Me.txtZoom = New System.Windows.Forms.TextBox()
        Me.boxTrack = New System.Windows.Forms.PictureBox()
        CType(Me.boxTrack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtPosY
        '
        Me.txtPosY.Location = New System.Drawing.Point(717, 86)
        Me.txtPosY.Name = "txtPosY"
        Me.txtPosY.Size = New System.Drawing.Size(88, 20)
        Me.txtPosY.TabIndex = 11
        Me.txtPosY.Text = "300"
        Me.txtPosY.Visible = False
        '
        'txtPosX
        '
        Me.txtPosX.Location = New System.Drawing.Point(717, 60)
        Me.txtPosX.Name = "txtPosX"
        Me.txtPosX.Size = New System.Drawing.Size(88, 20)
        Me.txtPosX.TabIndex = 10
        Me.txtPosX.Text = "300"
        Me.txtPosX.Visible = False
        '
        'txtZoom
        '
        Me.txtZoom.Location = New System.Drawing.Point(717, 12)
        Me.txtZoom.Name = "txtZoom"
        Me.txtZoom.Size = New System.Drawing.Size(88, 20)
        Me.txtZoom.TabIndex = 9
        Me.txtZoom.Text = "250000"
        Me.txtZoom.Visible = False
        '
        'boxTrack
        '
        Me.boxTrack.BackColor = System.Drawing.Color.Black
        Me.boxTrack.Location = New System.Drawing.Point(258, 0)
        Me.boxTrack.Name = "boxTrack"
        Me.boxTrack.Size = New System.Drawing.Size(400, 400)
        Me.boxTrack.TabIndex = 0
        Me.boxTrack.TabStop = False
        '
        'frmDX
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.txtPosY)
        Me.Controls.Add(Me.txtPosX)
        Me.Controls.Add(Me.txtZoom)
        Me.Controls.Add(Me.boxTrack)
        Me.KeyPreview = True
        Me.Name = "frmDX"
        Me.Text = "Show DX"
        CType(Me.boxTrack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
