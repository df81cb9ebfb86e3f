' Stand-in for the outside screen-capture component that frmMain's designer creates: that component
' is not in the repository and no registry serves it. This replacement holds only the members the
' form calls and does their work with Windows Forms, System.Drawing and, for the active window, Xlib.
Public Class MyScreenCaptureNET
    Inherits Component

    Public Enum eSelectorType
        SquareSelector
    End Enum

    Public Enum eErrorCode
        CaptureFailed
        DownloadFailed
    End Enum

    ''' <summary>A capture or download that fails raises this and returns Nothing.</summary>
    Public Event MessageError(ByVal Message As String, ByVal MessageCode As eErrorCode)

    Public Property ManualSelectorType As eSelectorType
    Public Property RegionToCapture As Rectangle
    Public Property ScreenId As Short
    Public Property CursorCapture As Boolean
    Public Property SendToDisk As Boolean
    Public Property SendToClipboard As Boolean
    Public Property Filename As String

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal display As IntPtr) As Integer
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (ByVal display As IntPtr) As IntPtr
    Private Declare Function XGetInputFocus Lib "libX11.so.6" (ByVal display As IntPtr, ByRef focus As IntPtr, ByRef revertTo As Integer) As Integer
    Private Declare Function XQueryPointer Lib "libX11.so.6" (ByVal display As IntPtr, ByVal window As IntPtr, ByRef root As IntPtr, ByRef child As IntPtr, ByRef rootX As Integer, ByRef rootY As Integer, ByRef windowX As Integer, ByRef windowY As Integer, ByRef mask As Integer) As Boolean
    Private Declare Function XQueryTree Lib "libX11.so.6" (ByVal display As IntPtr, ByVal window As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef count As Integer) As Integer
    Private Declare Function XFree Lib "libX11.so.6" (ByVal data As IntPtr) As Integer
    Private Declare Function XGetGeometry Lib "libX11.so.6" (ByVal display As IntPtr, ByVal window As IntPtr, ByRef root As IntPtr, ByRef x As Integer, ByRef y As Integer, ByRef width As Integer, ByRef height As Integer, ByRef border As Integer, ByRef depth As Integer) As Integer
    Private Declare Function XTranslateCoordinates Lib "libX11.so.6" (ByVal display As IntPtr, ByVal source As IntPtr, ByVal target As IntPtr, ByVal x As Integer, ByVal y As Integer, ByRef targetX As Integer, ByRef targetY As Integer, ByRef child As IntPtr) As Boolean

    Public Sub New(ByVal container As IContainer)
        container.Add(Me)
    End Sub

    Public ReadOnly Property ScreenInstalled As Integer
        Get
            Return Screen.AllScreens.Length
        End Get
    End Property

    Private ReadOnly Property SelectedScreen As Screen
        Get
            Return Screen.AllScreens(ScreenId)
        End Get
    End Property

    Public ReadOnly Property Screen_DeviceName As String
        Get
            Return SelectedScreen.DeviceName
        End Get
    End Property

    Public ReadOnly Property ScreenIsPrimary As Boolean
        Get
            Return SelectedScreen.Primary
        End Get
    End Property

    Public ReadOnly Property Screen_BitsPerPixel As Integer
        Get
            Return SelectedScreen.BitsPerPixel
        End Get
    End Property

    Public ReadOnly Property Screen_Left As Integer
        Get
            Return SelectedScreen.Bounds.Left
        End Get
    End Property

    Public ReadOnly Property Screen_Top As Integer
        Get
            Return SelectedScreen.Bounds.Top
        End Get
    End Property

    Public ReadOnly Property Screen_Width As Integer
        Get
            Return SelectedScreen.Bounds.Width
        End Get
    End Property

    Public ReadOnly Property Screen_Height As Integer
        Get
            Return SelectedScreen.Bounds.Height
        End Get
    End Property

    Public Function CaptureFullScreen() As Image
        Return Safely(eErrorCode.CaptureFailed, Function() Capture(SelectedScreen.Bounds))
    End Function

    Public Function CaptureRegionAuto() As Image
        Return Safely(eErrorCode.CaptureFailed, Function() Capture(RegionToCapture))
    End Function

    Public Function CaptureRegionManual() As Image
        Return Safely(eErrorCode.CaptureFailed, Function() Capture(SelectedScreen.Bounds, True))
    End Function

    Public Function CaptureSpecificWindow(ByVal hwnd As Integer) As Image
        Return Safely(eErrorCode.CaptureFailed, Function() Capture(WindowBounds(New IntPtr(hwnd), False)))
    End Function

    Public Function CaptureActiveWindow() As Image
        Return Safely(eErrorCode.CaptureFailed, Function() Capture(WindowBounds(IntPtr.Zero, True)))
    End Function

    ''' <summary>
    ''' Downloads the page for real; the image drawn from it stands in for a browser's rendering,
    ''' since Mono's WebBrowser renders nothing: the page's text, with tags, scripts and styles
    ''' dropped and entities decoded, in black on white, wrapped to the image's width.
    ''' </summary>
    Public Function CaptureWebPage(ByVal address As String) As Image
        Return Safely(eErrorCode.DownloadFailed,
            Function()
                Dim words As String = Regex.Replace(New WebClient().DownloadString(address), "<(script|style)\b.*?</\1\s*>|<[^>]*>", " ", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
                Dim page As New Bitmap(1024, 768)
                Using g As Graphics = Graphics.FromImage(page)
                    g.Clear(Color.White)
                    g.DrawString(Regex.Replace(WebUtility.HtmlDecode(words), "\s+", " ").Trim, SystemFonts.DefaultFont, Brushes.Black, New RectangleF(8, 8, page.Width - 16, page.Height - 16))
                End Using
                Return Finish(page, Nothing)
            End Function)
    End Function

    Private Function Safely(ByVal code As eErrorCode, ByVal take As Func(Of Image)) As Image
        Try
            Return take()
        Catch ex As Exception
            RaiseEvent MessageError(ex.Message, code)
            Return Nothing
        End Try
    End Function

    ''' <summary>Copies the area from the screen; manual lets the user pick a part of it first.</summary>
    Private Function Capture(ByVal area As Rectangle, Optional ByVal manual As Boolean = False) As Image
        Dim shot As New Bitmap(area.Width, area.Height)
        Using g As Graphics = Graphics.FromImage(shot)
            g.CopyFromScreen(area.Location, Point.Empty, area.Size)
        End Using
        If manual Then
            Dim part As Rectangle = SelectSquare(shot, area)
            If part.Width = 0 OrElse part.Height = 0 Then Return Nothing
            shot = shot.Clone(part, shot.PixelFormat)
            area.Offset(part.Location)
        End If
        Return Finish(shot, area.Location)
    End Function

    ''' <summary>The steps after every capture: cursor, disk and clipboard, as the properties say.</summary>
    Private Function Finish(ByVal shot As Bitmap, ByVal origin As Point?) As Image
        If CursorCapture AndAlso origin.HasValue Then
            ' Mono's Cursor.Draw draws nothing for a system cursor, so a plain arrow stands in for it.
            Dim tip As Point = Point.Subtract(Cursor.Position, New Size(origin.Value))
            Dim arrow() As Point = {New Point(0, 0), New Point(0, 16), New Point(4, 12), New Point(7, 18), New Point(9, 17), New Point(6, 11), New Point(11, 11)}
            For i As Integer = 0 To arrow.Length - 1
                arrow(i).Offset(tip.X, tip.Y)
            Next
            Using g As Graphics = Graphics.FromImage(shot)
                g.FillPolygon(Brushes.Black, arrow)
                g.DrawPolygon(Pens.White, arrow)
            End Using
        End If
        If SendToDisk Then
            Dim format As ImageFormat = ImageFormat.Png
            Select Case IO.Path.GetExtension(Filename).ToLowerInvariant
                Case ".jpg", ".jpeg" : format = ImageFormat.Jpeg
                Case ".bmp" : format = ImageFormat.Bmp
                Case ".gif" : format = ImageFormat.Gif
                Case ".tif", ".tiff" : format = ImageFormat.Tiff
            End Select
            shot.Save(Filename, format)
        End If
        If SendToClipboard Then Clipboard.SetImage(shot)
        Return shot
    End Function

    ''' <summary>
    ''' The square selector: the frozen screen in a borderless top-most window over it, where a
    ''' left-button drag draws the outline of the part to keep. Escape gives an empty rectangle.
    ''' </summary>
    Private Shared Function SelectSquare(ByVal frozen As Bitmap, ByVal area As Rectangle) As Rectangle
        Dim start As Point? = Nothing, part As Rectangle
        Using selector As New Form With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.Manual, .Bounds = area,
                                         .TopMost = True, .ShowInTaskbar = False, .KeyPreview = True, .BackgroundImage = frozen, .Cursor = Cursors.Cross}
            AddHandler selector.MouseDown, Sub(s, e)
                                               If e.Button = MouseButtons.Left Then start = e.Location
                                           End Sub
            Dim follow As MouseEventHandler = Sub(s, e)
                                                  If Not start.HasValue Then Return
                                                  part = Rectangle.FromLTRB(Math.Min(start.Value.X, e.X), Math.Min(start.Value.Y, e.Y), Math.Max(start.Value.X, e.X), Math.Max(start.Value.Y, e.Y))
                                                  selector.Invalidate()
                                              End Sub
            AddHandler selector.MouseMove, follow
            AddHandler selector.MouseUp, Sub(s, e)
                                             If Not start.HasValue Then Return
                                             follow(s, e)
                                             selector.Close()
                                         End Sub
            AddHandler selector.KeyDown, Sub(s, e)
                                             If e.KeyCode <> Keys.Escape Then Return
                                             part = Rectangle.Empty
                                             selector.Close()
                                         End Sub
            AddHandler selector.Paint, Sub(s, e) e.Graphics.DrawRectangle(Pens.Red, part)
            selector.ShowDialog()
        End Using
        Return part
    End Function

    ''' <summary>
    ''' The window's rectangle on screen, asked of Xlib. For the active window: the top-level window
    ''' that has the focus or, where the focus follows the pointer (no window manager), the one under it.
    ''' </summary>
    Private Shared Function WindowBounds(ByVal window As IntPtr, ByVal active As Boolean) As Rectangle
        Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
        Try
            Dim root As IntPtr = XDefaultRootWindow(display), parent, children As IntPtr
            Dim x, y, width, height, other As Integer
            If active Then
                XGetInputFocus(display, window, other)
                If window.ToInt64 <= 1 OrElse window = root Then XQueryPointer(display, root, root, window, x, y, x, y, other)
                Do While window <> IntPtr.Zero AndAlso XQueryTree(display, window, root, parent, children, other) <> 0
                    If children <> IntPtr.Zero Then XFree(children)
                    If parent = root Then Exit Do
                    window = parent
                Loop
            End If
            If window = IntPtr.Zero OrElse XGetGeometry(display, window, root, x, y, width, height, other, other) = 0 Then
                Throw New InvalidOperationException("There is no window to capture.")
            End If
            XTranslateCoordinates(display, window, root, 0, 0, x, y, parent)
            Return New Rectangle(x, y, width, height)
        Finally
            XCloseDisplay(display)
        End Try
    End Function
End Class
