Imports System.Text
Partial Module modFunction
    Public Structure sbInfos
        Dim pos As Integer
        Dim ID As Integer
    End Structure
    Public ScoreBoardInfo(39) As sbInfos
    Public Clicks As Integer

    Public Span1X, Span2X, Span3X, Span1Y, Span2Y As Single
    Public aktFahrer, aktFahrerM, aktFahrerH As String, gespeedt(1, 2) As String, Span2Pos As Integer
    Public ClicksX, ClicksY As Integer
    Public sbColor(7) As Integer
    Public Msg As String
    Public CurCars As Integer
    Public GameInfo() As String
    ''' <summary>
    ''' Returns a 256-byte buffer with the text's ASCII bytes at the start and zeros after them;
    ''' those trailing zeros end the button text that createButton sends.
    ''' </summary>
    Public Function CStrToByte(str As String) As Byte()
        Dim vOut() As Byte = New Byte(255) {}
        ASCIIEncoding.ASCII.GetBytes(str, 0, str.Length, vOut, 0)
        Return vOut
    End Function
    ''' <summary>
    ''' ReDim without Preserve creates fresh arrays, so GameInfo gets indices 0 to 6 and the earlier
    ''' contents of both arrays are lost.
    ''' </summary>
    Public Sub Clear()
        ReDim GameInfo(6)
        ReDim DriverList(9, FahrerAnzahl)
    End Sub
End Module
