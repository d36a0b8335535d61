<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDriverRaceInfo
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
        Me.grpRaceInfo = New System.Windows.Forms.GroupBox
        Me.lblNumberOfDrivers = New System.Windows.Forms.Label
        Me.txtNumberOfDrivers = New System.Windows.Forms.TextBox
        Me.lblRaceLaps = New System.Windows.Forms.Label
        Me.txtRaceLaps = New System.Windows.Forms.TextBox
        Me.lblLocation = New System.Windows.Forms.Label
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.lblWeather = New System.Windows.Forms.Label
        Me.txtWeather = New System.Windows.Forms.TextBox
        Me.lblWind = New System.Windows.Forms.Label
        Me.txtWind = New System.Windows.Forms.TextBox
        Me.lblRacetime = New System.Windows.Forms.Label
        Me.txtRacetime = New System.Windows.Forms.TextBox
        Me.grpDriverInfo = New System.Windows.Forms.GroupBox
        Me.lblDriverID = New System.Windows.Forms.Label
        Me.txtDriverID = New System.Windows.Forms.TextBox
        Me.lblDriverPosition = New System.Windows.Forms.Label
        Me.txtDriverPosition = New System.Windows.Forms.TextBox
        Me.lblDriverName = New System.Windows.Forms.Label
        Me.txtDriverName = New System.Windows.Forms.TextBox
        Me.lblDriverCar = New System.Windows.Forms.Label
        Me.txtDriverCar = New System.Windows.Forms.TextBox
        Me.grpRaceInfo.SuspendLayout()
        Me.grpDriverInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpRaceInfo
        '
        Me.grpRaceInfo.Controls.Add(Me.lblNumberOfDrivers)
        Me.grpRaceInfo.Controls.Add(Me.txtNumberOfDrivers)
        Me.grpRaceInfo.Controls.Add(Me.lblRaceLaps)
        Me.grpRaceInfo.Controls.Add(Me.txtRaceLaps)
        Me.grpRaceInfo.Controls.Add(Me.lblLocation)
        Me.grpRaceInfo.Controls.Add(Me.txtLocation)
        Me.grpRaceInfo.Controls.Add(Me.lblWeather)
        Me.grpRaceInfo.Controls.Add(Me.txtWeather)
        Me.grpRaceInfo.Controls.Add(Me.lblWind)
        Me.grpRaceInfo.Controls.Add(Me.txtWind)
        Me.grpRaceInfo.Controls.Add(Me.lblRacetime)
        Me.grpRaceInfo.Controls.Add(Me.txtRacetime)
        Me.grpRaceInfo.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpRaceInfo.Location = New System.Drawing.Point(12, 12)
        Me.grpRaceInfo.Name = "grpRaceInfo"
        Me.grpRaceInfo.Size = New System.Drawing.Size(257, 186)
        Me.grpRaceInfo.TabIndex = 12
        Me.grpRaceInfo.TabStop = False
        Me.grpRaceInfo.Text = "Race Info"
        '
        'lblNumberOfDrivers
        '
        Me.lblNumberOfDrivers.Location = New System.Drawing.Point(8, 25)
        Me.lblNumberOfDrivers.Name = "lblNumberOfDrivers"
        Me.lblNumberOfDrivers.Size = New System.Drawing.Size(100, 15)
        Me.lblNumberOfDrivers.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumberOfDrivers.TabIndex = 0
        Me.lblNumberOfDrivers.Text = "Drivers"
        '
        'txtNumberOfDrivers
        '
        Me.txtNumberOfDrivers.Location = New System.Drawing.Point(110, 22)
        Me.txtNumberOfDrivers.Name = "txtNumberOfDrivers"
        Me.txtNumberOfDrivers.Size = New System.Drawing.Size(140, 20)
        Me.txtNumberOfDrivers.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumberOfDrivers.TabIndex = 1
        '
        'lblRaceLaps
        '
        Me.lblRaceLaps.Location = New System.Drawing.Point(8, 51)
        Me.lblRaceLaps.Name = "lblRaceLaps"
        Me.lblRaceLaps.Size = New System.Drawing.Size(100, 15)
        Me.lblRaceLaps.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRaceLaps.TabIndex = 2
        Me.lblRaceLaps.Text = "Laps"
        '
        'txtRaceLaps
        '
        Me.txtRaceLaps.Location = New System.Drawing.Point(110, 48)
        Me.txtRaceLaps.Name = "txtRaceLaps"
        Me.txtRaceLaps.Size = New System.Drawing.Size(140, 20)
        Me.txtRaceLaps.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRaceLaps.TabIndex = 3
        '
        'lblLocation
        '
        Me.lblLocation.Location = New System.Drawing.Point(8, 77)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(100, 15)
        Me.lblLocation.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocation.TabIndex = 4
        Me.lblLocation.Text = "Track"
        '
        'txtLocation
        '
        Me.txtLocation.Location = New System.Drawing.Point(110, 74)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(140, 20)
        Me.txtLocation.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocation.TabIndex = 5
        '
        'lblWeather
        '
        Me.lblWeather.Location = New System.Drawing.Point(8, 103)
        Me.lblWeather.Name = "lblWeather"
        Me.lblWeather.Size = New System.Drawing.Size(100, 15)
        Me.lblWeather.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWeather.TabIndex = 6
        Me.lblWeather.Text = "Weather"
        '
        'txtWeather
        '
        Me.txtWeather.Location = New System.Drawing.Point(110, 100)
        Me.txtWeather.Name = "txtWeather"
        Me.txtWeather.Size = New System.Drawing.Size(140, 20)
        Me.txtWeather.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWeather.TabIndex = 7
        '
        'lblWind
        '
        Me.lblWind.Location = New System.Drawing.Point(8, 129)
        Me.lblWind.Name = "lblWind"
        Me.lblWind.Size = New System.Drawing.Size(100, 15)
        Me.lblWind.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWind.TabIndex = 8
        Me.lblWind.Text = "Wind"
        '
        'txtWind
        '
        Me.txtWind.Location = New System.Drawing.Point(110, 126)
        Me.txtWind.Name = "txtWind"
        Me.txtWind.Size = New System.Drawing.Size(140, 20)
        Me.txtWind.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWind.TabIndex = 9
        '
        'lblRacetime
        '
        Me.lblRacetime.Location = New System.Drawing.Point(8, 155)
        Me.lblRacetime.Name = "lblRacetime"
        Me.lblRacetime.Size = New System.Drawing.Size(100, 15)
        Me.lblRacetime.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRacetime.TabIndex = 10
        Me.lblRacetime.Text = "Race time"
        '
        'txtRacetime
        '
        Me.txtRacetime.Location = New System.Drawing.Point(110, 152)
        Me.txtRacetime.Name = "txtRacetime"
        Me.txtRacetime.Size = New System.Drawing.Size(140, 20)
        Me.txtRacetime.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRacetime.TabIndex = 11
        '
        'grpDriverInfo
        '
        Me.grpDriverInfo.Controls.Add(Me.lblDriverID)
        Me.grpDriverInfo.Controls.Add(Me.txtDriverID)
        Me.grpDriverInfo.Controls.Add(Me.lblDriverPosition)
        Me.grpDriverInfo.Controls.Add(Me.txtDriverPosition)
        Me.grpDriverInfo.Controls.Add(Me.lblDriverName)
        Me.grpDriverInfo.Controls.Add(Me.txtDriverName)
        Me.grpDriverInfo.Controls.Add(Me.lblDriverCar)
        Me.grpDriverInfo.Controls.Add(Me.txtDriverCar)
        Me.grpDriverInfo.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDriverInfo.Location = New System.Drawing.Point(12, 206)
        Me.grpDriverInfo.Name = "grpDriverInfo"
        Me.grpDriverInfo.Size = New System.Drawing.Size(257, 134)
        Me.grpDriverInfo.TabIndex = 21
        Me.grpDriverInfo.TabStop = False
        Me.grpDriverInfo.Text = "Driver Info"
        '
        'lblDriverID
        '
        Me.lblDriverID.Location = New System.Drawing.Point(8, 25)
        Me.lblDriverID.Name = "lblDriverID"
        Me.lblDriverID.Size = New System.Drawing.Size(100, 15)
        Me.lblDriverID.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDriverID.TabIndex = 13
        Me.lblDriverID.Text = "ID"
        '
        'txtDriverID
        '
        Me.txtDriverID.Location = New System.Drawing.Point(110, 22)
        Me.txtDriverID.Name = "txtDriverID"
        Me.txtDriverID.Size = New System.Drawing.Size(140, 20)
        Me.txtDriverID.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDriverID.TabIndex = 14
        '
        'lblDriverPosition
        '
        Me.lblDriverPosition.Location = New System.Drawing.Point(8, 51)
        Me.lblDriverPosition.Name = "lblDriverPosition"
        Me.lblDriverPosition.Size = New System.Drawing.Size(100, 15)
        Me.lblDriverPosition.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDriverPosition.TabIndex = 15
        Me.lblDriverPosition.Text = "Position"
        '
        'txtDriverPosition
        '
        Me.txtDriverPosition.Location = New System.Drawing.Point(110, 48)
        Me.txtDriverPosition.Name = "txtDriverPosition"
        Me.txtDriverPosition.Size = New System.Drawing.Size(140, 20)
        Me.txtDriverPosition.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDriverPosition.TabIndex = 16
        '
        'lblDriverName
        '
        Me.lblDriverName.Location = New System.Drawing.Point(8, 77)
        Me.lblDriverName.Name = "lblDriverName"
        Me.lblDriverName.Size = New System.Drawing.Size(100, 15)
        Me.lblDriverName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDriverName.TabIndex = 17
        Me.lblDriverName.Text = "Name"
        '
        'txtDriverName
        '
        Me.txtDriverName.Location = New System.Drawing.Point(110, 74)
        Me.txtDriverName.Name = "txtDriverName"
        Me.txtDriverName.Size = New System.Drawing.Size(140, 20)
        Me.txtDriverName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDriverName.TabIndex = 18
        '
        'lblDriverCar
        '
        Me.lblDriverCar.Location = New System.Drawing.Point(8, 103)
        Me.lblDriverCar.Name = "lblDriverCar"
        Me.lblDriverCar.Size = New System.Drawing.Size(100, 15)
        Me.lblDriverCar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDriverCar.TabIndex = 19
        Me.lblDriverCar.Text = "Car"
        '
        'txtDriverCar
        '
        Me.txtDriverCar.Location = New System.Drawing.Point(110, 100)
        Me.txtDriverCar.Name = "txtDriverCar"
        Me.txtDriverCar.Size = New System.Drawing.Size(140, 20)
        Me.txtDriverCar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDriverCar.TabIndex = 20
        '
        'frmDriverRaceInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(281, 348)
        Me.Controls.Add(Me.grpRaceInfo)
        Me.Controls.Add(Me.grpDriverInfo)
        Me.Name = "frmDriverRaceInfo"
        Me.Text = "Driver and Race Info"
        Me.grpRaceInfo.ResumeLayout(False)
        Me.grpRaceInfo.PerformLayout()
        Me.grpDriverInfo.ResumeLayout(False)
        Me.grpDriverInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpRaceInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lblNumberOfDrivers As System.Windows.Forms.Label
    Friend WithEvents txtNumberOfDrivers As System.Windows.Forms.TextBox
    Friend WithEvents lblRaceLaps As System.Windows.Forms.Label
    Friend WithEvents txtRaceLaps As System.Windows.Forms.TextBox
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents lblWeather As System.Windows.Forms.Label
    Friend WithEvents txtWeather As System.Windows.Forms.TextBox
    Friend WithEvents lblWind As System.Windows.Forms.Label
    Friend WithEvents txtWind As System.Windows.Forms.TextBox
    Friend WithEvents lblRacetime As System.Windows.Forms.Label
    Friend WithEvents txtRacetime As System.Windows.Forms.TextBox
    Friend WithEvents grpDriverInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lblDriverID As System.Windows.Forms.Label
    Friend WithEvents txtDriverID As System.Windows.Forms.TextBox
    Friend WithEvents lblDriverPosition As System.Windows.Forms.Label
    Friend WithEvents txtDriverPosition As System.Windows.Forms.TextBox
    Friend WithEvents lblDriverName As System.Windows.Forms.Label
    Friend WithEvents txtDriverName As System.Windows.Forms.TextBox
    Friend WithEvents lblDriverCar As System.Windows.Forms.Label
    Friend WithEvents txtDriverCar As System.Windows.Forms.TextBox
End Class
