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
            bufSize = stream.Read(bytesFrom, 0, tcpClient.ReceiveBufferSize)
            If bufSize > 0 Then
                X = 0
                If Datacount > 0 Then
                    For i = Datacount To len
                        If X >= bufSize Then Exit For
                        dataFromClient(i) = bytesFrom(X)
                        X += 1
                    Next
                End If
                Datacount = 0
                len = bytesFrom(0) - 1
                Do
                    If len < 3 Or X + len >= bufSize Then
                        restSize = (X + len) - bufSize
                        Exit Do
                    End If
                    ReDim dataFromClient(len)
                    For i = 0 To len
                        dataFromClient(i) = bytesFrom(X)
                        X += 1
                    Next
                    Console.WriteLine(PACKETTYPES(dataFromClient, dataFromClient(1), dataFromClient(3)))
                    len = bytesFrom(X) - 1
                    restSize = (X + len) - bufSize
                Loop Until (X + len >= bufSize) Or len <= 0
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
        Loop While (stream IsNot Nothing)
        Active = False
    End Sub
    'Udp Listenthread der die empfangenen Packete verarbeitet und Losreist 
    Public Sub ListenUDP()
        Dim Remote As New IPEndPoint(IPAddress.Parse(IP), port)
        Dim receiveBytes As Byte()
        Static Stop_Thread As Boolean = False
        While Not Stop_Thread

            receiveBytes = receivingUdpClient.Receive(Remote)
            If receiveBytes.GetLength(0) = 92 Then
                receive.aOG(receiveBytes)
            Else
                receive.aMCI(receiveBytes)
            End If
        End While
    End Sub

End Module
