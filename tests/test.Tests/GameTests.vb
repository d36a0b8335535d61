Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

' The modules hold one TcpClient, UDP port 30000 and listener threads that start once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Connects the tool through its Connect dialog, first with an empty port, then to a port where
''' nothing listens, then to a loopback listener that plays the game. The tests share that one
''' connection.
''' </summary>
Public Class GameConnection
    ''' <summary>
    ''' The status line's text right after each of the three connect attempts, kept because the
    ''' label only ever shows the latest one, while the first test checks all three.
    ''' </summary>
    Public ReadOnly EmptyPortStatus As String
    Public ReadOnly FailedStatus As String
    Public ReadOnly ConnectedStatus As String
    Public ReadOnly Port As Integer
    Public ReadOnly Game As NetworkStream
    ''' <summary>
    ''' The first packets that the tool sent: its handshake and requests.
    ''' </summary>
    Public ReadOnly Handshake As New List(Of Byte())

    ''' <summary>
    ''' Runs once for the whole "Game" collection. The listener threads are made background before
    ''' any attempt, so a thread left blocked on its socket can't keep the process alive; the
    ''' attempts run in this order so each status is read before the next one replaces it.
    ''' </summary>
    Public Sub New()
        trdListenerTCP.IsBackground = True
        trdListenerUDP.IsBackground = True
        EmptyPortStatus = ConnectThrough("")
        ' Binding port 0 lets the system pick a free port; stopping at once leaves a port where
        ' nothing listens, so the second attempt fails with a cause.
        Dim Closed As New TcpListener(IPAddress.Loopback, 0)
        Closed.Start()
        Dim ClosedPort As Integer = CType(Closed.LocalEndpoint, IPEndPoint).Port
        Closed.Stop()
        FailedStatus = ConnectThrough(ClosedPort)

        ' This listener plays the game. It is stopped after its one accept, since the tests need
        ' only this connection.
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        Port = CType(Listener.LocalEndpoint, IPEndPoint).Port
        ConnectedStatus = ConnectThrough(Port)
        Game = Listener.AcceptTcpClient().GetStream()
        ' Each read waits at most five seconds, so an Answer for a packet the tool never sends
        ' fails with an IOException instead of hanging the run.
        Game.ReadTimeout = 5000
        Listener.Stop()
        ' The tool sends five packets on connecting, which the first test checks one by one;
        ' reading them here keeps them out of the other tests' Answer calls.
        For i As Integer = 1 To 5
            Handshake.Add(Answer())
        Next
    End Sub

    ''' <summary>
    ''' Fills in the dialog and clicks as a user would. The password is fixed so the first test can
    ''' find it in IS_ISI, and the label is read right after the click, so it holds what the click's
    ''' handler left.
    ''' </summary>
    Private Shared Function ConnectThrough(ByVal Port As String) As String
        Dim Dialog As frmConnect = test.My.MyProject.Forms.frmConnect
        Dialog.Show()
        Dialog.txtPort.Text = Port
        Dialog.txtPass.Text = "secret"
        Dialog.cmdConnect.PerformClick()
        Return test.My.MyProject.Forms.frmTool.lblStatus.Text
    End Function

    ''' <summary>
    ''' The next packet that the tool sent.
    ''' </summary>
    Public Function Answer() As Byte()
        ' The first byte is the size of the whole packet, itself included: a TINY of 4 reads one
        ' byte and then three more. The loop is needed because TCP may hand the rest over in
        ' several pieces.
        Dim Size As Integer = Game.ReadByte()
        Dim Packet(Size - 1) As Byte
        Packet(0) = CByte(Size)
        Dim Done As Integer = 1
        While Done < Size
            Done += Game.Read(Packet, Done, Size - Done)
        End While
        Return Packet
    End Function

    ''' <summary>
    ''' Drops what the tool has sent so far.
    ''' </summary>
    Public Sub Drain()
        ' The pause lets packets the tool is still sending arrive. Only whole packets are read
        ' while bytes wait in the buffer, and anything arriving later reaches the next Answer.
        Thread.Sleep(200)
        While Game.DataAvailable
            Answer()
        End While
    End Sub

    ''' <summary>
    ''' Each packet is written separately, but the tool reads one byte stream, so several packets
    ''' can reach it in a single read.
    ''' </summary>
    Public Sub Send(ByVal ParamArray Packets()() As Byte)
        For Each Packet As Byte() In Packets
            Game.Write(Packet, 0, Packet.Length)
        Next
    End Sub
End Class

''' <summary>
''' Every class marked Collection("Game") gets this one GameConnection, built before the first of
''' their tests and shared by all of them.
''' </summary>
<CollectionDefinition("Game")>
Public Class GameCollection
    Implements ICollectionFixture(Of GameConnection)
End Class

Public Module Packets
    ''' <summary>
    ''' Lays out packet fields little-endian: an Integer is a byte, UShort a word, UInteger an
    ''' unsigned int, Single a float, a Byte array as it is.
    ''' </summary>
    Public Function Pkt(ByVal ParamArray Fields() As Object) As Byte()
        Dim Bytes As New List(Of Byte)
        For Each Field As Object In Fields
            If TypeOf Field Is Byte() Then
                Bytes.AddRange(CType(Field, Byte()))
            ElseIf TypeOf Field Is Integer Then
                ' An Integer field is one byte. CByte throws OverflowException outside 0 to 255,
                ' so a size such as 132 fits, but a larger value must be given as UShort or
                ' UInteger.
                Bytes.Add(CByte(Field))
            Else
                ' Any other type goes to the BitConverter.GetBytes overload for its exact type,
                ' found by reflection: UShort gives 2 bytes, UInteger and Single 4 each. For
                ' example, 123456UI gives 40 E2 01 00.
                Bytes.AddRange(CType(GetType(BitConverter).GetMethod("GetBytes", {Field.GetType()}).Invoke(Nothing, {Field}), Byte()))
            End If
        Next
        Return Bytes.ToArray()
    End Function

    ''' <summary>
    ''' A char[Length] field.
    ''' </summary>
    Public Function Chars(ByVal Text As String, ByVal Length As Integer) As Byte()
        ' Zero-filled, with the text at its start: Chars("XFG", 4) gives X F G 0. A text longer
        ' than Length makes GetBytes throw instead of being cut.
        Dim Field(Length - 1) As Byte
        Encoding.ASCII.GetBytes(Text, 0, Text.Length, Field, 0)
        Return Field
    End Function

    ''' <summary>
    ''' The tool's UDP listener receives on port 30000 in these tests. Each packet uses a new
    ''' client, which is disposed right after.
    ''' </summary>
    Public Sub SendUdp(ByVal Packet As Byte())
        Using Udp As New UdpClient()
            Udp.Send(Packet, Packet.Length, "127.0.0.1", 30000)
        End Using
    End Sub

    ''' <summary>
    ''' Only Gear and Flags vary. The other fields are time 123456, car XFG, speed 33.9, 6500 rpm
    ''' and fuel 0.5, with display texts Lap 2/5 and Pos 1/3, which the dashboard test reads back.
    ''' </summary>
    Public Function OutGauge(ByVal Gear As Integer, Optional ByVal Flags As UShort = 0US) As Byte()
        Return Pkt(123456UI, Chars("XFG", 4), Flags, Gear, 0, 33.9F, 6500.0F, 0.0F, 90.0F, 0.5F, 0.0F, 0.0F, 0.0F, 0.0F, 1.0F, 0.0F, 0.0F, Chars("Lap 2/5", 16), Chars("Pos 1/3", 16))
    End Function

    ''' <summary>
    ''' Polls every 20 ms for up to five seconds and returns either way, so a timeout shows up as
    ''' the caller's failed Assert rather than as an exception.
    ''' </summary>
    Public Sub WaitFor(ByVal Condition As Func(Of Boolean))
        Dim Until As Date = Now.AddSeconds(5)
        While Not Condition() AndAlso Now < Until
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' The second index of DriverList runs over players, and row 0 holds the PLID as text, so PLID
    ''' 2 is matched against "2". Returns -1 when no player matches.
    ''' </summary>
    Public Function Row(ByVal PLID As Integer) As Integer
        For i As Integer = 0 To UBound(DriverList, 2)
            If DriverList(0, i) = CStr(PLID) Then Return i
        Next
        Return -1
    End Function
End Module

<Collection("Game")>
Public Class GameTests
    Private ReadOnly Con As GameConnection
    ''' <summary>
    ''' A TINY with ReqI 1 and subtype 14, which the tests expect after IS_STA and after several
    ''' other packets.
    ''' </summary>
    Private Shared ReadOnly TinyNpl As Byte() = {4, 3, 1, 14}

    Public Sub New(ByVal Connection As GameConnection)
        Con = Connection
    End Sub

    ''' <summary>
    ''' IS_STA for a BL1 session with two players, then their IS_NPLs.
    ''' </summary>
    Private Sub Race(ByVal RaceInProg As Integer)
        ' Drops leftovers first, so that the Answer below is the reply to this IS_STA.
        Con.Drain()
        ' The test below reads back ViewPLID 1 as AktPlayerID, NumP 2 as FahrerAnzahl, RaceLaps 5,
        ' track BL1, weather 1 and wind 2 from these positions.
        Con.Send(Pkt(28, 5, 1, 0, 1.0F, 0US, 0, 1, 2, 2, 0, RaceInProg, 0, 5, 0, 0, Chars("BL1", 6), 1, 2))
        Assert.Equal(TinyNpl, Con.Answer())
        Con.Send(Npl(1, "^1Alice"), Npl(2, "Bob"))
        ' Waiting on both names shows that both NPLs were handled, and that the ^1 colour code was
        ' removed from Alice's name.
        WaitFor(Function() DriverName(1) = "Alice" AndAlso DriverName(2) = "Bob")
    End Sub

    Private Shared Function Npl(ByVal PLID As Integer, ByVal Name As String) As Byte()
        Return Pkt(76, 21, 0, PLID, PLID, 0, 0US, Chars(Name, 24), Chars("", 8), Chars("XFG", 4), Chars("", 16), New Byte(15) {})
    End Function

    <Fact>
    Public Sub ConnectFailsThenSendsHandshakeAndRequests()
        ' An empty port appears as 0 in the failure text.
        Assert.StartsWith("Status:  Failed to connect to: 127.0.0.1 : 0.", Con.EmptyPortStatus)
        ' The cause text depends on the socket error, so only the prefix and the word Cause are
        ' checked.
        Assert.StartsWith("Status:  Failed to connect to: 127.0.0.1 : ", Con.FailedStatus)
        Assert.Contains("Cause:  ", Con.FailedStatus)
        Assert.Equal("Status:  Connected to: 127.0.0.1 : " & Con.Port, Con.ConnectedStatus)
        Assert.True(test.My.MyProject.Forms.frmTool.cmdRangliste.Available)
        Assert.True(test.My.MyProject.Forms.frmTool.cmdDiagramm.Available)

        ' The handshake: IS_ISI with size 44, type 1, a nonzero ReqI, a UDP port one above the TCP
        ' port, flags 44, a nonzero interval, the password and the name. Then comes a TINY of
        ' subtype 7, the NPL request, an IS_SMALL of subtype 2 with a nonzero value, and the
        ' greeting IS_MSL.
        Dim Isi As Byte() = Con.Handshake(0)
        Assert.Equal(Pkt(44, 1), Isi.Take(2))
        Assert.NotEqual(0, Isi(2))
        Assert.Equal(Con.Port + 1, BitConverter.ToUInt16(Isi, 4))
        Assert.Equal(44, BitConverter.ToUInt16(Isi, 6))
        Assert.NotEqual(0, BitConverter.ToUInt16(Isi, 10))
        Assert.Equal(Chars("secret", 16), Isi.Skip(12).Take(16))
        Assert.Equal(Chars(" InSim-Tool", 16), Isi.Skip(28))
        Assert.Equal(Pkt(4, 3, 1, 7), Con.Handshake(1))
        Assert.Equal(TinyNpl, Con.Handshake(2))
        Dim Small As Byte() = Con.Handshake(3)
        Assert.Equal(Pkt(8, 4, 0, 2), Small.Take(4))
        Assert.NotEqual(0UI, BitConverter.ToUInt32(Small, 4))
        Assert.Equal(Pkt(132, 40, 0, 0, Chars("Hallo zum mb Info-Tool", 128)), Con.Handshake(4))
    End Sub

    <Fact>
    Public Sub StateSetsTheSessionAndPlayersFillTheDriverList()
        Race(1)
        Assert.Equal("BL1", RaceLocation)
        Assert.Equal("1", Weather)
        Assert.Equal("2", Wind)
        Assert.Equal(5, RaceLaps)
        Assert.Equal(2, FahrerAnzahl)
        Assert.Equal(1, AktPlayerID)
        Assert.Equal("Race", FahrModus)
        ' RaceInProg 2 turns Race into Quali.
        Race(2)
        Assert.Equal("Quali", FahrModus)
    End Sub

    <Fact>
    Public Sub SplitsAndLapsKeepTheBestTimesInRaceMode()
        Race(1)
        ' Both bests start high, so any time received beats them.
        BestSplit1 = 100000000
        BestLap = 100000000
        ' Three split packets (type 25): Bob reaches split 1 in 21000, Alice in a slower 22000, so
        ' Bob keeps it; Alice then sets split 3 in 30000. The wait is on that last packet.
        Con.Send(Pkt(16, 25, 0, 2, 21000UI, 0UI, 1, 0, 0, 0), Pkt(16, 25, 0, 1, 22000UI, 0UI, 1, 0, 0, 0), Pkt(16, 25, 0, 1, 30000UI, 0UI, 3, 0, 0, 0))
        WaitFor(Function() BestSplit3 = 30000)
        Assert.Equal(21000, BestSplit1)
        Assert.Equal("Bob", BestSplit1Driver)
        Assert.Equal("Alice", BestSplit3Driver)

        ' Three lap packets (type 24): Bob 84000 on lap 1, Alice 83456, Bob 85000 on lap 2.
        ' Alice's lap is the best, and row 5 of DriverList ends at each player's laps done.
        Con.Send(Pkt(20, 24, 0, 2, 84000UI, 0UI, 1US, 0US, 0, 0, 0, 0), Pkt(20, 24, 0, 1, 83456UI, 0UI, 1US, 0US, 0, 0, 1, 0), Pkt(20, 24, 0, 2, 85000UI, 0UI, 2US, 0US, 0, 0, 2, 0))
        WaitFor(Function() DriverList(5, Row(2)) = "2")
        Assert.Equal(83456, BestLap)
        Assert.Equal("Alice", BestLapDriver)
        Assert.Equal("1", DriverList(5, Row(1)))

        Race(2)
        ' In Quali a split of 1000 leaves BestSplit1 at 21000, while a lap of 83000 still replaces
        ' BestLap.
        Con.Send(Pkt(16, 25, 0, 2, 1000UI, 0UI, 1, 0, 0, 0), Pkt(20, 24, 0, 2, 83000UI, 0UI, 1US, 0US, 0, 0, 0, 0))
        WaitFor(Function() BestLap = 83000)
        Assert.Equal(21000, BestSplit1)
    End Sub

    <Fact>
    Public Sub PitAndResetEventsSetTheDriversStatus()
        Race(1)
        ' Type 26 for Bob. The status line carries the second word, 12.
        Con.Send(Pkt(24, 26, 0, 2, 3US, 12US, 0, 0, 1, 0, New Byte(3) {}, 0UI, 0UI))
        WaitFor(Function() DriverList(6, Row(2)) IsNot Nothing)
        Assert.Equal("Driver Pits - 12", DriverList(6, Row(2)))
        ' Type 27 with a time of 4500 ms, shown as 0:04.50.
        Con.Send(Pkt(12, 27, 0, 2, 4500UI, 0UI))
        WaitFor(Function() DriverList(6, Row(2)) Like "Pitstop*")
        Assert.Equal("Pitstop finished in 0:04.50", DriverList(6, Row(2)))

        ' Racetime is set by hand around the two type 28 packets: 14560 - 10000 = 4560 ms, shown
        ' as 0:04.56.
        Racetime = "10000"
        Con.Send(Pkt(8, 28, 0, 1, 1, 0, 0, 0))
        WaitFor(Function() DriverList(6, Row(1)) = "Driver enter Pitlane")
        Racetime = "14560"
        Con.Send(Pkt(8, 28, 0, 1, 0, 0, 0, 0))
        WaitFor(Function() DriverList(6, Row(1)) <> "Driver enter Pitlane")
        Assert.Equal("Driver left Pitlane after 0:04.56", DriverList(6, Row(1)))

        Con.Send(Pkt(4, 41, 0, 1))
        WaitFor(Function() DriverList(6, Row(1)) = "Car Reset !!")
        Assert.Equal("Car Reset !!", DriverList(6, Row(1)))
    End Sub

    <Fact>
    Public Sub HostKeepAliveLeavingAndFinishingAreAnswered()
        Con.Drain()
        ' Setting 5 first lets the wait below see the host packet reset BestLap to 100000000.
        BestLap = 5
        Con.Send(Pkt(40, 10, 0, 0, 1, 0, 0, 0, Chars("^1Host", 32)))
        Assert.Equal(Pkt(132, 40, 0, 0, Chars("Du bist auf ^1Host", 128)), Con.Answer())
        WaitFor(Function() BestLap = 100000000)
        Assert.Equal(100000000, BestLap)
        ' A TINY with ReqI 0 and subtype 0 must come back unchanged.
        Con.Send(Pkt(4, 3, 0, 0))
        Assert.Equal(Pkt(4, 3, 0, 0), Con.Answer())
        ' A packet split over two reads, the second of which holds one more packet.
        Con.Send(Pkt(4, 3, 0))
        ' The pause makes it likely that the first three bytes arrive in a read of their own.
        Thread.Sleep(200)
        ' The leading 0 completes the first TINY, and the next four bytes are a second one, so two
        ' echoes are expected.
        Con.Send(Pkt(0, 4, 3, 0, 0))
        Assert.Equal(Pkt(4, 3, 0, 0), Con.Answer())
        Assert.Equal(Pkt(4, 3, 0, 0), Con.Answer())
        ' Types 23 and 34 are each answered with the NPL request.
        Con.Send(Pkt(4, 23, 0, 1))
        Assert.Equal(TinyNpl, Con.Answer())
        Con.Send(Pkt(20, 34, 0, 1, 0UI, 0UI, 0, 0, 0, 0, 0US, 0US))
        Assert.Equal(TinyNpl, Con.Answer())
    End Sub

    <Fact>
    Public Sub RestartSetsTrackNodesAndResetsTheBestTimes()
        Con.Drain()
        BestLap = 5
        BestSplit2 = 5
        ' Type 17 gives RaceLaps 3, track AS1, lap node 10 and split nodes 100 and 200. It also
        ' resets BestLap and BestSplit2.
        Con.Send(Pkt(28, 17, 0, 0, 3, 0, 2, 0, Chars("AS1", 6), 0, 0, 0US, 300US, 10US, 100US, 200US, 0US))
        WaitFor(Function() RaceLocation = "AS1")
        Assert.Equal(100, NodeSplit1)
        Assert.Equal(200, NodeSplit2)
        Assert.Equal(10, NodeLap)
        Assert.Equal(3, RaceLaps)
        Assert.Equal(100000000, BestLap)
        Assert.Equal(100000000, BestSplit2)
    End Sub

    ''' <summary>
    ''' A second connection, which its game closes.
    ''' </summary>
    <Fact>
    Public Sub ListenerEndsWhenTheGameCloses()
        ' Points Packet.tcpClient at a fresh connection, so that listenTCP, run on its own thread,
        ' reads this one rather than the shared game. Finally puts the shared client back for the
        ' later tests.
        Dim Original As TcpClient = Packet.tcpClient
        Try
            Dim Listener As New TcpListener(IPAddress.Loopback, 0)
            Listener.Start()
            Packet.tcpClient = New TcpClient()
            Packet.tcpClient.Connect(IPAddress.Loopback, CType(Listener.LocalEndpoint, IPEndPoint).Port)
            Dim Game As TcpClient = Listener.AcceptTcpClient()
            Listener.Stop()
            Dim Reader As New Thread(AddressOf listenTCP) With {.IsBackground = True}
            ' Cleared before the start, so the wait sees the packet set it.
            Active = False
            Reader.Start()
            Game.GetStream().Write(Pkt(4, 3, 0, 0), 0, 4)
            WaitFor(Function() Active)
            ' Closing the game's end must make listenTCP return within five seconds with Active
            ' false.
            Game.Close()
            Assert.True(Reader.Join(5000))
            Assert.False(Active)
        Finally
            Packet.tcpClient = Original
        End Try
    End Sub

    <Fact>
    Public Sub OutGaugeSetsTheDashboard()
        Con.Drain()
        ' Gear byte 0 shows R, 1 shows N and 3 shows 2.
        SendUdp(OutGauge(0))
        WaitFor(Function() Racetime = "123456")
        Assert.Equal("R", Gear)
        ' 33.9 × 3.6 = 122.04, shown as 122.
        Assert.Equal("122", Speed)
        Assert.Equal(6500, RPM)
        ' Built with Format, so the decimal separator follows the current culture, as the tool's
        ' own text does.
        Assert.Equal(Format(50, "##0.00") & " %", fuel)
        Assert.Equal("XFG", AktDriverCar)
        Assert.Equal("Lap 2/5", DM1)
        Assert.Equal("Pos 1/3", DM2)
        Assert.Equal("123456", Racetime)
        SendUdp(OutGauge(1))
        WaitFor(Function() Gear = "N")
        Assert.Equal("N", Gear)
        SendUdp(OutGauge(3))
        WaitFor(Function() Gear = "2")
        Assert.Equal("2", Gear)
    End Sub

    <Fact>
    Public Sub CarPositionsSetTheDriverListAndTheCarsAround()
        Race(1)
        ' Two 28-byte car records. Bob is at position 1 and Alice, the viewed player, at position
        ' 2 with X 1000 and Y 2000, so Bob is the car in front of her.
        Dim Bob As Byte() = Pkt(10US, 3US, 2, 1, 0, 0, 5000UI, 6000UI, 0UI, 0US, 0US, 0US, 0US)
        Dim Alice As Byte() = Pkt(8US, 3US, 1, 2, 0, 0, 1000UI, 2000UI, 0UI, 0US, 0US, 0US, 0US)
        AktPosition = 2
        ' Cleared so that its becoming non-Nothing marks the packet as handled.
        FrontGap = Nothing
        ' Type 38 with a count of 2: a 4-byte header plus 2 × 28 = 60 bytes.
        SendUdp(Pkt(60, 38, 0, 2, Bob, Alice))
        WaitFor(Function() FrontGap IsNot Nothing)
        Assert.Equal("Bob", FrontDriverName)
        Assert.Equal(2, AktPosition)
        Assert.Equal(1000.0F, ActDriverX)
        Assert.Equal({"1", "Alice", Nothing, "02", "3", Nothing, Nothing, "1000", "2000"}, Enumerable.Range(0, 9).Select(Function(r) DriverList(r, Row(1))))
        Assert.Equal("01", DriverList(3, Row(2)))
    End Sub

    <Fact>
    Public Sub ButtonsAreCreatedAndDeleted()
        Con.Drain()
        ' An IS_BTN of 16 bytes with ClickID 61 at L 190, T 20, W 10, H 5 and the text in 4 bytes.
        Buttons.Gap(Buttons.Action.create, Buttons.BType.GapFront, "1.5")
        Assert.Equal(Pkt(16, 45, 1, 0, 61, 0, 99, 0, 190, 20, 10, 5, Chars("1.5", 4)), Con.Answer())
        Buttons.Driver(Buttons.Action.create, Buttons.BType.DriverMe, "Alice")
        ' The text field grows to 8 bytes to hold Alice.
        Assert.Equal(Pkt(20, 45, 1, 0, 52, 0, 0, 0, 80, 100, 20, 10, Chars("Alice", 8)), Con.Answer())
        Buttons.OutGauge(Buttons.Action.delete, Buttons.BType.Speed)
        ' Deleting sends an IS_BFN of type 42 with ClickID 2 at byte 5.
        Assert.Equal(Pkt(8, 42, 0, 0, 0, 2, 0, 0), Con.Answer())
    End Sub
End Class
