Imports System.Runtime.InteropServices
Namespace PacketReceive
    ''' <summary>
    ''' Marshals to 60 bytes: the four header bytes, Un and PName of 24 bytes each at offsets 4 and
    ''' 28, Plate of 4 at 52, then four single bytes. Every field is byte-sized, so nothing is
    ''' padded.
    ''' </summary>
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_NCN
        '  Type: ISP_NCN (18)

        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim UCID As Byte
        ''' <summary>
        ''' ByValTStr with CharSet.Ansi gives the string exactly 24 bytes in the layout, whatever
        ''' its length, which keeps the offsets of the fields after it fixed.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=24)> _
        Dim Un As String
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=24)> _
        Dim PName As String
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=4)> _
        Dim Plate As String
        Dim Admin As Byte
        Dim Spare1 As Byte
        Dim Spare2 As Byte
        Dim Spare3 As Byte
    End Structure
    '  Type: ISP_NCI (20)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_NCI
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim Spare As Byte
        ''' <summary>
        ''' UCID is a UInt32 here, not a Byte as in IS_NCN, so it fills offsets 4 to 7 after the
        ''' Spare byte; Language sits at 8 and Un at 9 to 15, making 16 bytes.
        ''' </summary>
        Dim UCID As UInt32
        Dim Language As Byte
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=7)> _
        Dim Un As String
    End Structure
    '  Type: ISP_CNL (19)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_CNL
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim UCID As Byte
        Dim Reason As Byte
        ''' <summary>
        ''' Five single bytes and the 3-byte Spare text make 8 bytes; since Spare is declared as a
        ''' string, its bytes come back as Ansi text, not as numbers.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=3)> _
        Dim Spare As String
    End Structure

    '  Type: ISP_CPR (22)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_CPR
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim Spare As Byte
        ''' <summary>
        ''' The UInt32 keeps its natural 4-byte alignment at offset 4, straight after the header, so
        ''' PName is at 8 and Plate at 32, 36 bytes in all.
        ''' </summary>
        Dim UCID As UInt32
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=24)> _
        Dim PName As String
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=4)> _
        Dim Plate As String
    End Structure

    '  Type: ISP_CNS (25)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_CNS
        '  Type: ISP_CNS (25)

        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim Spare As Byte
        ''' <summary>
        ''' The first 36 bytes match IS_CPR; Tyres at offset 36 and three UInt32 spares bring the
        ''' layout to 52 bytes.
        ''' </summary>
        Dim UCID As UInt32
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=24)> _
        Dim PName As String
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=4)> _
        Dim Plate As String
        Dim Tyres As UInt32
        Dim Spare1 As UInt32
        Dim Spare2 As UInt32
        Dim Spare3 As UInt32
    End Structure

    '  Type: ISP_TOC (26)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_TOC
        '  Type: ISP_TOC (26)

        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        ''' <summary>
        ''' Eight one-byte fields, 8 bytes; IS_TOC1 has the same offsets but reads bytes 5 and 6 as
        ''' OldPLID and NewPLID, where this structure has Spare1 and Spare2.
        ''' </summary>
        Dim OldUCID As Byte
        Dim NewUCID As Byte
        Dim Spare1 As Byte
        Dim Spare2 As Byte
        Dim Spare3 As Byte
    End Structure

    '  Type: ISP_FLG (27)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_FLG
        '  Type: ISP_FLG (27)

        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        ''' <summary>
        ''' OffOn is at offset 3 and PLID at 4, one place later than in IS_CCH and IS_PEN, which
        ''' carry PLID at offset 3.
        ''' </summary>
        Dim OffOn As Byte
        Dim PLID As Byte
        Dim Flag As Byte
        Dim Spare1 As Byte
        Dim Spare2 As Byte
    End Structure

    '  Type: ISP_OFL (40)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_OFL
        '  Type: ISP_OFL (40)

        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim OnlineOffline As Byte
        Dim LocalCar As Byte
        Dim Spare1 As Byte
        Dim Spare2 As Byte
        Dim Spare3 As Byte
    End Structure

    '  Type: ISP_CCH (31)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_CCH
        '  Type: ISP_CCH (31)

        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim PLID As Byte
        Dim Camera As Byte
        Dim Spare1 As Byte
        Dim Spare2 As Byte
        Dim Spare3 As Byte
    End Structure

    '  Type: ISP_PEN (32)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_PEN
        '  Type: ISP_PEN (32)

        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim PLID As Byte
        Dim OldPen As Byte
        Dim NewPen As Byte
        Dim xpen As Byte
        Dim Reason As Byte
    End Structure

    '  Type: ISP_TOC (33)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_TOC1
        '  Type: ISP_TOC (33)

        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim OldUCID As Byte
        Dim NewUCID As Byte
        Dim OldPLID As Byte
        Dim NewPLID As Byte
        Dim Spare3 As Byte

    End Structure

    '  Type: ISP_RES (35)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_RES
        '  Type: ISP_RES (35)

        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim PLID As Byte
        ''' <summary>
        ''' TTime and BTime sit 4-byte aligned at offsets 4 and 8; SplitX to Confirm fill 12 to 15,
        ''' LapsDone and Flags 16 and 18, and HName 20 to 43, 44 bytes in all.
        ''' </summary>
        Dim TTime As UInt32
        Dim BTime As UInt32
        Dim SplitX As Byte
        Dim Spare As Byte
        Dim NumStops As Byte
        Dim Confirm As Byte
        Dim LapsDone As UInt16
        Dim Flags As UInt16
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=24)> _
        Dim HName As String
    End Structure

    '  Type: ISP_REO (36)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_REO
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim NumP As Byte
        ''' <summary>
        ''' Only one PLID byte follows NumP, so the structure is 5 bytes and holds a single PLID
        ''' however large NumP is.
        ''' </summary>
        Dim PLID As Byte
    End Structure

    '  Type: ISP_NLP (37)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_NLP
        '  Type: ISP_NLP (37)

        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        ''' <summary>
        ''' Just the 4-byte header is declared; NumP is read, but no per-player data is laid out
        ''' after it.
        ''' </summary>
        Dim NumP As Byte
    End Structure
    '  Type: ARG_UnMarhs_Bytes%()
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure ARG_UnMarhs_Bytes
        Dim ArrayBuffer() As Byte
    End Structure

    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure ARG_UnMarhs_Bytes_Size
        ''' <summary>
        ''' With ByValArray and SizeConst 400, unmarshaling creates a 400-element array, the same
        ''' length as Info in IS_MCIExt.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=400)> _
        Public Str() As Byte
    End Structure

    '  Type: MCI_Converter%
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure MCI_Converter
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim NumC As Byte
        ''' <summary>
        ''' Info takes the 80 bytes after the 4-byte header, 84 in all; measured in 28-byte CompCar
        ''' records, that is two whole cars and 24 bytes of a third.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=80)> _
        Dim Info() As Byte
    End Structure

    '  Type: MCI_Buffer%
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_MCIExt
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim NumC As Byte
        ''' <summary>
        ''' Info takes 400 bytes after the header, 404 in all, enough for 14 whole 28-byte CompCar
        ''' records (392 bytes) with 8 to spare.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=400)> _
        Dim Info() As Byte
    End Structure

    '  Type: ISP_CPR (40)
    Structure IS_CPR1
        ''' <summary>
        ''' No StructLayoutAttribute is given, but Visual Basic lays out structures sequentially by
        ''' default. Unlike IS_CPR, UCID comes after the strings here, at offset 32, so the total is
        ''' still 36 bytes.
        ''' </summary>
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim Spare As Byte
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=24)> _
        Dim PName As String
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=4)> _
        Dim Plate As String
        Dim UCID As UInt32

    End Structure

    '  Type: ISP_AXO (54)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_AXO
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        ''' <summary>
        ''' Hits is the byte at offset 3; the four spare bytes bring the structure to 8.
        ''' </summary>
        Dim Hits As Byte
        Dim Spare1 As Byte
        Dim Spare2 As Byte
        Dim Spare3 As Byte
        Dim Spare4 As Byte
    End Structure

    '  Type: ISP_XYT (55)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_XYT
        '  Type: ISP_XYT (55)

        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim PLID As Byte
        ''' <summary>
        ''' x and Y are UInt32 at offsets 4 and 8. z at 12 is followed by three padding bytes so
        ''' that Time is aligned at 16, and B at 20 plus padding makes 24 bytes.
        ''' </summary>
        Dim x As UInt32
        Dim Y As UInt32
        Dim z As Byte
        Dim Time As UInt32
        Dim B As Byte
    End Structure

    '  Type: ISP_NCI (56)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_NCI1
        '  Type: ISP_NCI (56)

        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        ''' <summary>
        ''' Unlike IS_NCI, UCID is a single byte here and Language follows at offset 4; the 24-byte
        ''' Spare array brings it to 29 bytes, since no field needs wider alignment.
        ''' </summary>
        Dim UCID As Byte
        Dim Language As Byte
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=24)> _
        Dim Spare() As Byte
    End Structure

    '  Type: ISP_AXI (56)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_AXI
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim Spare As Byte
        Dim PLID As Byte
        Dim Spare2() As Byte
        Dim X As Byte
        Dim Y As Byte
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=32)> _
        Dim LayoutName As String
    End Structure

    '  Type: ISP_UCO (59)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_UCO
        '  Type: ISP_UCO (59)

        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        ''' <summary>
        ''' Eight single bytes, 8 in all, with CarX at offset 3 and xPLID, XOBJ and XPLID2 at 4 to
        ''' 6.
        ''' </summary>
        Dim CarX As Byte
        Dim xPLID As Byte
        Dim XOBJ As Byte
        Dim XPLID2 As Byte
        Dim Spare As Byte

    End Structure

    '  Type: ISP_ACR (70)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_ACR
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim UCID As Byte
        ''' <summary>
        ''' The two names are 32 bytes each here, against 24 in IS_NCN, so Admin and Result land at
        ''' 68 and 69 and the three UInt16 fields end the 76-byte layout.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=32)> _
        Dim UName As String
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=32)> _
        Dim PName As String
        Dim Admin As Byte
        Dim Result As Byte
        Dim Flags As UInt16
        Dim Sp2 As UInt16
        Dim Sp3 As UInt16
    End Structure

    '  Type: ISP_SSP (100)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_SSP
        '  Type: ISP_SSP (100)

        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim Spare As Byte
        ''' <summary>
        ''' All ten fields are single bytes, so the layout is 10 bytes, with ObjectIndex at offset 4
        ''' and X and Y last.
        ''' </summary>
        Dim ObjectIndex As Byte
        Dim xSteer As Byte
        Dim xMode As Byte
        Dim Spare2 As Byte
        Dim X As Byte
        Dim Y As Byte
    End Structure

End Namespace
