' Draws a gauge in a windowed Direct3D device hosted on this form. Load creates the device and its
' two sprites, then three fonts bound to that device, and draws once. Later redraws come only from
' Paint and Resize, each handing the device, the first sprite and two of the fonts to RenderGauge.
' Closing releases everything through TerminateDX.
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Public Class frmRPM

    ' 3D Device
    Dim gD3DDevice9 As Device = Nothing

    ' Der Font zum Anzeigen der Hinweise und Statusmeldungen
    Dim gD3DXFont As Font
    Dim gD3DXFontSpeed As Font
    Dim gD3DXFontGear As Font
    ' Das Sprite Objekt zum Zeichnen von Bildern
    Dim gSprite As Sprite
    Dim gSpriteTex As Sprite


    Dim PI As Single = Math.PI
    Dim SpriteSize As SizeF
    Dim PointCenter, PointPos As PointF

    ' Grafiken
    Dim TexRPM As Texture
    Dim TexNeedle As Texture

    ' Rectange für die Darstellung von Grafiken und Text
    Dim TextRect, GrafikRect As Rectangle


    Private Function InitializationDX() As Boolean

        ' DirectX 9.0 Device initialisieren
        Dim pp As New PresentParameters
        Try
            ' Back buffer size and format keep their defaults, which in windowed mode Direct3D
            ' takes from the window and the current display mode.
            pp.Windowed = True
            pp.SwapEffect = SwapEffect.Discard
            ' If this throws, the Catch turns it into False, and neither sprite is created.
            gD3DDevice9 = New Device(0, DeviceType.Hardware, Me, CreateFlags.HardwareVertexProcessing, pp)

            ' Das Sprite Objekt zum Anzeigen von Grafiken erzeugen
            gSprite = New Sprite(gD3DDevice9)
            gSpriteTex = New Sprite(gD3DDevice9)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Must run after InitializationDX, because each Direct3D font is created on gD3DDevice9. The
    ''' sizes are in pixels: 8, 10 and 32 bold.
    ''' </summary>
    Private Function CreateDXFont() As Boolean

        Dim MyFont, MyFontSpeed, MyFontFuel As System.Drawing.Font
        Try
            ' Windows Standard Font "Arial" erzeugen
            MyFont = New System.Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Pixel)
            MyFontSpeed = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            MyFontFuel = New System.Drawing.Font("Arial", 32, FontStyle.Bold, GraphicsUnit.Pixel)
            ' DirectX Font erzeugen
            gD3DXFont = New Direct3D.Font(gD3DDevice9, MyFont)
            gD3DXFontSpeed = New Direct3D.Font(gD3DDevice9, MyFontSpeed)
            gD3DXFontGear = New Direct3D.Font(gD3DDevice9, MyFontFuel)
            ' Standard Fonts freigeben
            MyFont.Dispose()
            MyFontSpeed.Dispose()
            MyFontFuel.Dispose()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


    Private Function DegToRad(ByVal Degrees As Double) As Single

        ' For example, 90 degrees gives 90 / 180 * 3.1415927 ≈ 1.5708 radians, returned as Single.
        Return Degrees / 180 * PI

    End Function


    Private Sub Render3D()
        RenderGauge(gD3DDevice9, gSprite, gD3DXFontSpeed, gD3DXFontGear)
    End Sub

    ''' <summary>
    ''' Sprites and fonts are released before the device they were created on.
    ''' </summary>
    Private Sub TerminateDX()
        ' Systemobjekte wieder freigeben. After a failed initialization some of them were never
        ' created.
        If gSprite IsNot Nothing Then gSprite.Dispose()
        If gSpriteTex IsNot Nothing Then gSpriteTex.Dispose()
        If gD3DXFont IsNot Nothing Then gD3DXFont.Dispose()
        If gD3DXFontSpeed IsNot Nothing Then gD3DXFontSpeed.Dispose()
        If gD3DXFontGear IsNot Nothing Then gD3DXFontGear.Dispose()

        ' 3D Device freigeben
        If gD3DDevice9 IsNot Nothing Then gD3DDevice9.Dispose()

    End Sub

    ''' <summary>
    ''' Load's Me.Close after a failed setup also reaches this handler, so TerminateDX must accept
    ''' fields that are still Nothing.
    ''' </summary>
    Private Sub frmRPM_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Systemobjekte wieder freigeben
        TerminateDX()

    End Sub

    Private Sub frmRPM_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' A paint redraws the full gauge.
        Render3D()

    End Sub

    Private Sub frmRPM_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Try
            ' Keeps the form at least 50 pixels tall. For example, a height of 30 becomes 50,
            ' while 120 stays 120.
            Me.Height = IIf(Me.Height < 50, 50, Me.Height)

            Render3D()
        Catch ex As Exception
            ' The Catch repeats both steps; a second exception here leaves the handler.
            Me.Height = IIf(Me.Height < 50, 50, Me.Height)
            Render3D()
        End Try


    End Sub

    Private Sub frmRPM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Systeminitialisierung aufrufen
        If Not InitializationDX() Then
            MessageBox.Show("Der 3D Device konnte nicht initialisiert werden. Das Beispiel wird beendet.")
            Me.Close()
            Exit Sub
        End If
        ' Font erzeugen
        If Not CreateDXFont() Then
            MessageBox.Show("Das Direct3D Font Objekt konnte nicht erzeugt werden. Das Beispiel wird beendet.")
            Me.Close()
            Exit Sub
        End If
        ' Rendering starten
        Render3D()

    End Sub

End Class
