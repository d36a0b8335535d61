Imports Microsoft.DirectX.Direct3D
''' <summary>
''' The RPM gauge with speed and gear, drawn by frmDX, frmMain and frmRPM, each on its own device.
''' </summary>
Module modGauge
    ''' <summary>
    ''' Draws the gauge with its top-left corner at Pos. The needle turns from -135 degrees at 0 rpm
    ''' to +135 degrees at 10000 rpm.
    ''' </summary>
    Public Sub DrawGauge(ByVal Sprite As Sprite, ByVal TexRPM As Texture, ByVal TexNeedle As Texture, ByVal FontSpeed As Font, ByVal FontGear As Font, ByVal Pos As PointF)
        Dim GaugeRect As New Rectangle(0, 0, 252, 251)
        Dim GaugeSize As New SizeF(252, 251)
        Dim GaugeCenter As New PointF(126, 126)
        Sprite.Draw2D(TexRPM, GaugeRect, GaugeSize, GaugeCenter, 0, Pos, Color.White)
        Sprite.Draw2D(TexNeedle, GaugeRect, GaugeSize, GaugeCenter, CSng((RPM / 10000 * 270 - 135) / 180 * Math.PI), Pos, Color.Red)
        FontSpeed.DrawText(Sprite, RPM & " rpm", New Rectangle(Pos.X, Pos.Y + 150, 252, 16), DrawTextFormat.Center, Color.White)
        FontSpeed.DrawText(Sprite, Speed & " km/h", New Rectangle(Pos.X, Pos.Y + 170, 252, 16), DrawTextFormat.Center, Color.White)
        FontGear.DrawText(Sprite, Gear & "", New Rectangle(Pos.X, Pos.Y + 190, 252, 40), DrawTextFormat.Center, Color.White)
    End Sub

    ''' <summary>
    ''' A whole frame that holds only the gauge. The gauge art is loaded for the frame and released after
    ''' it. Nothing is drawn before the device exists.
    ''' </summary>
    Public Sub RenderGauge(ByVal Device As Device, ByVal Sprite As Sprite, ByVal FontSpeed As Font, ByVal FontGear As Font)
        If Device Is Nothing Then Exit Sub
        Dim TexNeedle As Texture = TextureLoader.FromFile(Device, Application.StartupPath & "\Grafik\zeiger.dds", 252, 251, 0, Usage.None, Format.A8B8G8R8, Pool.Managed, Filter.None, Filter.None, &HFF000000)
        Dim TexRPM As Texture = TextureLoader.FromFile(Device, Application.StartupPath & "\Grafik\gauges_rpm.dds", 252, 251, 0, Usage.None, Format.A8B8G8R8, Pool.Managed, Filter.None, Filter.None, &HFF000000)
        Device.Clear(ClearFlags.Target, Color.Black, 0.0F, 0)
        Device.BeginScene()
        Sprite.Begin(SpriteFlags.AlphaBlend)
        DrawGauge(Sprite, TexRPM, TexNeedle, FontSpeed, FontGear, New PointF(10, 10))
        Sprite.End()
        Device.EndScene()
        Device.Present()
        TexNeedle.Dispose()
        TexRPM.Dispose()
    End Sub
End Module
