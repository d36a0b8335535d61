<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActiveDriver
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
        Me.grpActiveDriver = New System.Windows.Forms.GroupBox
        Me.lblPositionCaption = New System.Windows.Forms.Label
        Me.lblPosition = New System.Windows.Forms.Label
        Me.lblLapsCaption = New System.Windows.Forms.Label
        Me.lblLaps = New System.Windows.Forms.Label
        Me.lblFrontCaption = New System.Windows.Forms.Label
        Me.lblFrontName = New System.Windows.Forms.Label
        Me.lblFrontGap = New System.Windows.Forms.Label
        Me.lblBehindCaption = New System.Windows.Forms.Label
        Me.lblBehindName = New System.Windows.Forms.Label
        Me.lblBehindGap = New System.Windows.Forms.Label
        Me.grpActiveDriver.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpActiveDriver
        '
        Me.grpActiveDriver.Controls.Add(Me.lblPositionCaption)
        Me.grpActiveDriver.Controls.Add(Me.lblPosition)
        Me.grpActiveDriver.Controls.Add(Me.lblLapsCaption)
        Me.grpActiveDriver.Controls.Add(Me.lblLaps)
        Me.grpActiveDriver.Controls.Add(Me.lblFrontCaption)
        Me.grpActiveDriver.Controls.Add(Me.lblFrontName)
        Me.grpActiveDriver.Controls.Add(Me.lblFrontGap)
        Me.grpActiveDriver.Controls.Add(Me.lblBehindCaption)
        Me.grpActiveDriver.Controls.Add(Me.lblBehindName)
        Me.grpActiveDriver.Controls.Add(Me.lblBehindGap)
        Me.grpActiveDriver.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpActiveDriver.Location = New System.Drawing.Point(12, 12)
        Me.grpActiveDriver.Name = "grpActiveDriver"
        Me.grpActiveDriver.Size = New System.Drawing.Size(296, 134)
        Me.grpActiveDriver.TabIndex = 10
        Me.grpActiveDriver.TabStop = False
        Me.grpActiveDriver.Text = "Active Driver"
        '
        'lblPositionCaption
        '
        Me.lblPositionCaption.Location = New System.Drawing.Point(8, 25)
        Me.lblPositionCaption.Name = "lblPositionCaption"
        Me.lblPositionCaption.Size = New System.Drawing.Size(100, 15)
        Me.lblPositionCaption.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPositionCaption.TabIndex = 0
        Me.lblPositionCaption.Text = "Position"
        '
        'lblPosition
        '
        Me.lblPosition.Location = New System.Drawing.Point(110, 22)
        Me.lblPosition.Name = "lblPosition"
        Me.lblPosition.Size = New System.Drawing.Size(140, 20)
        Me.lblPosition.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPosition.TabIndex = 1
        '
        'lblLapsCaption
        '
        Me.lblLapsCaption.Location = New System.Drawing.Point(8, 51)
        Me.lblLapsCaption.Name = "lblLapsCaption"
        Me.lblLapsCaption.Size = New System.Drawing.Size(100, 15)
        Me.lblLapsCaption.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLapsCaption.TabIndex = 2
        Me.lblLapsCaption.Text = "Laps"
        '
        'lblLaps
        '
        Me.lblLaps.Location = New System.Drawing.Point(110, 48)
        Me.lblLaps.Name = "lblLaps"
        Me.lblLaps.Size = New System.Drawing.Size(140, 20)
        Me.lblLaps.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLaps.TabIndex = 3
        '
        'lblFrontCaption
        '
        Me.lblFrontCaption.Location = New System.Drawing.Point(8, 77)
        Me.lblFrontCaption.Name = "lblFrontCaption"
        Me.lblFrontCaption.Size = New System.Drawing.Size(100, 15)
        Me.lblFrontCaption.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFrontCaption.TabIndex = 4
        Me.lblFrontCaption.Text = "In front"
        '
        'lblFrontName
        '
        Me.lblFrontName.Location = New System.Drawing.Point(110, 74)
        Me.lblFrontName.Name = "lblFrontName"
        Me.lblFrontName.Size = New System.Drawing.Size(110, 20)
        Me.lblFrontName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFrontName.TabIndex = 5
        '
        'lblFrontGap
        '
        Me.lblFrontGap.Location = New System.Drawing.Point(226, 74)
        Me.lblFrontGap.Name = "lblFrontGap"
        Me.lblFrontGap.Size = New System.Drawing.Size(60, 20)
        Me.lblFrontGap.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFrontGap.TabIndex = 6
        '
        'lblBehindCaption
        '
        Me.lblBehindCaption.Location = New System.Drawing.Point(8, 103)
        Me.lblBehindCaption.Name = "lblBehindCaption"
        Me.lblBehindCaption.Size = New System.Drawing.Size(100, 15)
        Me.lblBehindCaption.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBehindCaption.TabIndex = 7
        Me.lblBehindCaption.Text = "Behind"
        '
        'lblBehindName
        '
        Me.lblBehindName.Location = New System.Drawing.Point(110, 100)
        Me.lblBehindName.Name = "lblBehindName"
        Me.lblBehindName.Size = New System.Drawing.Size(110, 20)
        Me.lblBehindName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBehindName.TabIndex = 8
        '
        'lblBehindGap
        '
        Me.lblBehindGap.Location = New System.Drawing.Point(226, 100)
        Me.lblBehindGap.Name = "lblBehindGap"
        Me.lblBehindGap.Size = New System.Drawing.Size(60, 20)
        Me.lblBehindGap.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBehindGap.TabIndex = 9
        '
        'frmActiveDriver
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 154)
        Me.Controls.Add(Me.grpActiveDriver)
        Me.Name = "frmActiveDriver"
        Me.Text = "Active Driver"
        Me.grpActiveDriver.ResumeLayout(False)
        Me.grpActiveDriver.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpActiveDriver As System.Windows.Forms.GroupBox
    Friend WithEvents lblPositionCaption As System.Windows.Forms.Label
    Friend WithEvents lblPosition As System.Windows.Forms.Label
    Friend WithEvents lblLapsCaption As System.Windows.Forms.Label
    Friend WithEvents lblLaps As System.Windows.Forms.Label
    Friend WithEvents lblFrontCaption As System.Windows.Forms.Label
    Friend WithEvents lblFrontName As System.Windows.Forms.Label
    Friend WithEvents lblFrontGap As System.Windows.Forms.Label
    Friend WithEvents lblBehindCaption As System.Windows.Forms.Label
    Friend WithEvents lblBehindName As System.Windows.Forms.Label
    Friend WithEvents lblBehindGap As System.Windows.Forms.Label
End Class
