Imports Microsoft.DirectX '(Deine PC muss ein Add On von Microsoft installiert abhaben  falls nicht kann man es unter dem Link herunterladen-> 'http://www.chip.de/downloads/c1_downloads_14209129.html)
Imports System.Threading
Imports System.Net.Sockets
Imports Microsoft.DirectX.Direct3D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
''' <summary>
''' Form that loads the node file of the current track and marks each driver on Box1; Timer1
''' repaints it every 500 ms.
''' </summary>
Public Class frmTrack
    Inherits System.Windows.Forms.Form
    Dim path As String
    Dim fs() As Byte
    Dim Anzahl As Integer
    Dim myPoints() As Point
    Dim posX As Integer = 300
    Dim posY As Integer = 300
    Public trdDrawCar As New Thread(AddressOf AutoEinzeichnen)
    Dim myGraphics As Graphics

    ''' <summary>
    ''' Activated and GotFocus both reload the node file, so a changed RaceLocation shows up once
    ''' the form is focused again.
    ''' </summary>
    Private Sub frmTrack_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.StreckeEinlesen()
        Me.StreckeZeichnen()
    End Sub

    Private Sub frmTrack_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        Me.StreckeEinlesen()
        Me.StreckeZeichnen()
    End Sub

    Private Sub frmTrack_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.StreckeEinlesen()
        Me.Box1.Show()


    End Sub
    Sub StreckeEinlesen()

        Dim position As Integer
        Dim sizeRead As Integer

        ' The file is Karten\<RaceLocation>.pth under the startup folder. Before a track is known,
        ' or without its file, it reads as a header without nodes, and no track is drawn.
        path = Application.StartupPath & "\Karten\" & RaceLocation & ".pth"


        fs = If(IO.File.Exists(path), IO.File.ReadAllBytes(path), New Byte(15) {})

        ' The file is a 16-byte header followed by 40-byte node records, e.g. 4016 bytes give
        ' (4016 - 16) / 40 = 100 nodes.
        Anzahl = (fs.Length - 16) / 40
        ' Resizing drops the nodes of the previous track.
        ReDim TrackNodes(Anzahl - 1)

        ReDim myPoints(Anzahl - 1)
        Dim header(15) As Byte

        For position = 0 To 15
            header(position) = fs(position)
        Next

        For position = 0 To Anzahl - 1
            ' The marshaled size of a node must not exceed 40 bytes, or the copy runs into the
            ' next record and past the end of the file for the last one.
            sizeRead = Marshal.SizeOf(TrackNodes(position))
            Dim IpBuffer As IntPtr = Marshal.AllocHGlobal(sizeRead)
            Marshal.Copy(fs, 16 + (position * 40), IpBuffer, sizeRead)
            TrackNodes(position) = Marshal.PtrToStructure(IpBuffer, TrackNodes(position).GetType)
            Marshal.FreeHGlobal(IpBuffer)
        Next



    End Sub
    ''' <summary>
    ''' Clears Box1 and draws the track outline with the origin, zoom and mirroring that
    ''' AutoEinzeichnen uses, so that the cars sit on the track.
    ''' </summary>
    Sub StreckeZeichnen()
        TrackOutline(Box1, myPoints, txtPosX.Text, txtPosY.Text, txtZoom.Text, 1)
    End Sub
    Public Sub AutoEinzeichnen()
        Dim posY As Single
        Dim Font As New Drawing.Font("Arial", 8)
        Dim Brush As New SolidBrush(Color.Black)
        Dim drawPoint As New PointF

        ' This draws straight onto the control and nothing is kept, so the next repaint clears it;
        ' the timer draws it again every tick.
        myGraphics = Graphics.FromHwnd(Me.Box1.Handle)
        ' Moves the origin to the pan offsets, which start at 300, 300, near the middle of the 588
        ' x 590 box.
        myGraphics.TranslateTransform(CSng(txtPosX.Text), CSng(txtPosY.Text))
        myGraphics.RotateTransform(0)
        Try


            Application.DoEvents()
            Dim i As Integer

            ' The second dimension of DriverList is the driver index. Row 0 holds the player ID,
            ' and rows 7 and 8 hold X and Y.
            For i = 0 To UBound(DriverList, 2)
                Dim Name As String = DriverName(DriverList(0, i))
                Dim X, Y, LA As Single
                X = DriverList(7, i)
                Y = DriverList(8, i)

                ' Both signs cancel, so X ends up at X / zoom. With zoom 250000, X = 2,500,000
                ' gives 10 px right of the origin. Y is negated, so a larger Y is drawn higher up.
                LA = X / CDbl(txtZoom.Text) * -1
                posY = Y / CDbl(txtZoom.Text)
                If DriverList(0, i) = AktPlayerID Then
                    ' The 10 x 10 circle has its top-left corner on the position, and the name
                    ' starts at the same point.
                    myGraphics.DrawPie(Pens.Red, LA * -1, posY * -1, 10, 10, 0, 360)
                Else
                    myGraphics.DrawPie(Pens.Blue, LA * -1, posY * -1, 10, 10, 0, 360)
                End If
                drawPoint = New PointF(LA * -1, posY * -1)
                myGraphics.DrawString(Name, Font, Brush, drawPoint)
            Next i
        Catch

        End Try
        myGraphics.Dispose()
        Font.Dispose()
        Brush.Dispose()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The track is drawn first so the cars land on top of it.
        StreckeZeichnen()
        AutoEinzeichnen()
    End Sub

    Private Sub frmTrack_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        ' One wheel notch usually has a Delta of 120, so the divisor changes by 12000, e.g. 250000
        ' becomes 238000. Turning forward lowers it and zooms in, as long as it stays above zero.
        If CDbl(txtZoom.Text) > 100 * e.Delta Then txtZoom.Text = CStr(CDbl(txtZoom.Text) - (100 * e.Delta))

    End Sub

    ''' <summary>
    ''' Each key moves the origin by 50 px.
    ''' </summary>
    Private Sub frmTrack_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Select Case e.KeyChar
            Case "a"c
                txtPosX.Text = CStr(CDbl(txtPosX.Text) - 50)
            Case "d"c
                txtPosX.Text = CStr(CDbl(txtPosX.Text) + 50)
            Case "s"c
                txtPosY.Text = CStr(CDbl(txtPosY.Text) + 50)
            Case "w"c
                txtPosY.Text = CStr(CDbl(txtPosY.Text) - 50)
        End Select
    End Sub
End Class
