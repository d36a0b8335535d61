Imports System.Runtime.InteropServices
Namespace PacketSend
    '  Type: ISP_ISI (1)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure InSimInit
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim Zero As Byte
        ''' <summary>
        ''' UDPPort at 4 and Flags at 6 follow the header. Sp0 and Prefix at 8 and 9 put Interval at
        ''' 10, Admin at 12 and IName at 28, making the 44 bytes that InSimInit sends.
        ''' </summary>
        Dim UDPPort As UInt16
        Dim Flags As UInt16
        Dim Sp0 As Byte
        Dim Prefix As Byte
        Dim Interval As UInt16
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=16)> _
        Dim Admin As String
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=16)> _
        Dim IName As String
    End Structure

    '  Type: ISP_TINY (3)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_TINY
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim SubT As Byte
    End Structure

    '  Type: ISP_SMALL (4)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_SMALL
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim SubT As Byte
        ''' <summary>
        ''' UVal at offset 4 makes 8 bytes, all of which DashStart sends.
        ''' </summary>
        Dim UVal As UInt32
    End Structure

    '  Type: ISP_MSL (40)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_MSL
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim Sound As Byte
        ''' <summary>
        ''' Msg takes 128 bytes after the header, 132 in all, which is the Size that SendMSG puts in
        ''' the packet.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=128)> _
        Dim Msg As String
    End Structure

    '  Type: ISP_BTN (45), 12 bytes and the text; only Size bytes are sent
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_BTN
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim UCID As Byte
        Dim ClickID As Byte
        Dim Inst As Byte
        Dim BStyle As Byte
        Dim TypeIn As Byte
        Dim L As Byte
        Dim T As Byte
        Dim W As Byte
        Dim H As Byte
        ''' <summary>
        ''' The full layout is 12 + 240 = 252 bytes. createButton trims the text array to 240
        ''' elements to match SizeConst; a 5-character text, for example, gives Size 12 + 8 = 20.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=240)> _
        Dim Text() As Byte
    End Structure

    '  Type: ISP_BFN (42)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_BFN
        ''' <summary>
        ''' Eight single bytes, matching the Size 8 that deleteButton sends.
        ''' </summary>
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim SubT As Byte
        Dim UCID As Byte
        Dim ClickID As Byte
        Dim Inst As Byte
        Dim Sp3 As Byte
    End Structure

    Public Structure structCFG
        Dim Port As Integer
    End Structure
End Namespace
