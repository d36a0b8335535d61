Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Public Class frmMain

    ' 3D Device
    Dim gD3DDevice9 As Device = Nothing
    Dim bolRunning As Boolean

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

    ' Aktueller Winkel der Nadel
    Dim sngRotation As Double

    ' Main - Form

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Formularfenster anzeigen
        Me.Show()
        ' Lets the shown window finish appearing before the full-screen device takes it over.
        System.Windows.Forms.Application.DoEvents()
        ' Systeminitialisierung aufrufen
        If Not InitializationDX() Then
            MessageBox.Show("Device konnte nicht erstellt werden. Das Beispiel wird beendet.")
            Me.Close()
            Exit Sub
        End If
        ' Font erzeugen
        If Not CreateDXFont() Then
            MessageBox.Show("Das Direct3D Font Objekt konnte nicht erzeugt werden. Das Beispiel wird beendet.")
            Me.Close()
            Exit Sub
        End If
        ' Render Schleife aktivieren
        bolRunning = True
        ' The loop runs on the UI thread. DoEvents between frames is what lets KeyPress clear
        ' bolRunning and end the loop.
        Do
            Render()
            System.Windows.Forms.Application.DoEvents()
        Loop While bolRunning
        ' The device is released once the loop ends, before the form closes and the application
        ' exits.
        TerminateDX()
        Me.Close()
        System.Windows.Forms.Application.Exit()
    End Sub

    Private Function InitializationDX() As Boolean

        ' DirectX 9.0 Device initialisieren
        Dim pp As New PresentParameters
        Try
            ' Full screen at 1024x768 with a 16-bit back buffer. If the adapter lacks this mode,
            ' device creation throws and False is returned.
            pp.Windowed = False
            pp.SwapEffect = SwapEffect.Flip
            pp.BackBufferFormat = Format.R5G6B5
            pp.BackBufferWidth = 1024
            pp.BackBufferHeight = 768
            gD3DDevice9 = New Device(0, DeviceType.Hardware, Me.Handle, CreateFlags.SoftwareVertexProcessing, pp)

            ' Das Sprite Objekt zum Anzeigen von Grafiken erzeugen
            gSprite = New Sprite(gD3DDevice9)
            gSpriteTex = New Sprite(gD3DDevice9)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub Render()
        RenderGauge(gD3DDevice9, gSprite, gD3DXFontSpeed, gD3DXFontGear)
    End Sub

    Private Sub TerminateDX()
        ' Sprites und Fonts freigeben
        gSprite.Dispose()
        gSpriteTex.Dispose()
        gD3DXFont.Dispose()
        gD3DXFontSpeed.Dispose()
        gD3DXFontGear.Dispose()
        ' 3D Device freigeben
        gD3DDevice9.Dispose()
    End Sub

    Private Sub frmMain_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Mit Escape wird die Render Schleife beendet
        If Asc(e.KeyChar) = 27 Then
            bolRunning = False
        End If
    End Sub

    Private Function DegToRad(ByVal Degrees As Double) As Single

        ' For example, 90 degrees gives 90 / 180 * pi, about 1.5708 radians.
        Return Degrees / 180 * PI

    End Function


    ''' <summary>
    ''' Needs the device from InitializationDX. The 8, 10 and 32 pixel Arial fonts back the three
    ''' Direct3D fonts.
    ''' </summary>
    Private Function CreateDXFont() As Boolean

        Dim MyFont, MyFontSpeed, MyFontFuel As System.Drawing.Font
        Try


            'Windows Standard Font "Arial" erzeugen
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

End Class
