Imports System.Runtime.InteropServices
''' <summary>
''' Writes the tool's InSim packets to the game over Packet.tcpClient.
''' </summary>
Module send
    ''' <summary>
    ''' Lays the packet out as its structure and writes its first Size bytes to the game.
    ''' </summary>
    Private Sub Senden(ByVal Paket As Object, ByVal Size As Integer)
        Dim Bytes(Marshal.SizeOf(Paket) - 1) As Byte
        Dim hBuffer As IntPtr = Marshal.AllocHGlobal(Bytes.Length)
        Marshal.StructureToPtr(Paket, hBuffer, False)
        Marshal.Copy(hBuffer, Bytes, 0, Bytes.Length)
        Marshal.FreeHGlobal(hBuffer)
        tcpClient.GetStream().Write(Bytes, 0, Size)
    End Sub
    ''' <summary>
    ''' IS_ISI. The non-zero ReqI makes the game answer with IS_VER, and Interval is the time in ms
    ''' between the MCI packets that the flags ask for.
    ''' </summary>
    Public Sub InSimInit(ByVal UDPPort As Integer, ByVal Flags As Integer, ByVal Admin As String, ByVal IName As String)
        sISI.Size = 44
        sISI.Type = 1
        sISI.ReqI = 1
        sISI.UDPPort = UDPPort
        sISI.Flags = Flags
        sISI.Interval = 100
        sISI.Admin = Admin
        sISI.IName = IName
        Senden(sISI, sISI.Size)
    End Sub
    Private Sub Tiny(ByVal ReqI As Byte, ByVal SubT As Byte)
        sTiny.Size = 4
        sTiny.Type = 3
        sTiny.ReqI = ReqI
        sTiny.SubT = SubT
        Senden(sTiny, sTiny.Size)
    End Sub
    ''' <summary>
    ''' TINY_SST: the game answers with IS_STA.
    ''' </summary>
    Public Sub StateRequest()
        Tiny(1, 7)
    End Sub
    ''' <summary>
    ''' TINY_NPL: the game answers with one IS_NPL for every player.
    ''' </summary>
    Public Sub FahrerAbfragen()
        Tiny(1, 14)
    End Sub
    ''' <summary>
    ''' The answer to the game's TINY_NONE.
    ''' </summary>
    Public Sub KeepAlive()
        Tiny(0, 0)
    End Sub
    ''' <summary>
    ''' SMALL_SSG: the game starts sending OutGauge packets, one every 10 hundredths of a second.
    ''' </summary>
    Public Sub DashStart()
        sSmall.Size = 8
        sSmall.Type = 4
        sSmall.SubT = 2
        sSmall.UVal = 10
        Senden(sSmall, sSmall.Size)
    End Sub
    ''' <summary>
    ''' IS_MSL: a message on the game's local screen.
    ''' </summary>
    Public Sub SendMSG(ByVal Text As String)
        sMSL.Size = 132
        sMSL.Type = 40
        sMSL.Msg = Text
        Senden(sMSL, sMSL.Size)
    End Sub
    ''' <summary>
    ''' IS_BTN on the local screen. The text is sent in whole 4-byte steps that keep a closing zero.
    ''' </summary>
    Public Sub createButton(ByVal Text As String, ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal ClickID As Integer, ByVal BStyle As Integer)
        sBTN.Text = CStrToByte(Text)
        ReDim Preserve sBTN.Text(239)
        sBTN.Size = 12 + Math.Min(240, (Len(Text) \ 4 + 1) * 4)
        sBTN.Type = 45
        sBTN.ReqI = 1
        sBTN.ClickID = ClickID
        sBTN.BStyle = BStyle
        sBTN.L = Left
        sBTN.T = Top
        sBTN.W = Width
        sBTN.H = Height
        Senden(sBTN, sBTN.Size)
    End Sub
    ''' <summary>
    ''' IS_BFN with SubT 0: deletes one button.
    ''' </summary>
    Public Sub deleteButton(ByVal ClickID As Integer)
        sBFN.Size = 8
        sBFN.Type = 42
        sBFN.ClickID = ClickID
        Senden(sBFN, sBFN.Size)
    End Sub
End Module
