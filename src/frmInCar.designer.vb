<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInCar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents grpInCar As System.Windows.Forms.GroupBox
    Friend WithEvents lblSpeed As System.Windows.Forms.Label
    Friend WithEvents PBRPM As System.Windows.Forms.ProgressBar
    Friend WithEvents lblGear As System.Windows.Forms.Label
    Friend WithEvents lblDM2 As System.Windows.Forms.Label
    Friend WithEvents lblDM1 As System.Windows.Forms.Label
    Friend WithEvents lblFuel As System.Windows.Forms.Label
    Friend WithEvents schalten As System.Windows.Forms.Panel
    Friend WithEvents PitSpeed As System.Windows.Forms.Panel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpInCar = New System.Windows.Forms.GroupBox
        Me.lblSpeed = New System.Windows.Forms.Label
        Me.PBRPM = New System.Windows.Forms.ProgressBar
        Me.lblGear = New System.Windows.Forms.Label
        Me.lblDM2 = New System.Windows.Forms.Label
        Me.lblDM1 = New System.Windows.Forms.Label
        Me.lblFuel = New System.Windows.Forms.Label
        Me.schalten = New System.Windows.Forms.Panel
        Me.PitSpeed = New System.Windows.Forms.Panel
        Me.grpInCar.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpInCar
        '
        Me.grpInCar.Controls.Add(Me.PitSpeed)
        Me.grpInCar.Controls.Add(Me.schalten)
        Me.grpInCar.Controls.Add(Me.lblSpeed)
        Me.grpInCar.Controls.Add(Me.PBRPM)
        Me.grpInCar.Controls.Add(Me.lblGear)
        Me.grpInCar.Controls.Add(Me.lblDM2)
        Me.grpInCar.Controls.Add(Me.lblDM1)
        Me.grpInCar.Controls.Add(Me.lblFuel)
        Me.grpInCar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpInCar.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpInCar.Location = New System.Drawing.Point(12, 12)
        Me.grpInCar.Name = "grpInCar"
        Me.grpInCar.Size = New System.Drawing.Size(258, 171)
        Me.grpInCar.TabIndex = 17
        Me.grpInCar.TabStop = False
        Me.grpInCar.Text = "In Car"
        '
        'lblSpeed
        '
        Me.lblSpeed.AutoSize = True
        Me.lblSpeed.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpeed.Location = New System.Drawing.Point(78, 18)
        Me.lblSpeed.Name = "lblSpeed"
        Me.lblSpeed.Size = New System.Drawing.Size(148, 36)
        Me.lblSpeed.TabIndex = 1
        Me.lblSpeed.Text = "000 km/h"
        '
        'PBRPM
        '
        Me.PBRPM.Location = New System.Drawing.Point(11, 133)
        Me.PBRPM.Maximum = 25000
        Me.PBRPM.Name = "PBRPM"
        Me.PBRPM.Size = New System.Drawing.Size(237, 11)
        Me.PBRPM.Step = 1
        Me.PBRPM.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBRPM.TabIndex = 6
        '
        'lblGear
        '
        Me.lblGear.AutoSize = True
        Me.lblGear.Font = New System.Drawing.Font("Arial", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGear.Location = New System.Drawing.Point(182, 65)
        Me.lblGear.Name = "lblGear"
        Me.lblGear.Size = New System.Drawing.Size(59, 56)
        Me.lblGear.TabIndex = 5
        Me.lblGear.Text = "N"
        '
        'lblDM2
        '
        Me.lblDM2.AutoSize = True
        Me.lblDM2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDM2.Location = New System.Drawing.Point(61, 107)
        Me.lblDM2.Name = "lblDM2"
        Me.lblDM2.Size = New System.Drawing.Size(45, 15)
        Me.lblDM2.TabIndex = 4
        Me.lblDM2.Text = "lblDM2"
        Me.lblDM2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDM1
        '
        Me.lblDM1.AutoSize = True
        Me.lblDM1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDM1.Location = New System.Drawing.Point(61, 85)
        Me.lblDM1.Name = "lblDM1"
        Me.lblDM1.Size = New System.Drawing.Size(45, 15)
        Me.lblDM1.TabIndex = 3
        Me.lblDM1.Text = "lblDM1"
        Me.lblDM1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFuel
        '
        Me.lblFuel.AutoSize = True
        Me.lblFuel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFuel.Location = New System.Drawing.Point(62, 65)
        Me.lblFuel.Name = "lblFuel"
        Me.lblFuel.Size = New System.Drawing.Size(44, 15)
        Me.lblFuel.TabIndex = 2
        Me.lblFuel.Text = "lblFuel"
        Me.lblFuel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'schalten
        '
        Me.schalten.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.schalten.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.schalten.Location = New System.Drawing.Point(11, 21)
        Me.schalten.Name = "schalten"
        Me.schalten.Size = New System.Drawing.Size(38, 33)
        Me.schalten.TabIndex = 7
        '
        'PitSpeed
        '
        Me.PitSpeed.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PitSpeed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PitSpeed.Location = New System.Drawing.Point(11, 60)
        Me.PitSpeed.Name = "PitSpeed"
        Me.PitSpeed.Size = New System.Drawing.Size(38, 33)
        Me.PitSpeed.TabIndex = 8
        '
        'frmInCar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.ClientSize = New System.Drawing.Size(281, 196)
        Me.Controls.Add(Me.grpInCar)
        Me.Name = "frmInCar"
        Me.Text = "In Car"
        Me.grpInCar.ResumeLayout(False)
        Me.grpInCar.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
