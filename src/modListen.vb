Imports System
Imports System.Threading.Thread
Imports System.Net
Imports System.Net.Sockets
Imports System.IO




Module modListen
    Public IP As String
    Public port As Integer
    Public Active As Boolean = False
    'start Listen thread
    Public Sub listenTCP()
        Dim stream As NetworkStream = tcpClient.GetStream()
        ' New Byte(n) gives n+1 elements, so the buffer is one byte larger than the count Read is
        ' asked for.
        Dim bytesFrom As Object = New Byte(tcpClient.ReceiveBufferSize) {}
        Dim dataFromClient(0) As Byte
        Dim len As Integer
        Dim X As Integer
        Dim i As Integer
        Dim bufSize As Integer
        Dim restSize As Integer = 0
        Dim Datacount As Integer

        len = 0
        Datacount = 0

        Do
            ' A reset by the game ends the connection as a close does.
            Try
                bufSize = stream.Read(bytesFrom, 0, tcpClient.ReceiveBufferSize)
            Catch ex As IOException
                bufSize = 0
            End Try
            If bufSize > 0 Then
                X = 0
                If Datacount > 0 Then
                    ' Finishes a packet carried over from the previous read: Datacount bytes are
                    ' already in place, and len still holds that packet's last index.
                    For i = Datacount To len
                        If X >= bufSize Then Exit For
                        dataFromClient(i) = bytesFrom(X)
                        X += 1
                    Next
                    ' i passes len only when every missing byte has arrived, so only then is the
                    ' packet handed to PACKETTYPES.
                    If i > len Then Console.WriteLine(PACKETTYPES(dataFromClient, dataFromClient(1), dataFromClient(3)))
                End If
                Datacount = 0
                ' The first byte of each packet is its size, so len is the index of its last byte;
                ' a size of 20 gives len 19.
                len = bytesFrom(X) - 1
                Do
                    ' Stops on a size under 4 or on a packet that runs past the buffer end.
                    ' restSize is the count of its bytes not yet received; for example, X 8, len 7
                    ' and bufSize 12 give 4.
                    If len < 3 Or X + len >= bufSize Then
                        restSize = (X + len) - bufSize + 1
                        Exit Do
                    End If
                    ReDim dataFromClient(len)
                    For i = 0 To len
                        dataFromClient(i) = bytesFrom(X)
                        X += 1
                    Next
                    Console.WriteLine(PACKETTYPES(dataFromClient, dataFromClient(1), dataFromClient(3)))
                    len = bytesFrom(X) - 1
                    restSize = (X + len) - bufSize + 1
                Loop Until (X + len >= bufSize) Or len <= 0
                ' Copies the start of a packet cut off at the buffer end. Datacount records how
                ' many bytes are already copied, so the next read resumes filling at that index.
                If restSize > 0 And len > 0 Then
                    ReDim dataFromClient(len)
                    For i = 0 To len
                        If X >= bufSize Then Exit For
                        dataFromClient(i) = bytesFrom(X)
                        X += 1
                        Datacount += 1
                    Next
                End If
            End If

            Active = True
            ' Read gives 0 once the game has closed the connection.
        Loop While (stream IsNot Nothing) And bufSize > 0
        Active = False
    End Sub
    'Udp Listenthread der die empfangenen Packete verarbeitet und Losreist 
    Public Sub ListenUDP()
        ' IP and port must be set before this routine starts. Receive overwrites Remote with each
        ' datagram's sender.
        Dim Remote As New IPEndPoint(IPAddress.Parse(IP), port)
        Dim receiveBytes As Byte()
        Static Stop_Thread As Boolean = False
        While Not Stop_Thread

            receiveBytes = receivingUdpClient.Receive(Remote)
            ' Datagrams of exactly 92 bytes go to aOG, and all others go to aMCI.
            If receiveBytes.GetLength(0) = 92 Then
                receive.aOG(receiveBytes)
            Else
                receive.aMCI(receiveBytes)
            End If
        End While
    End Sub

End Module
