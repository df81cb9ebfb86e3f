<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmdCaptureActive = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdCaptureFull = New System.Windows.Forms.Button()
        Me.cmdCaptureManual = New System.Windows.Forms.Button()
        Me.cmdCaptureAuto = New System.Windows.Forms.Button()
        Me.cmdSendFTP = New System.Windows.Forms.Button()
        Me.cmdGetArray = New System.Windows.Forms.Button()
        Me.cmdCaptureWeb = New System.Windows.Forms.Button()
        Me.chkClipboard = New System.Windows.Forms.CheckBox()
        Me.chkSave = New System.Windows.Forms.CheckBox()
        Me.cmdCaptureSpecific = New System.Windows.Forms.Button()
        Me.lblScreens = New System.Windows.Forms.LinkLabel()
        Me.MyScreenCaptureNET1 = New Namtuk.MyScreenCaptureNET(Me.components)
        Me.chkCursor = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.Location = New System.Drawing.Point(166, 116)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(423, 298)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'cmdCaptureActive
        '
        Me.cmdCaptureActive.Location = New System.Drawing.Point(12, 226)
        Me.cmdCaptureActive.Name = "cmdCaptureActive"
        Me.cmdCaptureActive.Size = New System.Drawing.Size(126, 29)
        Me.cmdCaptureActive.TabIndex = 2
        Me.cmdCaptureActive.Text = "Capture active window"
        Me.cmdCaptureActive.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'cmdCaptureFull
        '
        Me.cmdCaptureFull.Location = New System.Drawing.Point(12, 86)
        Me.cmdCaptureFull.Name = "cmdCaptureFull"
        Me.cmdCaptureFull.Size = New System.Drawing.Size(126, 29)
        Me.cmdCaptureFull.TabIndex = 3
        Me.cmdCaptureFull.Text = "Capture full screen"
        Me.cmdCaptureFull.UseVisualStyleBackColor = True
        '
        'cmdCaptureManual
        '
        Me.cmdCaptureManual.Location = New System.Drawing.Point(12, 121)
        Me.cmdCaptureManual.Name = "cmdCaptureManual"
        Me.cmdCaptureManual.Size = New System.Drawing.Size(126, 29)
        Me.cmdCaptureManual.TabIndex = 4
        Me.cmdCaptureManual.Text = "Capture manually"
        Me.cmdCaptureManual.UseVisualStyleBackColor = True
        '
        'cmdCaptureAuto
        '
        Me.cmdCaptureAuto.Location = New System.Drawing.Point(12, 156)
        Me.cmdCaptureAuto.Name = "cmdCaptureAuto"
        Me.cmdCaptureAuto.Size = New System.Drawing.Size(126, 29)
        Me.cmdCaptureAuto.TabIndex = 5
        Me.cmdCaptureAuto.Text = "Capture auto region"
        Me.cmdCaptureAuto.UseVisualStyleBackColor = True
        '
        'cmdSendFTP
        '
        Me.cmdSendFTP.Location = New System.Drawing.Point(12, 361)
        Me.cmdSendFTP.Name = "cmdSendFTP"
        Me.cmdSendFTP.Size = New System.Drawing.Size(126, 29)
        Me.cmdSendFTP.TabIndex = 7
        Me.cmdSendFTP.Text = "Send to a ftp"
        Me.cmdSendFTP.UseVisualStyleBackColor = True
        '
        'cmdGetArray
        '
        Me.cmdGetArray.Location = New System.Drawing.Point(12, 396)
        Me.cmdGetArray.Name = "cmdGetArray"
        Me.cmdGetArray.Size = New System.Drawing.Size(126, 29)
        Me.cmdGetArray.TabIndex = 8
        Me.cmdGetArray.Text = "Get capture as byte()"
        Me.cmdGetArray.UseVisualStyleBackColor = True
        '
        'cmdCaptureWeb
        '
        Me.cmdCaptureWeb.Location = New System.Drawing.Point(12, 191)
        Me.cmdCaptureWeb.Name = "cmdCaptureWeb"
        Me.cmdCaptureWeb.Size = New System.Drawing.Size(126, 29)
        Me.cmdCaptureWeb.TabIndex = 9
        Me.cmdCaptureWeb.Text = "Capture web page"
        Me.cmdCaptureWeb.UseVisualStyleBackColor = True
        '
        'chkClipboard
        '
        Me.chkClipboard.BackColor = System.Drawing.Color.Transparent
        Me.chkClipboard.ForeColor = System.Drawing.Color.White
        Me.chkClipboard.Location = New System.Drawing.Point(12, 321)
        Me.chkClipboard.Name = "chkClipboard"
        Me.chkClipboard.Size = New System.Drawing.Size(148, 20)
        Me.chkClipboard.TabIndex = 10
        Me.chkClipboard.Text = "Send capture to clipboard"
        Me.chkClipboard.UseVisualStyleBackColor = False
        '
        'chkSave
        '
        Me.chkSave.BackColor = System.Drawing.Color.Transparent
        Me.chkSave.ForeColor = System.Drawing.Color.White
        Me.chkSave.Location = New System.Drawing.Point(12, 296)
        Me.chkSave.Name = "chkSave"
        Me.chkSave.Size = New System.Drawing.Size(148, 19)
        Me.chkSave.TabIndex = 11
        Me.chkSave.Text = "Save capture to disk"
        Me.chkSave.UseVisualStyleBackColor = False
        '
        'cmdCaptureSpecific
        '
        Me.cmdCaptureSpecific.Location = New System.Drawing.Point(12, 261)
        Me.cmdCaptureSpecific.Name = "cmdCaptureSpecific"
        Me.cmdCaptureSpecific.Size = New System.Drawing.Size(126, 29)
        Me.cmdCaptureSpecific.TabIndex = 13
        Me.cmdCaptureSpecific.Text = "Capture this window"
        Me.cmdCaptureSpecific.UseVisualStyleBackColor = True
        '
        'lblScreens
        '
        Me.lblScreens.BackColor = System.Drawing.Color.Transparent
        Me.lblScreens.LinkColor = System.Drawing.Color.White
        Me.lblScreens.Location = New System.Drawing.Point(169, 90)
        Me.lblScreens.Name = "lblScreens"
        Me.lblScreens.Size = New System.Drawing.Size(420, 23)
        Me.lblScreens.TabIndex = 14
        Me.lblScreens.TabStop = True
        Me.lblScreens.Text = "x monitor(s) detected"
        Me.lblScreens.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MyScreenCaptureNET1
        '
        Me.MyScreenCaptureNET1.ManualSelectorType = Namtuk.MyScreenCaptureNET.eSelectorType.SquareSelector
        Me.MyScreenCaptureNET1.RegionToCapture = New System.Drawing.Rectangle(100, 100, 200, 200)
        Me.MyScreenCaptureNET1.ScreenId = CType(0, Short)
        '
        'chkCursor
        '
        Me.chkCursor.BackColor = System.Drawing.Color.Transparent
        Me.chkCursor.ForeColor = System.Drawing.Color.White
        Me.chkCursor.Location = New System.Drawing.Point(12, 347)
        Me.chkCursor.Name = "chkCursor"
        Me.chkCursor.Size = New System.Drawing.Size(148, 19)
        Me.chkCursor.TabIndex = 15
        Me.chkCursor.Text = "Capture cursor"
        Me.chkCursor.UseVisualStyleBackColor = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(601, 451)
        Me.Controls.Add(Me.chkCursor)
        Me.Controls.Add(Me.lblScreens)
        Me.Controls.Add(Me.cmdSendFTP)
        Me.Controls.Add(Me.cmdCaptureSpecific)
        Me.Controls.Add(Me.chkSave)
        Me.Controls.Add(Me.chkClipboard)
        Me.Controls.Add(Me.cmdCaptureWeb)
        Me.Controls.Add(Me.cmdGetArray)
        Me.Controls.Add(Me.cmdCaptureAuto)
        Me.Controls.Add(Me.cmdCaptureManual)
        Me.Controls.Add(Me.cmdCaptureFull)
        Me.Controls.Add(Me.cmdCaptureActive)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "VB Example of MyScreenCapture .NET component"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCaptureActive As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmdCaptureFull As System.Windows.Forms.Button
    Friend WithEvents cmdCaptureManual As System.Windows.Forms.Button
    Friend WithEvents cmdCaptureAuto As System.Windows.Forms.Button
    Friend WithEvents cmdSendFTP As System.Windows.Forms.Button
    Friend WithEvents cmdGetArray As System.Windows.Forms.Button
    Friend WithEvents cmdCaptureWeb As System.Windows.Forms.Button
    Friend WithEvents chkClipboard As System.Windows.Forms.CheckBox
    Friend WithEvents chkSave As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCaptureSpecific As System.Windows.Forms.Button
    Friend WithEvents lblScreens As System.Windows.Forms.LinkLabel
    Friend WithEvents MyScreenCaptureNET1 As Namtuk.MyScreenCaptureNET
    Friend WithEvents chkCursor As System.Windows.Forms.CheckBox

End Class
