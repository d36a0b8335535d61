Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Microsoft.DirectX.Direct3D

' The timer test reads an OutGauge packet through the listener that the shared connection starts.
<Collection("Game")>
Public Class WindowTests
    ''' <summary>
    ''' Runs the message loop in 10 ms steps until the condition holds or ten seconds pass, so that
    ''' forms can paint and timers tick on this thread.
    ''' </summary>
    Private Shared Sub Pump(ByVal Until As Func(Of Boolean))
        Dim Limit As Date = Now.AddSeconds(10)
        While Not Until() AndAlso Now < Limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' The deadline is fixed when Waited is called, not when it is first polled.
    ''' </summary>
    Private Shared Function Waited(ByVal Milliseconds As Integer) As Func(Of Boolean)
        Dim Limit As Date = Now.AddMilliseconds(Milliseconds)
        Return Function() Now >= Limit
    End Function

    ''' <summary>
    ''' The device that a DirectX window draws with.
    ''' </summary>
    Private Shared Function DeviceOf(ByVal View As Form) As Device
        ' Reads the private gD3DDevice9 field by reflection; the tests then look at the device's
        ' Texts.
        Return CType(View.GetType().GetField("gD3DDevice9", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(View), Device)
    End Function

    ''' <summary>
    ''' Escape, as the full-screen view's KeyPress gets it.
    ''' </summary>
    Private Shared Sub PressEscape(ByVal View As Form)
        ' Calls Control's protected OnKeyPress with character 27, as if Escape were typed.
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(View, {New KeyPressEventArgs(ChrW(27))})
    End Sub

    ''' <summary>
    ''' Karten\Name.pth next to the program: a square whose corners lie 100 pixels (at the default
    ''' zoom) from the centre in X and Y.
    ''' </summary>
    Private Shared Sub WriteTrack(ByVal Name As String)
        ' The file holds SRPATH, two zero bytes, the node count 4 and an int 0, then for each
        ' corner X and Y as ints followed by 32 zero bytes. The value ±25000000 is what the track
        ' test reads back as CentreX.
        Dim Folder As String = Path.Combine(Application.StartupPath, "Karten")
        Directory.CreateDirectory(Folder)
        Using Writer As New BinaryWriter(File.Create(Path.Combine(Folder, Name & ".pth")))
            Writer.Write(Encoding.ASCII.GetBytes("SRPATH"))
            Writer.Write(New Byte() {0, 0})
            Writer.Write(4)
            Writer.Write(0)
            For Each Corner As Integer() In {({-1, -1}), ({1, -1}), ({1, 1}), ({-1, 1})}
                Writer.Write(Corner(0) * 25000000)
                Writer.Write(Corner(1) * 25000000)
                Writer.Write(New Byte(31) {})
            Next
        End Using
    End Sub

    <Fact>
    Public Sub StartShowsTheMainWindowWithTheConnectDialog()
        Dim App As Object = test.My.MyProject.Application
        Dim Base As Type = GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase)
        ' The protected OnCreateMainForm and MainForm are used by reflection, so startup can be
        ' checked without running the application's own message loop.
        Base.GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(App, Nothing)
        Dim Main As Form = CType(Base.GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(App), Form)
        Assert.IsType(Of frmTool)(Main)
        Assert.True(Main.IsMdiContainer)
        Main.Show()
        Pump(Waited(100))
        Assert.True(test.My.MyProject.Forms.frmConnect.Visible)
    End Sub

    <Fact>
    Public Sub TimerFillsTheInfoWindows()
        ' Flags 9 arrive through the shared connection's UDP listener; the wait ensures og holds
        ' them before the windows fill.
        SendUdp(OutGauge(3, &H9US))
        WaitFor(Function() og.Flags = &H9)
        FahrerAnzahl = 3
        RaceLaps = 5
        RaceLocation = "BL1"
        Racetime = "83456"
        AktPosition = 2
        AktLap = 3
        FrontDriverName = "Bob"
        BehindGap = "0:02.00"
        DM1 = "Lap 2/5"
        test.My.MyProject.Forms.frmTool.Show()
        ' A 300 ms pump gives the tool's windows time to take in the values set above.
        Pump(Waited(300))
        With test.My.MyProject.Forms
            Assert.Equal("Blackwood", .frmDriverRaceInfo.txtLocation.Text)
            Assert.Equal("1:23.45", .frmDriverRaceInfo.txtRacetime.Text)
            Assert.Equal("3", .frmDriverRaceInfo.txtNumberOfDrivers.Text)
            Assert.Equal("2 / 3", .frmActiveDriver.lblPosition.Text)
            Assert.Equal("3 / 5", .frmActiveDriver.lblLaps.Text)
            Assert.Equal("Bob", .frmActiveDriver.lblFrontName.Text)
            Assert.Equal("0:02.00", .frmActiveDriver.lblBehindGap.Text)
            Assert.Equal("Lap 2/5", .frmInCar.lblDM1.Text)
            Assert.Equal(Color.Green, .frmInCar.PitSpeed.BackColor)
        End With
    End Sub

    <Fact>
    Public Sub FullscreenViewDrawsTheRaceUntilEscape()
        WriteTrack("T1")
        RaceLocation = "T1"
        FahrModus = "Race"
        ' Bob holds position 01 and Alice 02. The view lists Bob first, by position.
        ReDim DriverList(8, 1)
        DriverList(0, 0) = "1" : DriverList(1, 0) = "Alice" : DriverList(3, 0) = "02"
        DriverList(0, 1) = "2" : DriverList(1, 1) = "Bob" : DriverList(3, 1) = "01"
        BestLap = 83456
        BestLapDriver = "Alice"
        RPM = 6500
        Speed = "122"
        Gear = "3"
        Dim Tool As frmTool = test.My.MyProject.Forms.frmTool
        ' Disabled here so that the final check shows the view enabling it again as it closes.
        Tool.cmdRangliste.Enabled = False
        Dim View As frmDX = test.My.MyProject.Forms.frmDX
        Dim Frames As Device = Nothing
        Dim Escape As New Timer With {.Interval = 500}
        AddHandler Escape.Tick, Sub()
                                    Escape.Stop()
                                    ' The device is taken before Escape disposes the view, because
                                    ' the asserts read it afterwards.
                                    Frames = DeviceOf(View)
                                    PressEscape(View)
                                End Sub
        Escape.Start()
        View.Show()
        Pump(Function() View.IsDisposed)
        Assert.True(View.IsDisposed)
        Assert.True(Tool.cmdRangliste.Enabled)
        Assert.Equal({"01  Bob  ", "02  Alice  "}, Frames.Texts.Where(Function(Text) Text Like "0#  *"))
        Assert.Contains("Best Lap:  1:23.45  Alice", Frames.Texts)
        Assert.Contains("6500 rpm", Frames.Texts)
        Assert.Contains("122 km/h", Frames.Texts)
        Assert.Contains("Gear:  3", Frames.Texts)
    End Sub

    ''' <summary>
    ''' Without its art the view says so once and closes. The timer closes each message box, and
    ''' after a second presses Escape.
    ''' </summary>
    <Fact>
    Public Sub FullscreenViewWithoutItsArtSaysSoOnce()
        Dim Art As String = Path.Combine(Application.StartupPath, "Grafik")
        Dim View As frmDX = test.My.MyProject.Forms.frmDX
        Dim Boxes As Integer = 0
        Dim Escape As Func(Of Boolean) = Waited(1000)
        Dim Closer As New Timer With {.Interval = 50}
        AddHandler Closer.Tick, Sub()
                                    ' Each tick closes every open modal form and counts it;
                                    ' exactly one must appear in total.
                                    For Each Box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(Open) Open.Modal).ToList()
                                        Boxes += 1
                                        Box.Close()
                                    Next
                                    If Escape() Then PressEscape(View)
                                End Sub
        ' The art folder is moved aside and put back in Finally, so a failing test doesn't leave
        ' the program without it.
        Directory.Move(Art, Art & ".away")
        Try
            Closer.Start()
            View.Show()
            Pump(Function() View.IsDisposed)
        Finally
            Closer.Stop()
            Directory.Move(Art & ".away", Art)
        End Try
        Assert.Equal(1, Boxes)
    End Sub

    <Fact>
    Public Sub RpmWindowDrawsItsGauge()
        RPM = 4200
        Speed = "088"
        Gear = "4"
        Dim Window As frmRPM = test.My.MyProject.Forms.frmRPM
        Window.Show()
        Pump(Waited(200))
        Dim Texts As String() = DeviceOf(Window).Texts
        Window.Close()
        Assert.Equal({"4200 rpm", "088 km/h", "4"}, Texts)
    End Sub

    <Fact>
    Public Sub TrackWindowDrawsTheTrackFile()
        WriteTrack("T2")
        ' No track is known yet.
        RaceLocation = ""
        Dim Map As frmTrack = test.My.MyProject.Forms.frmTrack
        Map.Show()
        Pump(Waited(200))
        Assert.Empty(TrackNodes)
        RaceLocation = "T2"
        ' Reads Karten\T2.pth for RaceLocation; node 2 is corner (1, 1), so its CentreX is
        ' 25000000.
        Map.StreckeEinlesen()
        Assert.Equal(4, TrackNodes.Length)
        Assert.Equal(25000000, TrackNodes(2).CentreX)
        Map.StreckeZeichnen()
        ' The square's top side runs 100 pixels above the origin at 300, 300.
        Using Shot As New Bitmap(1, 1), Screen As Graphics = Graphics.FromImage(Shot)
            ' One screen pixel from Box1 at (300, 200) is copied; if the edge was drawn there, it
            ' differs from the background colour.
            Screen.CopyFromScreen(Map.Box1.PointToScreen(New Point(300, 200)), Point.Empty, Shot.Size)
            Map.Close()
            Assert.NotEqual(Map.Box1.BackColor.ToArgb(), Shot.GetPixel(0, 0).ToArgb())
        End Using
    End Sub
End Class
