''' <summary>
''' Acts as the main window: on load it opens the connection dialog, and Connect opens the TCP link,
''' starts the InSim session and both listener threads, and sends the first requests. A timer then
''' copies shared module values (speed, RPM, flags, race and driver data) into the controls of the
''' other forms on every tick. Buttons show the secondary forms and bring them to the front, and
''' closing this form ends the whole process.
''' </summary>
Public Class frmTool
    Public Sub Connect(ByVal IP As String, ByVal Port As Integer, ByVal Pass As String)
        Try
            ' The TCP connect comes first, so if it throws, no thread is started and no request is
            ' sent.
            tcpClient.Connect(IP, Port)
            lblStatus.Text = "Status:  Connected to: " & IP & " : " & Port
            ' The InSim session uses the port after the TCP one, for example 29999 gives 30000.
            InSimInit(Port + 1, 44, Pass, " InSim-Tool")
            trdListenerTCP.Start()
            StateRequest()
            FahrerAbfragen()
            DashStart()
            ' These values are assigned before the UDP listener thread is started.
            modListen.IP = IP
            modListen.port = Port
            trdListenerUDP.Start()
            cmdRangliste.Visible = True
            cmdDiagramm.Visible = True
            SendMSG("Hallo zum mb Info-Tool")

        Catch
            ' Any failure after the TCP connect, such as a thread start, also lands here and shows
            ' this text.
            lblStatus.Text = "Status:  Failed to connect to: " & IP & " : " & Port & ".   Cause:  " & Err.Description
        End Try
    End Sub
    Private Sub cmdConnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConnect.Click
        frmConnect.Show()
        frmConnect.BringToFront()
    End Sub
    Private Sub frmTool_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub
    Private Sub cmdInCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInCar.Click
        frmInCar.Show()
        frmInCar.BringToFront()
    End Sub
    Private Sub cmdDriverRaceInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDriverRaceInfo.Click
        frmDriverRaceInfo.Show()
        frmDriverRaceInfo.BringToFront()
    End Sub
    Private Sub cmdActiveDriver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActiveDriver.Click
        frmActiveDriver.Show()
        frmActiveDriver.BringToFront()
    End Sub
    Private Sub frmTool_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        frmConnect.Show()
        frmConnect.BringToFront()

    End Sub
    Private Sub cmdDiagramm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDiagramm.Click
        frmTrack.Show()
        frmTrack.BringToFront()

    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        frmInCar.lblSpeed.Text = Speed
        frmInCar.PBRPM.Value = RPM
        frmInCar.lblFuel.Text = fuel
        frmInCar.lblGear.Text = Gear
        frmInCar.lblDM1.Text = DM1
        frmInCar.lblDM2.Text = DM2
        ' Masking keeps only bit 0. For example, Flags = 9 sets both bit 0 and bit 3, so shifting
        ' turns red and pit speed turns green.
        Select Case og.Flags And &H1
            Case &H1
                frmInCar.schalten.BackColor = Color.Red
            Case Else
                frmInCar.schalten.BackColor = Color.White
        End Select

        Select Case og.Flags And &H8
            Case &H8
                frmInCar.PitSpeed.BackColor = Color.Green
            Case Else
                frmInCar.PitSpeed.BackColor = Color.White
        End Select



        frmDriverRaceInfo.txtNumberOfDrivers.Text = FahrerAnzahl
        frmDriverRaceInfo.txtRaceLaps.Text = RaceLaps
        frmDriverRaceInfo.txtLocation.Text = FullTrackName(RaceLocation)
        frmDriverRaceInfo.txtWeather.Text = Weather
        frmDriverRaceInfo.txtWind.Text = Wind
        frmDriverRaceInfo.txtRacetime.Text = Time(Racetime)

        ' This gives text such as "3 / 12", meaning position 3 of 12 drivers.
        frmActiveDriver.lblPosition.Text = AktPosition.ToString & " / " & FahrerAnzahl.ToString
        frmActiveDriver.lblLaps.Text = AktLap.ToString & " / " & RaceLaps.ToString
        frmActiveDriver.lblFrontName.Text = FrontDriverName
        frmActiveDriver.lblFrontGap.Text = FrontGap
        frmActiveDriver.lblBehindName.Text = BehindDriverName
        frmActiveDriver.lblBehindGap.Text = BehindGap

        frmDriverRaceInfo.txtDriverID.Text = AktPlayerID.ToString
        frmDriverRaceInfo.txtDriverPosition.Text = AktPosition.ToString
        frmDriverRaceInfo.txtDriverName.Text = DriverName(AktPlayerID)
        frmDriverRaceInfo.txtDriverCar.Text = AktDriverCar
    End Sub
    Private Sub cmdRPM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRPM.Click
        Try
            frmRPM.Show()
            frmRPM.BringToFront()
        Catch ex As Exception
            ' If showing frmRPM throws, this form closes, and FormClosed then ends the program.
            Me.Close()
        End Try
    End Sub
    Private Sub cmdRangliste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRangliste.Click
        ' This stops frmDX from being opened again, and nothing shown here enables the button
        ' again.
        cmdRangliste.Enabled = False
        frmDX.Show()
    End Sub
End Class
