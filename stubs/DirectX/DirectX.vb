' Stand-in for Managed DirectX 9 (Microsoft.DirectX.Direct3D), which is Windows-only and can't be had
' here. It holds only the members that the tool calls and draws each frame with System.Drawing onto the
' device's window: a text where DrawText puts it, a texture as the outline of its rectangle, turned as
' asked. On Windows the real Managed DirectX assemblies take its place.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

Namespace Microsoft.DirectX.Direct3D

    Public Enum DeviceType
        Hardware = 1
    End Enum

    Public Enum CreateFlags
        SoftwareVertexProcessing = 32
        HardwareVertexProcessing = 64
    End Enum

    Public Enum SwapEffect
        Discard = 1
        Flip = 2
    End Enum

    Public Enum Format
        R5G6B5 = 23
        A8B8G8R8 = 32
    End Enum

    Public Enum Usage
        None = 0
    End Enum

    Public Enum Pool
        Managed = 1
    End Enum

    Public Enum Filter
        None = 1
    End Enum

    Public Enum ClearFlags
        Target = 1
    End Enum

    Public Enum SpriteFlags
        AlphaBlend = 16
    End Enum

    Public Enum DrawTextFormat
        Left = 0
        Center = 1
    End Enum

    Public Class PresentParameters
        Public Windowed As Boolean
        Public SwapEffect As SwapEffect
        Public BackBufferFormat As Format
        Public BackBufferWidth As Integer
        Public BackBufferHeight As Integer
    End Class

    ''' <summary>
    ''' Draws a frame into a bitmap of the window's size; Present copies it onto the window.
    ''' </summary>
    Public Class Device
        Implements IDisposable

        Private ReadOnly Window As Control
        Private ReadOnly Frame As Bitmap
        Friend ReadOnly Canvas As Graphics
        Friend ReadOnly Drawn As New List(Of String)
        ''' <summary>
        ''' The texts of the last frame presented.
        ''' </summary>
        Public Texts As String() = {}

        Public Sub New(ByVal adapter As Integer, ByVal deviceType As DeviceType, ByVal renderWindowHandle As IntPtr, ByVal behaviorFlags As CreateFlags, ByVal ParamArray presentationParameters As PresentParameters())
            Me.New(adapter, deviceType, Control.FromHandle(renderWindowHandle), behaviorFlags, presentationParameters)
        End Sub

        Public Sub New(ByVal adapter As Integer, ByVal deviceType As DeviceType, ByVal renderWindow As Control, ByVal behaviorFlags As CreateFlags, ByVal ParamArray presentationParameters As PresentParameters())
            Window = renderWindow
            Frame = New Bitmap(Math.Max(1, Window.ClientSize.Width), Math.Max(1, Window.ClientSize.Height))
            Canvas = Graphics.FromImage(Frame)
        End Sub

        Public Sub Clear(ByVal flags As ClearFlags, ByVal color As Color, ByVal zdepth As Single, ByVal stencil As Integer)
            Canvas.Clear(color)
        End Sub

        Public Sub BeginScene()
            Drawn.Clear()
        End Sub

        Public Sub EndScene()
        End Sub

        Public Sub Present()
            Texts = Drawn.ToArray()
            Using Target As Graphics = Graphics.FromHwnd(Window.Handle)
                Target.DrawImageUnscaled(Frame, 0, 0)
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Canvas.Dispose()
            Frame.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Holds nothing: Draw2D draws a texture as its outlined rectangle.
    ''' </summary>
    Public Class Texture
        Implements IDisposable

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class TextureLoader
        ''' <summary>
        ''' Fails, as the real loader does, when the file is missing.
        ''' </summary>
        Public Shared Function FromFile(ByVal device As Device, ByVal srcFile As String, ByVal width As Integer, ByVal height As Integer, ByVal mipLevels As Integer, ByVal usage As Usage, ByVal format As Format, ByVal pool As Pool, ByVal filter As Filter, ByVal mipFilter As Filter, ByVal colorKey As Integer) As Texture
            If Not File.Exists(srcFile) Then Throw New FileNotFoundException("Texture not found", srcFile)
            Return New Texture()
        End Function
    End Class

    Public Class Sprite
        Implements IDisposable

        Friend ReadOnly Device As Device

        Public Sub New(ByVal device As Device)
            Me.Device = device
        End Sub

        Public Sub Begin(ByVal flags As SpriteFlags)
        End Sub

        Public Sub [End]()
        End Sub

        ''' <summary>
        ''' Draws the texture's rectangle of destinationSize at position, turned by rotationAngle
        ''' (radians) around rotationCenter, which is measured from the rectangle's top-left corner.
        ''' </summary>
        Public Sub Draw2D(ByVal srcTexture As Texture, ByVal srcRectangle As Rectangle, ByVal destinationSize As SizeF, ByVal rotationCenter As PointF, ByVal rotationAngle As Single, ByVal position As PointF, ByVal color As Color)
            Dim State As Drawing2D.GraphicsState = Device.Canvas.Save()
            Device.Canvas.TranslateTransform(position.X + rotationCenter.X, position.Y + rotationCenter.Y)
            Device.Canvas.RotateTransform(CSng(rotationAngle * 180 / Math.PI))
            Using Outline As New Pen(color)
                Device.Canvas.DrawRectangle(Outline, -rotationCenter.X, -rotationCenter.Y, destinationSize.Width, destinationSize.Height)
            End Using
            Device.Canvas.Restore(State)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Font
        Implements IDisposable

        Private ReadOnly GdiFont As System.Drawing.Font

        Public Sub New(ByVal device As Device, ByVal font As System.Drawing.Font)
            GdiFont = CType(font.Clone(), System.Drawing.Font)
        End Sub

        ''' <summary>
        ''' Writes the text into rect on the sprite's device and returns the height it takes.
        ''' </summary>
        Public Function DrawText(ByVal sprite As Sprite, ByVal text As String, ByVal rect As Rectangle, ByVal format As DrawTextFormat, ByVal color As Color) As Integer
            Using Layout As New StringFormat(), Brush As New SolidBrush(color)
                If format = DrawTextFormat.Center Then Layout.Alignment = StringAlignment.Center
                sprite.Device.Canvas.DrawString(text, GdiFont, Brush, rect, Layout)
            End Using
            sprite.Device.Drawn.Add(text)
            Return CInt(GdiFont.GetHeight())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            GdiFont.Dispose()
        End Sub
    End Class

End Namespace
