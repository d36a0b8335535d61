Imports System
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading.Thread
''' <summary>
''' Holds the program's shared state as module-level fields: the latest packet of each kind, the TCP
''' and UDP connections, the driver and track tables, and running best split and lap records. The
''' listener routines in modListen read from tcpClient and receivingUdpClient, which are declared
''' here.
''' </summary>
Module Packet

    Public sISI As PacketSend.InSimInit
    Public sVer As PacketReceive.IS_VER
    Public sRst As PacketReceive.IS_RST
    Public sSTA As PacketReceive.IS_STA
    Public sLap As PacketReceive.IS_LAP
    Public sSPX As PacketReceive.IS_SPX
    Public sMSL As PacketSend.IS_MSL
    Public sMCI As PacketReceive.IS_MCI
    Public sNPL As PacketReceive.IS_NPL
    Public sISM As PacketReceive.IS_ISM
    Public sCRS As PacketReceive.IS_CRS
    Public sPIT As PacketReceive.IS_PIT
    Public sPSF As PacketReceive.IS_PSF
    Public sPLA As PacketReceive.IS_PLA
    Public sPLL As PacketReceive.IS_PLL
    Public sFIN As PacketReceive.IS_FIN
    Public sTiny As PacketSend.IS_TINY
    Public sSmall As PacketSend.IS_SMALL
    Public sBTN As PacketSend.IS_BTN
    Public sBFN As PacketSend.IS_BFN
    Public og As PacketReceive.OutGaugePack
    Public cfg As PacketSend.structCFG
    Public sPTH As PacketReceive.PTHHeader
    Public TrackNodes() As PacketReceive.NodeBlock
    Public RemoteIpEndPoint As New IPEndPoint(IPAddress.Any, 0)
    Private SocketNO As Integer = 30000
    Public tcpClient As New TcpClient
    ''' <summary>
    ''' Typed as Object, so calls on it such as Receive are late-bound. The UdpClient is created
    ''' when the module is first used and binds local port 30000 (SocketNO), so that port must be
    ''' free at that moment.
    ''' </summary>
    Public receivingUdpClient As Object = New UdpClient(SocketNO)
    ''' <summary>
    ''' VB array bounds are upper indices, so this table is 9 by 51 entries and TrackList below is 5
    ''' by 10000.
    ''' </summary>
    Public DriverList(8, 50) As String
    Public TrackList(4, 9999) As String
    Public TrackCounter As Integer = 0
    Public FahrerZähler As Integer = 0
    Public BestSplit1 As Integer = 100000000
    Public BestSplit1Driver As String = ""
    Public BestSplit2 As Integer = 100000000
    Public BestSplit2Driver As String = ""
    Public BestSplit3 As Integer = 100000000
    Public BestSplit3Driver As String = ""
    Public BestLap As Integer = 100000000
    Public BestLapDriver As String = ""
    Public AktPlayerID As Integer
    Public AktPosition As Integer
    Public IDVor As Integer
    Public IDHinter As Integer
    Public ActDriverX As Single
    Public ActDriverY As Single
    Public Racetime As String
    Public FahrerAnzahl As Integer
    Public FahrModus As String
    Public WorkOnNPL As Boolean

End Module
