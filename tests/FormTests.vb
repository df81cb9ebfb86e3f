' The form's jobs, run through its own handlers on an X display (see README).
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets a fresh form,
    ''' and Dispose closes it afterwards.
    ''' </summary>
    Private ReadOnly form As New frmMain
    ''' <summary>
    ''' Counts MessageError events that the component raises during one test. The handler is added
    ''' after Show, so errors raised while the form loads are not counted.
    ''' </summary>
    Private errors As Integer

    Public Sub New()
        form.Show()
        AddHandler form.MyScreenCaptureNET1.MessageError, Sub(message, code) errors += 1
        ' Pumps pending messages so the form's startup work and layout are finished before a test
        ' reads its controls.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    ' Runs the handler while a timer closes each box it opens, answering an input box with reply;
    ' gives how many boxes it met.
    Private Function Answered(ByVal act As Action, Optional ByVal reply As String = Nothing) As Integer
        Dim closed As Integer
        ' A Windows Forms timer ticks on this thread. It still ticks while act is blocked in a
        ' modal box, because that box runs its own message loop.
        Using closer As New Timer With {.Interval = 300}
            AddHandler closer.Tick, Sub()
                                        ' The forms are copied to an array first, because closing
                                        ' a box changes OpenForms during the loop.
                                        For Each box As Form In Application.OpenForms.OfType(Of Form).Where(Function(f) f IsNot form).ToArray
                                            closed += 1
                                            ' A box with a TextBox directly on it counts as an
                                            ' input box; any other box is just closed.
                                            Dim field As TextBox = box.Controls.OfType(Of TextBox).FirstOrDefault
                                            If field Is Nothing Then
                                                box.Close()
                                            Else
                                                field.Text = reply
                                                ' Clicking the accept button submits reply as if OK
                                                ' were pressed, so an input box must have an
                                                ' AcceptButton.
                                                box.AcceptButton.PerformClick()
                                            End If
                                        Next
                                    End Sub
            closer.Start()
            act()
        End Using
        ' The timer has already been disposed here, so no box opened later is counted.
        Return closed
    End Function

    <Fact>
    Public Sub StartShowsTheNumberOfScreens()
        Assert.True(form.Visible)
        Assert.Equal(Screen.AllScreens.Length & " monitor(s) detected", form.lblScreens.Text)
    End Sub

    <Fact>
    Public Sub FullScreenFillsThePreview()
        form.cmdCaptureFull.PerformClick()
        ' Full-screen capture copies the whole selected screen, so its image size equals that
        ' screen's bounds.
        Assert.Equal(Screen.PrimaryScreen.Bounds.Size, form.PictureBox1.Image.Size)
    End Sub

    <Fact>
    Public Sub AutoRegionCapturesTheButtonsRegion()
        ' Any box the button opens is closed or answered with Nothing. The expected size comes
        ' from the region the form sets.
        Answered(AddressOf form.cmdCaptureAuto.PerformClick)
        Assert.Equal(New Size(600, 450), form.PictureBox1.Image.Size)
    End Sub

    <Fact>
    Public Sub ThisWindowCapturesTheForm()
        Answered(AddressOf form.cmdCaptureSpecific.PerformClick)
        ' The specific-window capture uses the window's outer geometry, so it matches the form's
        ' Size and not its ClientSize.
        Assert.Equal(form.Size, form.PictureBox1.Image.Size)
    End Sub

    <Fact>
    Public Sub ActiveWindowTogglesTheTimerThatFillsThePreview()
        ' The pointer is placed over the form. With no focused window, WindowBounds falls back to
        ' the window under the pointer, which is then the form.
        Cursor.Position = form.PointToScreen(New Point(300, 40))
        Answered(AddressOf form.cmdCaptureActive.PerformClick)
        Assert.Equal("Click here to stop", form.cmdCaptureActive.Text)
        ' Waits up to five seconds, pumping messages so Timer1 can tick and fill the preview.
        Dim until As Date = Now.AddSeconds(5)
        Do While form.PictureBox1.Image Is Nothing AndAlso Now < until
            Application.DoEvents()
        Loop
        form.cmdCaptureActive.PerformClick()
        Assert.Equal("Capture active window", form.cmdCaptureActive.Text)
        Assert.False(form.Timer1.Enabled)
        ' With no window manager (Xvfb), the form's top-level X window is its client area.
        Assert.Equal(form.ClientSize, form.PictureBox1.Image.Size)
    End Sub

    <Fact>
    Public Sub CheckBoxesSaveCopyAndDrawTheCursor()
        ' Image pixels match screen coordinates only while the primary screen starts at (0,0).
        Dim pointer As Point = form.PointToScreen(New Point(300, 40))
        Cursor.Position = pointer
        ' Checking these boxes may open boxes, which Answered closes. The JPEG check below needs
        ' the form's Filename to end in .jpg or .jpeg.
        Answered(Sub()
                     form.chkSave.Checked = True
                     form.chkClipboard.Checked = True
                 End Sub)
        form.chkCursor.Checked = True
        ' The file is deleted first, so the file read afterwards proves this capture wrote it.
        IO.File.Delete(form.MyScreenCaptureNET1.Filename)
        form.cmdCaptureFull.PerformClick()
        ' The Using releases the file that Image.FromFile holds open, so the next Delete can
        ' remove it.
        Using saved As Image = Image.FromFile(form.MyScreenCaptureNET1.Filename)
            Assert.Equal(Imaging.ImageFormat.Jpeg, saved.RawFormat)
        End Using
        IO.File.Delete(form.MyScreenCaptureNET1.Filename)
        Assert.True(Clipboard.ContainsImage)
        ' The arrow's tip at offset (0,0) lies on the white outline. Offset (2,8) is inside the
        ' polygon: at y=8 the fill spans from x=0 to x=8 along the edge from (11,11) to (0,0), so
        ' it is black.
        Assert.Equal(Color.White.ToArgb, CType(form.PictureBox1.Image, Bitmap).GetPixel(pointer.X, pointer.Y).ToArgb)
        Assert.Equal(Color.Black.ToArgb, CType(form.PictureBox1.Image, Bitmap).GetPixel(pointer.X + 2, pointer.Y + 8).ToArgb)
    End Sub

    <Fact>
    Public Sub FailedCaptureIsShownAndLeavesThePreviewEmpty()
        ' Index 9 is past AllScreens, so SelectedScreen throws inside Safely. That raises one
        ' MessageError, returns Nothing, and the form shows one box.
        form.MyScreenCaptureNET1.ScreenId = 9
        Assert.Equal(1, Answered(AddressOf form.cmdCaptureFull.PerformClick))
        Assert.Equal(1, errors)
        Assert.Null(form.PictureBox1.Image)
    End Sub

    <Fact>
    Public Sub ManualSelectorKeepsTheDraggedRectangle()
        ' Dragging from (100,100) to (300,250) gives 200 by 150 in selector coordinates. Ending on
        ' the start point gives zero width, so Capture returns Nothing.
        Assert.Equal(New Size(200, 150), Dragged(300, 250).Size)
        Assert.Null(Dragged(100, 100))
    End Sub

    ' Clicks "Capture manually"; once the selector is up, drags from (100,100) with real X input.
    Private Function Dragged(ByVal toX As Integer, ByVal toY As Integer) As Image
        Using driver As New Timer With {.Interval = 300}
            AddHandler driver.Tick, Sub()
                                        ' The selector has opened once a second form is listed.
                                        If Application.OpenForms.Count < 2 Then Return
                                        driver.Stop()
                                        ' The timer is stopped so that xdotool runs only once. The
                                        ' 0.5 second sleep gives the selector time to appear
                                        ' before real X pointer events are sent.
                                        Diagnostics.Process.Start("xdotool", $"sleep 0.5 mousemove 100 100 mousedown 1 mousemove {toX} {toY} mouseup 1")
                                    End Sub
            driver.Start()
            ' This call blocks in the selector's ShowDialog until the mouse-up closes it.
            form.cmdCaptureManual.PerformClick()
        End Using
        Return form.PictureBox1.Image
    End Function

    <Fact>
    Public Sub WebPageIsDownloadedAndDrawn()
        Dim port As Integer = FreePort()
        Using server As New Net.HttpListener
            server.Prefixes.Add($"http://localhost:{port}/")
            server.Start()
            ' Only one BeginGetContext is issued, so exactly one request is served. After the
            ' Using, nothing listens on the port.
            server.BeginGetContext(Sub(result)
                                       Dim page As Byte() = Text.Encoding.UTF8.GetBytes("<html><body><h1>Screen &amp; capture</h1></body></html>")
                                       With server.EndGetContext(result).Response
                                           .OutputStream.Write(page, 0, page.Length)
                                           .Close()
                                       End With
                                   End Sub, Nothing)
            ' One box appears, the address input.
            Assert.Equal(1, Answered(AddressOf form.cmdCaptureWeb.PerformClick, $"http://localhost:{port}/"))
        End Using
        Dim shot As Bitmap = form.PictureBox1.Image
        ' Scans the top-left 100 by 40 pixels (column i Mod 100, row i \ 100) for a dark pixel
        ' left by the text drawn from (8,8).
        Assert.Contains(Enumerable.Range(0, 100 * 40).Select(Function(i) shot.GetPixel(i Mod 100, i \ 100)), Function(p) p.GetBrightness < 0.3)
        ' Nothing listens on the port now: the refusal is shown and the preview left empty.
        Assert.Equal(2, Answered(AddressOf form.cmdCaptureWeb.PerformClick, $"http://localhost:{port}/"))
        Assert.Equal(1, errors)
        Assert.Null(form.PictureBox1.Image)
    End Sub

    Private Shared Function FreePort() As Integer
        ' Port 0 makes the system pick a free port. The probe is stopped so HttpListener can bind
        ' that port.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
    End Function
End Class
