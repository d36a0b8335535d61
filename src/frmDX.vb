Option Explicit On

Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

Public Class frmDX

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Dim gD3DDevice9 As Device = Nothing
    Dim gD3DXFont As Font
    Dim gD3DXFontSpeed As Direct3D.Font
    Dim gD3DXFontGear As Direct3D.Font
    Dim gSprite As Sprite
    Dim gSpriteTex As Sprite

    Dim PI As Single = Math.PI
    Dim SpriteSize As SizeF
    Dim PointCenter As PointF
    Dim PointPos As PointF

    Dim TexRPM As Texture
    Dim TexNeedle As Texture
    Dim TexBack As Texture
    Dim TexBackround As Texture
    Dim TextRect As Rectangle
    Dim GrafikRect As Rectangle
    Dim sngRotation As Double

    Private path As String
    Private fs As Byte()
    Private Anzahl As Integer
    Private myPoints() As Point
    Private posX As Integer = 300
    Private posY As Integer = 300
    Private myGraphics As Graphics
    Dim bolRunning As Boolean
    ''' <summary>
    ''' This view is the full-screen one.
    ''' </summary>
    Dim Windowed As Boolean = False

    Private Sub frmDX_FormClosing( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.FormClosingEventArgs _
    ) Handles Me.FormClosing
        ' The tool form's DirectX button is enabled again whenever this form closes, and the
        ' rendering loop ends, also when the window is closed without Escape.
        frmTool.cmdRangliste.Enabled = True
        bolRunning = False
    End Sub

    ' ################################################ Begin Rendering Loop ####################################
    '
    '   PURPOSE:    Initialization DirectX Device and Start Rendering Loop
    '               (once the form is shown, so that its window is on the screen)

    Private Sub frmDX_Shown( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs _
    ) _
    Handles MyBase.Shown

        Dim ex As Exception
        'Try to show window form before loading DirectX
        Try
            Me.Show()

            'Make sure that the form gets drawn
            Application.DoEvents()

            'Initialize DirectX 9.0 Objects and Device
            If Not InitializationDX() Then
                MessageBox.Show("Failed to create Device. END.")
                Me.Close()
                Exit Sub
            End If

            'Create a font
            If Not CreateDXFont() Then
                MessageBox.Show("Failed to create Font Object. END.")
                Me.Close()
                Exit Sub
            End If

            'create a running flag for the rendering loop
            bolRunning = True


            'Rendering Loop
            Do
                ' Render a Frame
                Render()
                'Loop till exit is pressed
                Application.DoEvents()
            Loop Until Not bolRunning

            'Shutdown DirectX 9.0
            TerminateDX()
            'FINE end the app
            Me.Close()
            'frmMain object automaticly destroyed when this exits

        Catch ex
            Me.Close()
        End Try

    End Sub


    ' ################################################ End Rendering Loop ######################################

    ' ################################################ Begin InitializationDX ##################################
    '
    '   PURPOSE:    This is where we define and create the Device.
    '               This sub only gets called once when we first start
    '               the application.

    Private Function InitializationDX() As Boolean

        'PresentParameters cotain variables to specify how the device should work
        'They are all pretty much self-explanitory. If you are not familier with here
        'these, then look them up in the DirectX 9.0 reference.

        Dim PP As PresentParameters = New PresentParameters()
        Dim ex As Exception

        Try
            PP.Windowed = Windowed
            PP.SwapEffect = SwapEffect.Flip

            ' This is a 16-bit back buffer at 1024x768.
            PP.BackBufferFormat = Format.R5G6B5

            'VERY IMPORTANT: if you want full screen mode, you need to
            'specify your resolution or it will not work.

            PP.BackBufferWidth = 1024
            PP.BackBufferHeight = 768

            'Create the device.  I chose a Hardware T&L device using a pure software
            'vertex processing device.

            gD3DDevice9 = New Device(0, DeviceType.Hardware, Me.Handle, CreateFlags.SoftwareVertexProcessing, PP)
            gSprite = New Sprite(gD3DDevice9)
            gSpriteTex = New Sprite(gD3DDevice9)
            'Device is up and running
            Return True 'Everything is ok
        Catch ex
            ' The caller reports a False result in a message box.
            Return False
        End Try

    End Function

    ' ################################################ End InitializationDX ####################################

    ' ################################################ Begin Render ############################################
    '
    '   PURPOSE:    This sub will render a frame to the screen.
    '               It gets called once every frame.

    Private Sub Render()

        Try
            'Load Texture
            Try
                ' The color key makes opaque black texels transparent, so the black around the
                ' gauge art is not drawn. The textures are loaded with the first frame and kept
                ' until TerminateDX.
                If TexNeedle Is Nothing Then TexNeedle = TextureLoader.FromFile(gD3DDevice9, Application.StartupPath & "\Grafik\zeiger.dds", 252, 251, 0, Usage.None, Format.A8B8G8R8, Pool.Managed, Filter.None, Filter.None, &HFF000000)
                If TexRPM Is Nothing Then TexRPM = TextureLoader.FromFile(gD3DDevice9, Application.StartupPath & "\Grafik\gauges_rpm.dds", 252, 251, 0, Usage.None, Format.A8B8G8R8, Pool.Managed, Filter.None, Filter.None, &HFF000000)
                If TexBack Is Nothing Then TexBack = TextureLoader.FromFile(gD3DDevice9, Application.StartupPath & "\Grafik\gridbackround.JPG", 340, 17, 0, Usage.None, Format.A8B8G8R8, Pool.Managed, Filter.None, Filter.None, &HFF000000)
            Catch ex As Exception
                MessageBox.Show("Failed to load textures")
                bolRunning = False
                Exit Sub
            End Try

            ' The track file is read and drawn on every frame, before the device check.
            StreckeEinlesen()
            StreckeZeichnen()

            'Make sure we have a valid Device
            If gD3DDevice9 Is Nothing Then Exit Sub

            'Clear the BackBuffer to Black
            gD3DDevice9.Clear(ClearFlags.Target, Color.Black, 0.0F, 0)

            'Begin the scene
            gD3DDevice9.BeginScene()

            'SPRITE
            Application.DoEvents()

            ' The RPM gauge uses its own sprite batch, and it is closed before the next batch
            ' begins.
            gSprite.Begin(SpriteFlags.AlphaBlend)

            If Not drawRPM() Then
                MessageBox.Show("Failed to draw RPM")
            End If
            ' show rpm
            gSprite.End()
            Application.DoEvents()

            ' Show Grid

            gSpriteTex.Begin(SpriteFlags.AlphaBlend)
            ' The grid and the gaps are drawn only in race mode, while split and lap times are
            ' drawn in every mode.
            If FahrModus = "Race" Then
                If Not drawGrid() Then
                    MessageBox.Show("Failed to draw GRID")
                End If
            End If
            Application.DoEvents()
            ' Show LAPS

            If Not drawSplitLap() Then
                MessageBox.Show("Failed to draw Split- and Laptimes")
            End If
            Application.DoEvents()

            ' Show GAP

            If FahrModus = "Race" Then
                If Not drawGAP() Then
                    MessageBox.Show("Failed to draw GAP")
                End If
            End If
            Application.DoEvents()


            'TEXTURE ender
            If Not drawOUTGAUGE() Then
                MessageBox.Show("Failed to draw OUTGAUGE")
            End If
            Application.DoEvents()
            ' Both sprite batches must end before EndScene and Present.
            gSpriteTex.End()


            'End the scene
            gD3DDevice9.EndScene()
            'Update the screen
            gD3DDevice9.Present()
        Catch ex As Exception
            ' Any exception in a frame stops the rendering loop, which shuts DirectX down and
            ' closes the form.
            bolRunning = False
        End Try

    End Sub

    ' ################################################ End Render #############################################

    ' Each draw function draws its part of the frame and returns False when that fails.

    Private Function drawRPM() As Boolean
        Try
            DrawGauge(gSprite, TexRPM, TexNeedle, gD3DXFontSpeed, gD3DXFontGear, New PointF(10, 450))
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The drivers of DriverList ordered by position (row 3), each row on the grid background, right
    ''' of the track.
    ''' </summary>
    Private Function drawGrid() As Boolean
        Try
            Dim i As Integer
            Dim Row As Integer = 0
            Dim Positions(UBound(DriverList, 2)) As String
            Dim Order(UBound(DriverList, 2)) As Integer
            For i = 0 To UBound(DriverList, 2)
                Positions(i) = DriverList(3, i)
                Order(i) = i
            Next i
            Array.Sort(Positions, Order)
            GrafikRect = New Rectangle(0, 0, 340, 17)
            SpriteSize = New SizeF(340, 17)
            PointCenter = New PointF(0, 0)
            For Each i In Order
                If DriverList(0, i) <> "" Then
                    PointPos = New PointF(boxTrack.Right + 10, 10 + Row * 20)
                    gSpriteTex.Draw2D(TexBack, GrafikRect, SpriteSize, PointCenter, 0, PointPos, Color.White)
                    TextRect = New Rectangle(boxTrack.Right + 15, 12 + Row * 20, 330, 17)
                    gD3DXFont.DrawText(gSpriteTex, DriverList(3, i) & "  " & DriverList(1, i) & "  " & DriverList(6, i), TextRect, DrawTextFormat.Left, Color.White)
                    Row += 1
                End If
            Next i
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The best split and lap times that have been set, with their drivers.
    ''' </summary>
    Private Function drawSplitLap() As Boolean
        Try
            Dim Names() As String = {"Split 1", "Split 2", "Split 3", "Lap"}
            Dim Times() As Integer = {BestSplit1, BestSplit2, BestSplit3, BestLap}
            Dim Drivers() As String = {BestSplit1Driver, BestSplit2Driver, BestSplit3Driver, BestLapDriver}
            Dim i As Integer
            For i = 0 To 3
                If Times(i) < 100000000 Then
                    drawLine("Best " & Names(i) & ":  " & Time(Times(i)) & "  " & Drivers(i), 420 + i * 20)
                End If
            Next i
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Function drawGAP() As Boolean
        Try
            drawLine("Front:  " & FrontDriverName & "  " & FrontGap, 520)
            drawLine("Behind:  " & BehindDriverName & "  " & BehindGap, 540)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' One line of text in the middle column, below the track.
    ''' </summary>
    Private Sub drawLine(ByVal Text As String, ByVal Y As Integer)
        TextRect = New Rectangle(300, Y, 360, 17)
        gD3DXFont.DrawText(gSpriteTex, Text, TextRect, DrawTextFormat.Left, Color.White)
    End Sub

    Private Function drawOUTGAUGE() As Boolean
        Try
            drawLine("Speed:  " & Speed & " km/h", 580)
            drawLine("Gear:  " & Gear, 600)
            drawLine("Fuel:  " & fuel, 620)
            Return True
        Catch
            Return False
        End Try
    End Function

    ' ################################################ Begin TerminateDX ######################################
    '
    '   PURPOSE:    This sub will end and release anything DirectX related.

    Private Sub TerminateDX()

        'Release the sprites, fonts and textures, then the device object
        gSprite.Dispose()
        gSpriteTex.Dispose()
        gD3DXFont.Dispose()
        gD3DXFontSpeed.Dispose()
        gD3DXFontGear.Dispose()
        If TexNeedle IsNot Nothing Then TexNeedle.Dispose()
        If TexRPM IsNot Nothing Then TexRPM.Dispose()
        If TexBack IsNot Nothing Then TexBack.Dispose()
        gD3DDevice9.Dispose()

    End Sub

    ' ################################################ End TerminateDX #########################################

    '' Key Codes over here!
    Private Sub frmDX_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs _
    ) Handles MyBase.KeyPress

        ' Escape clears the running flag, so the loop in Shown ends and TerminateDX runs before the
        ' form closes.
        If Asc(e.KeyChar) = 27 Then
            bolRunning = False
        End If

        Select Case e.KeyChar
            Case "d"c
                ' The hidden text boxes hold the map offset, and AutoEinzeichnen reads it back
                ' from them.
                txtPosX.Text = CStr(CDbl(txtPosX.Text) + 5)
            Case "a"c
                txtPosX.Text = CStr(CDbl(txtPosX.Text) - 5)
            Case "w"c
                txtPosY.Text = CStr(CDbl(txtPosY.Text) - 5)
            Case "s"c
                txtPosY.Text = CStr(CDbl(txtPosY.Text) + 5)
        End Select

    End Sub

    Private Function DegToRad(ByVal Degrees As Double) As Single

        ' For example, 90 degrees gives PI / 2, about 1.5708.
        DegToRad = (Degrees / 180.0F) * PI

    End Function

    Private Function CreateDXFont() As Boolean
        Dim ex As Exception
        Try

            'create a font from standard GDI+ font

            Dim f As Drawing.Font = New Drawing.Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
            Dim f2 As Drawing.Font = New Drawing.Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
            Dim f3 As Drawing.Font = New Drawing.Font("Arial", 32, FontStyle.Bold, GraphicsUnit.Pixel)
            gD3DXFont = New Font(gD3DDevice9, f)
            gD3DXFontSpeed = New Font(gD3DDevice9, f2)
            gD3DXFontGear = New Font(gD3DDevice9, f3)

            'We won't be needing the GDI fonts anymore, so let's get rid of them
            f.Dispose()
            f2.Dispose()
            f3.Dispose()

            'Font creatd succesfully
            Return True

        Catch ex
            Return False
        End Try

    End Function

    Public Sub StreckeEinlesen()
        ' The path file is Karten\<RaceLocation>.pth under the startup folder. Before a track is
        ' known, or without its file, it reads as a header without nodes, and no track is drawn.
        path = Application.StartupPath & "\Karten\" & RaceLocation & ".pth"
        fs = If(System.IO.File.Exists(path), System.IO.File.ReadAllBytes(path), New Byte(15) {})
        ' The path file is a 16-byte header followed by 40-byte node records, so a 4016-byte file
        ' gives (4016 - 16) / 40 = 100 nodes.
        Anzahl = CInt((fs.Length - 16) / 40)
        ReDim TrackNodes(Anzahl - 1)
        ReDim myPoints(Anzahl - 1)

        Dim header(15) As Byte
        Dim i As Integer
        For i = 0 To 15
            header(i) = fs(i)
        Next i
        For i = 0 To Anzahl - 1
            Dim bSize As Integer = 40
            Dim ptr As IntPtr
            ptr = System.Runtime.InteropServices.Marshal.AllocHGlobal(bSize)
            ' Record i starts at byte 16 + i * 40, so node 2 is read from bytes 96 to 135.
            System.Runtime.InteropServices.Marshal.Copy(fs, 16 + (i * 40), ptr, bSize)
            ' The element type of TrackNodes must have a 40-byte layout that matches the record,
            ' field for field.
            TrackNodes(i) = System.Runtime.InteropServices.Marshal.PtrToStructure(ptr, TrackNodes(i).GetType())
            ' The buffer is freed on every pass, so each node allocates and releases its own 40
            ' bytes.
            System.Runtime.InteropServices.Marshal.FreeHGlobal(ptr)
        Next i

    End Sub

    ''' <summary>
    ''' The track outline with the same origin, zoom and mirroring as AutoEinzeichnen, then the cars.
    ''' </summary>
    Public Sub StreckeZeichnen()
        TrackOutline(boxTrack, myPoints, txtPosX.Text, txtPosY.Text, txtZoom.Text, -1)
        AutoEinzeichnen()
    End Sub

    Public Sub AutoEinzeichnen()
        Dim myFont As New Drawing.Font("Arial", 8)
        Dim myBrush As New SolidBrush(Color.White)
        Dim drawPoint As PointF = New PointF

        myGraphics = Graphics.FromHwnd(boxTrack.Handle)
        ' The hidden position boxes (300 at start) set the map origin inside boxTrack, and the
        ' keys move it in 5-pixel steps.
        myGraphics.TranslateTransform(CSng(txtPosX.Text), CSng(txtPosY.Text))
        myGraphics.RotateTransform(0)
        Try
            Application.DoEvents()
            Dim i As Integer

            ' Drivers run along the second dimension of DriverList. Row 0 holds the ID, and rows 7
            ' and 8 hold the raw coordinates.
            For i = 0 To UBound(DriverList, 2)

                Dim Driver As String = DriverName(DriverList(0, i))
                Dim rawX As Single = CSng(DriverList(7, i))
                Dim rawY As Single = CSng(DriverList(8, i))

                ' Map x is mirrored and both axes are divided by the zoom, so rawX = 500000 at
                ' zoom 250000 gives px = -2.
                Dim px As Single = rawX / CDbl(txtZoom.Text) * -1
                Dim py As Single = rawY / CDbl(txtZoom.Text)
                ' The current player is drawn in blue and every other driver in red.
                If DriverList(0, i) = AktPlayerID Then

                    ' A pie with a 360-degree sweep is a full 10-pixel circle whose top-left
                    ' corner is at px, py.
                    myGraphics.DrawPie(Pens.Blue, px, py, 10, 10, 0, 360)
                Else
                    myGraphics.DrawPie(Pens.Red, px, py, 10, 10, 0, 360)
                End If
                drawPoint = New PointF(px, py)
                myGraphics.DrawString(Driver, myFont, myBrush, drawPoint)
            Next i

        Catch
        End Try
        myGraphics.Dispose()
        myFont.Dispose()
        myBrush.Dispose()

    End Sub

    Private Sub frmDX_MouseWheel( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs _
    ) Handles MyBase.MouseWheel
        ' A notch with Delta 120 takes 12000 off the divisor, so turning the wheel forward enlarges
        ' the map, as long as the divisor stays above zero.
        If CDbl(txtZoom.Text) > 100 * e.Delta Then txtZoom.Text = CStr(CDbl(txtZoom.Text) - (100 * e.Delta))
    End Sub
End Class
