' Stand-in for the racing game, which can't be had here. It listens for the tool on 127.0.0.1 (port
' 29999 unless a second argument names another), prints every packet that the tool sends, and, once the
' tool's IS_ISI has named its UDP port, plays the script file named by the first argument:
'   tcp TOKEN ...   sends a packet to the tool over TCP
'   udp TOKEN ...   sends a packet to 127.0.0.1 at the tool's UDP port
'   wait N          pauses N ms
'   # ...           a comment
' A packet lists its fields in order, little-endian: a plain number is a byte, w:N a word, i:N an int,
' u:N an unsigned int, f:N a float, sN:TEXT a char[N] padded with zeros. Nothing is added to a packet.
' After the script it goes on printing until the tool disconnects.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Program
    Private Tool As TcpClient
    Private UDPPort As Integer

    Sub Main(ByVal Args() As String)
        Dim Port As Integer = If(Args.Length > 1, CInt(Args(1)), 29999)
        Dim Listener As New TcpListener(IPAddress.Loopback, Port)
        Listener.Start()
        Console.WriteLine("game: waiting for the tool on 127.0.0.1:" & Port)
        Tool = Listener.AcceptTcpClient()
        Console.WriteLine("game: the tool is connected")
        Dim Stream As NetworkStream = Tool.GetStream()
        Dim Packet() As Byte = ReadPacket(Stream)
        While Packet IsNot Nothing
            Console.WriteLine("tool: " & Describe(Packet))
            If Packet(1) = 1 Then
                UDPPort = BitConverter.ToUInt16(Packet, 4)
                Dim Player As New Thread(Sub() Play(Args(0)))
                Player.IsBackground = True
                Player.Start()
            End If
            Packet = ReadPacket(Stream)
        End While
        Console.WriteLine("game: the tool has disconnected")
    End Sub

    ''' <summary>
    ''' One whole packet, whose first byte is its size, or Nothing once the tool has disconnected (a closed
    ''' connection or a reset).
    ''' </summary>
    Private Function ReadPacket(ByVal Stream As Stream) As Byte()
        Try
            Dim Size As Integer = Stream.ReadByte()
            If Size <= 0 Then Return Nothing
            Dim Packet(Size - 1) As Byte
            Packet(0) = CByte(Size)
            Dim Done As Integer = 1
            While Done < Size
                Dim Count As Integer = Stream.Read(Packet, Done, Size - Done)
                If Count = 0 Then Return Nothing
                Done += Count
            End While
            Return Packet
        Catch Reset As IOException
            Return Nothing
        End Try
    End Function

    Private Function Describe(ByVal Packet() As Byte) As String
        Dim Text As String = "type " & Packet(1) & " subtype " & Packet(3) & " (" & Packet.Length & " bytes)"
        Select Case Packet(1)
            Case 1
                Text = "ISI " & Text & " UDPPort " & BitConverter.ToUInt16(Packet, 4) & " Flags " & BitConverter.ToUInt16(Packet, 6) &
                       " Interval " & BitConverter.ToUInt16(Packet, 10) & " IName '" & Chars(Packet, 28, 16) & "'"
            Case 3
                Text = "TINY " & Text
            Case 4
                Text = "SMALL " & Text & " UVal " & BitConverter.ToUInt32(Packet, 4)
            Case 40
                Text = "MSL " & Text & " '" & Chars(Packet, 4, 128) & "'"
            Case 42
                Text = "BFN " & Text & " ClickID " & Packet(5)
            Case 45
                Text = "BTN " & Text & " ClickID " & Packet(4) & " at L " & Packet(8) & " T " & Packet(9) & " W " & Packet(10) & " H " & Packet(11) &
                       " '" & Chars(Packet, 12, Packet.Length - 12) & "'"
        End Select
        Return Text
    End Function

    ''' <summary>
    ''' The text of a char[Length] field, up to its first zero.
    ''' </summary>
    Private Function Chars(ByVal Packet() As Byte, ByVal Start As Integer, ByVal Length As Integer) As String
        Dim Text As String = Encoding.ASCII.GetString(Packet, Start, Math.Min(Length, Packet.Length - Start))
        Dim Zero As Integer = Text.IndexOf(ChrW(0))
        Return If(Zero < 0, Text, Text.Substring(0, Zero))
    End Function

    Private Sub Play(ByVal Script As String)
        Dim Udp As New UdpClient()
        For Each Line As String In File.ReadAllLines(Script)
            Dim Comment As Integer = Line.IndexOf("#"c)
            If Comment >= 0 Then Line = Line.Substring(0, Comment)
            Dim Tokens() As String = Line.Split(New Char() {" "c, ChrW(9)}, StringSplitOptions.RemoveEmptyEntries)
            If Tokens.Length = 0 Then Continue For
            Select Case Tokens(0)
                Case "wait"
                    Thread.Sleep(CInt(Tokens(1)))
                Case "tcp"
                    Dim Packet() As Byte = Encode(Tokens)
                    Try
                        Tool.GetStream().Write(Packet, 0, Packet.Length)
                    Catch Gone As Exception When TypeOf Gone Is IOException OrElse TypeOf Gone Is InvalidOperationException
                        ' The tool has gone: Main's read ends on it and says so.
                        Return
                    End Try
                Case "udp"
                    Dim Packet() As Byte = Encode(Tokens)
                    Udp.Send(Packet, Packet.Length, "127.0.0.1", UDPPort)
                Case Else
                    Throw New InvalidDataException("Unknown script line: " & Line)
            End Select
        Next
        Console.WriteLine("game: the script is done")
    End Sub

    ''' <summary>
    ''' The bytes of a packet line's tokens after the first.
    ''' </summary>
    Private Function Encode(ByVal Tokens() As String) As Byte()
        Dim Bytes As New MemoryStream()
        Dim Writer As New BinaryWriter(Bytes)
        Dim Invariant As CultureInfo = CultureInfo.InvariantCulture
        For i As Integer = 1 To Tokens.Length - 1
            Dim Token As String = Tokens(i)
            Dim Colon As Integer = Token.IndexOf(":"c)
            Dim Kind As String = If(Colon < 0, "", Token.Substring(0, Colon))
            Dim Value As String = Token.Substring(Colon + 1)
            Select Case Kind
                Case ""
                    Writer.Write(Byte.Parse(Value, Invariant))
                Case "w"
                    Writer.Write(UShort.Parse(Value, Invariant))
                Case "i"
                    Writer.Write(Integer.Parse(Value, Invariant))
                Case "u"
                    Writer.Write(UInteger.Parse(Value, Invariant))
                Case "f"
                    Writer.Write(Single.Parse(Value, Invariant))
                Case Else
                    If Not Kind.StartsWith("s") Then Throw New InvalidDataException("Unknown token: " & Token)
                    Dim Field(CInt(Kind.Substring(1)) - 1) As Byte
                    Encoding.ASCII.GetBytes(Value, 0, Math.Min(Value.Length, Field.Length), Field, 0)
                    Writer.Write(Field)
            End Select
        Next
        Writer.Flush()
        Return Bytes.ToArray()
    End Function
End Module
