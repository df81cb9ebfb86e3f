Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The count is read once at load; clicking the link reads it again.
        lblScreens.Text = MyScreenCaptureNET1.ScreenInstalled.ToString & " monitor(s) detected"
    End Sub

    ''' <summary>
    ''' Start and stop toggle for Timer1; each tick replaces the preview with the window that has
    ''' focus.
    ''' </summary>
    Private Sub cmdCaptureActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCaptureActive.Click
        If Timer1.Enabled = False Then
            MsgBox("Capture the window which has the focus, for this sample just give focus to window to get the capture. (refresh every 2 seconds)", MsgBoxStyle.Information, "Information")
            cmdCaptureActive.Text = "Click here to stop"
        Else
            cmdCaptureActive.Text = "Capture active window"
        End If
        ' The button text above is chosen from the state before this toggle, so the text and the
        ' timer stay in step; Timer1 ticks every 2000 ms while enabled.
        Timer1.Enabled = Not Timer1.Enabled
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'Get the active window capture everytime the timer occur (every 2 seconds)
        ' The replaced capture is disposed, so captures don't pile up while the timer runs.
        Dim oldImage As Image = PictureBox1.Image
        PictureBox1.Image = MyScreenCaptureNET1.CaptureActiveWindow()
        If oldImage IsNot Nothing Then oldImage.Dispose()
    End Sub

    Private Sub cmdCaptureFull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCaptureFull.Click
        'Return the Image from capture of the full screen
        PictureBox1.Image = MyScreenCaptureNET1.CaptureFullScreen()
    End Sub

    Private Sub cmdCaptureManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCaptureManual.Click
        'Select the square selector 
        MyScreenCaptureNET1.ManualSelectorType = Namtuk.MyScreenCaptureNET.eSelectorType.SquareSelector
        'Capture the Region of the screen 
        PictureBox1.Image = MyScreenCaptureNET1.CaptureRegionManual()
    End Sub

    Private Sub cmdCaptureAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCaptureAuto.Click
        'Just for demo, we change the region to capture manually
        MsgBox("You can define a region on screen to be captured automatically.", MsgBoxStyle.Information, "Information")
        ' This replaces the designer's 200x200 region and stays set for later captures; it spans x
        ' 100 to 700 and y 100 to 550.
        MyScreenCaptureNET1.RegionToCapture = New Rectangle(100, 100, 600, 450)
        'Return the Image from capture of a specified region of the screen
        PictureBox1.Image = MyScreenCaptureNET1.CaptureRegionAuto()

    End Sub

    Private Sub cmdCaptureWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCaptureWeb.Click
        'If you want to capture a web page, you can specify a web address
        Dim sWebAddress As String
        sWebAddress = InputBox("Enter the web address you want to capture", "Capture a web page", "http://www.sample-site.example")
        ' InputBox returns an empty string on Cancel, so Cancel and blank or space-only input both
        ' skip the capture.
        If sWebAddress.Trim.Length > 0 Then
            Me.Cursor = Cursors.WaitCursor
            'Return the Image from capture of the web page
            PictureBox1.Image = MyScreenCaptureNET1.CaptureWebPage(sWebAddress)
            Me.Cursor = Cursors.Arrow
        End If
    End Sub

    Private Sub cmdSendFTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendFTP.Click
        'For the demo, nothing to do here, look at  the SendCaptureToFTP
        MsgBox("After a capture you can save the image directly to a FTP folder with the method 'SendCaptureToFTP'.", MsgBoxStyle.Information, "Information")
    End Sub

    Private Sub cmdGetArray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetArray.Click
        'For the demo, nothing to do here, look at  the GetCaptureInArrayByte
        MsgBox("After a capture you can get the image in a byte array format with the method 'GetCaptureInArrayByte', very useful to save the capture in a database.", MsgBoxStyle.Information, "Information")
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both check and uncheck, so the message shows either way.
    ''' </summary>
    Private Sub chkSave_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSave.CheckedChanged
        MsgBox("You can auto save the capture to disk in a lot of image format, for this sample it will be saved under c:\capture-test.jpg.", MsgBoxStyle.Information, "Information")
        ' Filename is set before SendToDisk so the path is already in place when saving turns on.
        MyScreenCaptureNET1.Filename = "c:\capture-test.jpg"
        MyScreenCaptureNET1.SendToDisk = chkSave.Checked
    End Sub

    ''' <summary>
    ''' Like chkSave, this message shows on both check and uncheck.
    ''' </summary>
    Private Sub chkClipboard_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkClipboard.CheckedChanged
        MsgBox("You can send automatically the capture to clipboard.", MsgBoxStyle.Information, "Information")
        MyScreenCaptureNET1.SendToClipboard = chkClipboard.Checked
    End Sub

    Private Sub MyScreenCaptureNET1_MessageError(ByVal Message As String, ByVal MessageCode As Namtuk.MyScreenCaptureNET.eErrorCode) Handles MyScreenCaptureNET1.MessageError
        'Generate from the component if a message error occur during the use
        MsgBox(Message)
    End Sub


    Private Sub cmdCaptureSpecific_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCaptureSpecific.Click
        'Capture a specific windows with HWND
        MsgBox("You can Capture a specific window by giving the window HWND, for this sample we capture this window", MsgBoxStyle.Information, "Information")
        ' Passes this form's own handle, so the preview shows the demo window itself.
        PictureBox1.Image = MyScreenCaptureNET1.CaptureSpecificWindow(Me.Handle.ToInt32)
    End Sub

    Private Sub lblScreens_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblScreens.LinkClicked
        'Select by default the primary screen
        MyScreenCaptureNET1.ScreenId = 0
        'Display info about the selected screen
        Dim str As String = MyScreenCaptureNET1.ScreenInstalled.ToString & " monitor(s) detected" & vbCrLf
        ' The Screen_ values describe the screen picked by ScreenId, which is set to 0 just above.
        str &= "Selected monitor is " & MyScreenCaptureNET1.Screen_DeviceName & vbCrLf
        str &= "Is primary monitor? " & MyScreenCaptureNET1.ScreenIsPrimary.ToString & vbCrLf
        str &= "Number of Bits per pixel is " & MyScreenCaptureNET1.Screen_BitsPerPixel.ToString & vbCrLf
        str &= "Position is x=" & MyScreenCaptureNET1.Screen_Left.ToString & ", Y=" & MyScreenCaptureNET1.Screen_Top.ToString & vbCrLf
        str &= "Width is " & MyScreenCaptureNET1.Screen_Width.ToString & ", height is " & MyScreenCaptureNET1.Screen_Height.ToString & vbCrLf
        MsgBox(str)
    End Sub

    Private Sub chkCursor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCursor.CheckedChanged
        'Capture the cursor with capture
        MyScreenCaptureNET1.CursorCapture = chkCursor.Checked
    End Sub
End Class
