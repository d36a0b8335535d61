Imports System.Runtime.InteropServices
Namespace PacketReceive
    '  Type: ISP_VER (2)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_VER
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim Zero As Byte
        ''' <summary>
        ''' Version fills offsets 4 to 11 and Product 12 to 17, so InSimVer lands on 18, already
        ''' 2-byte aligned: 20 bytes with no padding.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=8)> _
        Dim Version As String
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=6)> _
        Dim Product As String
        Dim InSimVer As UInt16
    End Structure

    '  Type: ISP_STA (5)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_STA
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim Zero As Byte
        ''' <summary>
        ''' ReplaySpeed is a 4-byte Single at offset 4, so Flags is at 8. The bytes from InGameCam
        ''' to Spare3 fill 10 to 19, Track 20 to 25, and Weather and Wind close the 28 bytes.
        ''' </summary>
        Dim ReplaySpeed As Single
        Dim Flags As UInt16
        Dim InGameCam As Byte
        Dim ViewPLID As Byte
        Dim NumP As Byte
        Dim NumConns As Byte
        Dim NumFinished As Byte
        Dim RaceInProg As Byte
        Dim QualMins As Byte
        Dim RaceLaps As Byte
        Dim Spare2 As Byte
        Dim Spare3 As Byte
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=6)> _
        Dim Track As String
        Dim Weather As Byte
        Dim Wind As Byte
    End Structure

    '  Type: ISP_ISM (10)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_ISM
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim Zero As Byte
        ''' <summary>
        ''' Host is at offset 4; three spare bytes put HName at 8, and its 32 bytes end the 40-byte
        ''' layout.
        ''' </summary>
        Dim Host As Byte
        Dim Sp1 As Byte
        Dim Sp2 As Byte
        Dim Sp3 As Byte
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=32)> _
        Dim HName As String
    End Structure

    '  Type: ISP_RST (17)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_RST
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim Zero As Byte
        Dim RaceLaps As Byte
        Dim QualMins As Byte
        Dim NumP As Byte
        Dim Spare As Byte
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=6)> _
        Dim Track As String
        Dim Weather As Byte
        Dim Wind As Byte
        ''' <summary>
        ''' Track ends at offset 13 and Weather and Wind take 14 and 15, so Flags and the five node
        ''' values run from 16 to 27 without padding: 28 bytes.
        ''' </summary>
        Dim Flags As UInt16
        Dim NumNodes As UInt16
        Dim NodeFinish As UInt16
        Dim NodeSplit1 As UInt16
        Dim NodeSplit2 As UInt16
        Dim NodeSplit3 As UInt16
    End Structure

    '  Type: ISP_NPL (21)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_NPL
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim PLID As Byte
        Dim UCID As Byte
        Dim PType As Byte
        Dim Flags As UInt16
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=24)> _
        Dim PName As String
        ''' <summary>
        ''' Plate is 8 bytes here but 4 in IS_NCN, IS_CPR and IS_CNS, so the offsets after it differ
        ''' from those packets: CName is at 40, SName at 44 and Tyres at 60.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=8)> _
        Dim Plate As String
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=4)> _
        Dim CName As String
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=16)> _
        Dim SName As String
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=4)> _
        Dim Tyres() As Byte
        Dim H_Mass As Byte
        Dim H_TRes As Byte
        Dim Model As Byte
        Dim Pass As Byte
        ''' <summary>
        ''' Spare is a 4-byte Integer at offset 68, already aligned after H_Mass to Pass at 64 to
        ''' 67; SetF through Sp3 end the 76-byte layout.
        ''' </summary>
        Dim Spare As Integer
        Dim SetF As Byte
        Dim NumP As Byte
        Dim Sp2 As Byte
        Dim Sp3 As Byte
    End Structure

    '  Type: ISP_PLL (23)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_PLL
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim PLID As Byte
    End Structure

    '  Type: ISP_LAP (24)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_LAP
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim PLID As Byte
        ''' <summary>
        ''' LTime and ETime are UInt32 at 4 and 8, LapsDone and Flags UInt16 at 12 and 14, and four
        ''' bytes close the layout at 20, so no padding is inserted.
        ''' </summary>
        Dim LTime As UInt32
        Dim ETime As UInt32
        Dim LapsDone As UInt16
        Dim Flags As UInt16
        Dim Sp0 As Byte
        Dim Penalty As Byte
        Dim NumStops As Byte
        Dim Sp3 As Byte
    End Structure

    '  Type: ISP_SPX (25)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_SPX
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim PLID As Byte
        Dim STime As UInt32
        Dim ETime As UInt32
        ''' <summary>
        ''' Up to ETime the offsets match IS_LAP, but Split is one byte at 12 where IS_LAP has
        ''' LapsDone, so the structure is 16 bytes.
        ''' </summary>
        Dim Split As Byte
        Dim Penalty As Byte
        Dim NumStops As Byte
        Dim Sp3 As Byte
    End Structure

    '  Type: ISP_PIT (26)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_PIT
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim PLID As Byte
        ''' <summary>
        ''' LapsDone and Flags come straight after PLID here, at 4 and 6. Tyres fills 12 to 15, so
        ''' Work and Spare stay 4-byte aligned at 16 and 20, 24 bytes in all.
        ''' </summary>
        Dim LapsDone As UInt16
        Dim Flags As UInt16
        Dim Sp0 As Byte
        Dim Penalty As Byte
        Dim NumStops As Byte
        Dim Sp3 As Byte
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=4)> _
        Dim Tyres() As Byte
        Dim Work As UInt32
        Dim Spare As UInt32
    End Structure

    '  Type: ISP_PSF (27)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_PSF
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim PLID As Byte
        ''' <summary>
        ''' STime at offset 4 and a spare UInt32 at 8 make 12 bytes.
        ''' </summary>
        Dim STime As UInt32
        Dim Spare As UInt32
    End Structure

    '  Type: ISP_PLA (28)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_PLA
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim PLID As Byte
        Dim Fact As Byte
        Dim Sp1 As Byte
        Dim Sp2 As Byte
        Dim Sp3 As Byte
    End Structure

    '  Type: ISP_FIN (34)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_FIN
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim PLID As Byte
        ''' <summary>
        ''' LapsDone and Flags are at 16 and 18, as in IS_RES, but NumStops and Confirm sit one byte
        ''' earlier, at 13 and 14. Without HName the layout ends at 20.
        ''' </summary>
        Dim TTime As UInt32
        Dim BTime As UInt32
        Dim SpA As Byte
        Dim NumStops As Byte
        Dim Confirm As Byte
        Dim SpB As Byte
        Dim LapsDone As UInt16
        Dim Flags As UInt16
    End Structure

    '  Type: ISP_CRS (41)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_CRS
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim PLID As Byte
    End Structure

    '  One car of an IS_MCI (28 bytes)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure CompCar
        ''' <summary>
        ''' Offsets: Node 0, Lap 2, four single bytes 4 to 7, then X, Y and Z as signed 4-byte
        ''' values at 8, 12 and 16. The four 2-byte fields from 20 end at 28, and only AngVel among
        ''' them is signed.
        ''' </summary>
        Dim Node As UInt16
        Dim Lap As UInt16
        Dim UniqueId As Byte
        Dim Position As Byte
        Dim Info As Byte
        Dim Sp3 As Byte
        Dim X As Integer
        Dim Y As Integer
        Dim Z As Integer
        Dim Speed As UInt16
        Dim Direction As UInt16
        Dim Heading As UInt16
        Dim AngVel As Short
    End Structure

    '  Type: ISP_MCI (38), 4 + 28 bytes for each of NumC cars
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure IS_MCI
        Dim Size As Byte
        Dim Type As Byte
        Dim ReqI As Byte
        Dim NumC As Byte
        ''' <summary>
        ''' Info1 starts at offset 4, which already suits CompCar's 4-byte alignment. Each InfoN is
        ''' at 4 + (N - 1) * 28, Info8 at 200, so the structure is 228 bytes. Only the first NumC
        ''' entries are covered by the packet: with NumC 3, its 88 bytes reach the end of Info3.
        ''' </summary>
        Dim Info1 As CompCar
        Dim Info2 As CompCar
        Dim Info3 As CompCar
        Dim Info4 As CompCar
        Dim Info5 As CompCar
        Dim Info6 As CompCar
        Dim Info7 As CompCar
        Dim Info8 As CompCar
    End Structure

    '  OutGauge (UDP, 92 bytes)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure OutGaugePack
        Dim Time As UInt32
        ''' <summary>
        ''' Car fills 4 to 7 after Time; Flags at 8, Gear at 10 and SpareB at 11 bring Speed, the
        ''' first Single, to 12.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=4)> _
        Dim Car As String
        Dim Flags As UInt16
        Dim Gear As Byte
        Dim SpareB As Byte
        Dim Speed As Single
        Dim RPM As Single
        Dim Turbo As Single
        Dim EngTemp As Single
        Dim Fuel As Single
        Dim OilPressure As Single
        Dim Spare1 As Single
        Dim Spare2 As Single
        Dim Spare3 As Single
        Dim Throttle As Single
        Dim Brake As Single
        Dim Clutch As Single
        ''' <summary>
        ''' The twelve Singles from Speed to Clutch span 12 to 59; Display1 and Display2 take 60 to
        ''' 75 and 76 to 91.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=16)> _
        Dim Display1 As String
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=16)> _
        Dim Display2 As String
    End Structure

    '  Header of a track path file (16 bytes)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure PTHHeader
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=6)> _
        Dim Path As String
        ''' <summary>
        ''' Path fills the first 6 bytes and Version and Revision take 6 and 7, so the two Integers
        ''' are aligned at 8 and 12.
        ''' </summary>
        Dim Version As Byte
        Dim Revision As Byte
        Dim NumNodes As Integer
        Dim FinishLine As Integer
    End Structure

    '  Node of a track path file (40 bytes)
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure NodeBlock
        ''' <summary>
        ''' Three signed 4-byte centre values and seven Singles give 12 + 28 = 40 bytes with no
        ''' padding.
        ''' </summary>
        Dim CentreX As Integer
        Dim CentreY As Integer
        Dim CentreZ As Integer
        Dim DirX As Single
        Dim DirY As Single
        Dim DirZ As Single
        Dim LimitLeft As Single
        Dim LimitRight As Single
        Dim DriveLeft As Single
        Dim DriveRight As Single
    End Structure
End Namespace
