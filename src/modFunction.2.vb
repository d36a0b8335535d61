Imports System.Text
Module modFunction
    Public Structure sbInfos
        Dim pos As Integer
        Dim ID As Integer
    End Structure
    Public ScoreBoardInfo(39) As sbInfos
    Public Clicks As Integer

    Public Span1X, Span2X, Span3X, Span1Y, Span2Y As Single
    Public aktFahrer, aktFahrerM, aktFahrerH As String, gespeedt(1, 2) As String, Span2Pos As Integer
    Public ClicksX, ClicksY As Integer
    Public NodeSplit1, NodeSplit2, NodeSplit3, NodeLap As Integer
    Public RaceLocation As String
    Public PitLaneTime(,) As Integer
    Public RaceLaps As Integer
    Public sbColor(7) As Integer
    Public AktDriverNode, AktDriverSpeed As Integer, AktDriverCar As String
    Public FrontDriverName, FrontGap As String
    Public BehindDriverName, BehindGap As String
    Public AktLap As Integer
    Public fuel, Gear As String
    Public Weather, Wind As String
    Public Msg As String
    Public CurCars As Integer
    Public RPM As Integer, Speed As String
    Public Function CStrToByte(str As String) As Byte()
        Dim vOut() As Byte = New Byte(255) {}
        ASCIIEncoding.ASCII.GetBytes(str, 0, str.Length, vOut, 0)
        Return vOut
    End Function
    Public Sub Clear()
        ReDim GameInfo(6)
        ReDim DriverList(9, FahrerAnzahl)
    End Sub
    Public Function Clean(str As String) As String
        Dim i As Integer
        Dim ch As Integer
        Dim tstr As String

        tstr = ""
        For i = 1 To Len(str)
            ch = Asc(Mid(str, i, 1))
            If ch < 128 Then tstr = tstr & Chr(ch)
        Next
        Clean = tstr
    End Function
End Module
