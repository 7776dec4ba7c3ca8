<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoggedIn

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLoggedIn))
        Me.tmrAutoLogoff = New System.Windows.Forms.Timer(Me.components)
        Me.cmdUnreadNotes = New System.Windows.Forms.Button()
        Me.lblErrorMessage = New System.Windows.Forms.Label()
        Me.tmrErrorMessage = New System.Windows.Forms.Timer(Me.components)
        Me.lblLastUpdated = New System.Windows.Forms.Label()
        Me.lblStatusComment = New System.Windows.Forms.Label()
        Me.lblCurrentStatus = New System.Windows.Forms.Label()
        Me.lblWelcome = New System.Windows.Forms.Label()
        Me.cmdLogoff = New System.Windows.Forms.Button()
        Me.panelStatusButtons = New System.Windows.Forms.Panel()
        Me.cmdPrevious = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.lblCounter = New System.Windows.Forms.Label()
        Me.cmdTimeRecords = New System.Windows.Forms.Button()
        Me.pictureBoxContactImage = New System.Windows.Forms.PictureBox()
        Me.cmdManageFingerprint = New System.Windows.Forms.Button()
        Me.picFingerprint = New System.Windows.Forms.PictureBox()
        Me.lblQuickSignInOut = New System.Windows.Forms.Label()
        Me.tmrQuickSignInOut = New System.Windows.Forms.Timer(Me.components)
        CType(Me.pictureBoxContactImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFingerprint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmrAutoLogoff
        '
        Me.tmrAutoLogoff.Interval = 1000
        '
        'cmdUnreadNotes
        '
        Me.cmdUnreadNotes.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdUnreadNotes.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdUnreadNotes.Location = New System.Drawing.Point(3, 186)
        Me.cmdUnreadNotes.Name = "cmdUnreadNotes"
        Me.cmdUnreadNotes.Size = New System.Drawing.Size(72, 25)
        Me.cmdUnreadNotes.TabIndex = 2
        Me.cmdUnreadNotes.Text = "Notes (x) "
        '
        'lblErrorMessage
        '
        Me.lblErrorMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblErrorMessage.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblErrorMessage.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMessage.Location = New System.Drawing.Point(75, 209)
        Me.lblErrorMessage.Name = "lblErrorMessage"
        Me.lblErrorMessage.Size = New System.Drawing.Size(170, 27)
        Me.lblErrorMessage.TabIndex = 11
        Me.lblErrorMessage.Text = "Error"
        Me.lblErrorMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblErrorMessage.Visible = False
        '
        'tmrErrorMessage
        '
        Me.tmrErrorMessage.Interval = 5000
        '
        'lblLastUpdated
        '
        Me.lblLastUpdated.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblLastUpdated.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblLastUpdated.Location = New System.Drawing.Point(102, 63)
        Me.lblLastUpdated.Name = "lblLastUpdated"
        Me.lblLastUpdated.Size = New System.Drawing.Size(117, 30)
        Me.lblLastUpdated.TabIndex = 8
        Me.lblLastUpdated.Text = "Last Updated: 11/15/2006 12:27 AM"
        Me.lblLastUpdated.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblStatusComment
        '
        Me.lblStatusComment.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblStatusComment.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblStatusComment.Location = New System.Drawing.Point(3, 95)
        Me.lblStatusComment.Name = "lblStatusComment"
        Me.lblStatusComment.Size = New System.Drawing.Size(314, 15)
        Me.lblStatusComment.TabIndex = 7
        Me.lblStatusComment.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCurrentStatus
        '
        Me.lblCurrentStatus.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCurrentStatus.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCurrentStatus.Location = New System.Drawing.Point(93, 33)
        Me.lblCurrentStatus.Name = "lblCurrentStatus"
        Me.lblCurrentStatus.Size = New System.Drawing.Size(134, 30)
        Me.lblCurrentStatus.TabIndex = 9
        Me.lblCurrentStatus.Text = "Out"
        Me.lblCurrentStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblWelcome
        '
        Me.lblWelcome.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblWelcome.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblWelcome.Location = New System.Drawing.Point(93, 3)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.Size = New System.Drawing.Size(134, 30)
        Me.lblWelcome.TabIndex = 10
        Me.lblWelcome.Text = "Welcome!"
        Me.lblWelcome.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdLogoff
        '
        Me.cmdLogoff.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdLogoff.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdLogoff.Location = New System.Drawing.Point(245, 214)
        Me.cmdLogoff.Name = "cmdLogoff"
        Me.cmdLogoff.Size = New System.Drawing.Size(72, 25)
        Me.cmdLogoff.TabIndex = 5
        Me.cmdLogoff.Text = "Logoff"
        '
        'panelStatusButtons
        '
        Me.panelStatusButtons.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.panelStatusButtons.BackColor = System.Drawing.Color.Transparent
        Me.panelStatusButtons.Location = New System.Drawing.Point(0, 113)
        Me.panelStatusButtons.Name = "panelStatusButtons"
        Me.panelStatusButtons.Size = New System.Drawing.Size(320, 70)
        Me.panelStatusButtons.TabIndex = 4
        Me.panelStatusButtons.Visible = False
        '
        'cmdPrevious
        '
        Me.cmdPrevious.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdPrevious.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdPrevious.Location = New System.Drawing.Point(81, 186)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.Size = New System.Drawing.Size(75, 25)
        Me.cmdPrevious.TabIndex = 0
        Me.cmdPrevious.Text = "<<Previous"
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNext.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdNext.Location = New System.Drawing.Point(164, 186)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(75, 25)
        Me.cmdNext.TabIndex = 1
        Me.cmdNext.Text = "Next>>"
        '
        'lblCounter
        '
        Me.lblCounter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCounter.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblCounter.Location = New System.Drawing.Point(277, 3)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Size = New System.Drawing.Size(40, 20)
        Me.lblCounter.TabIndex = 6
        Me.lblCounter.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdTimeRecords
        '
        Me.cmdTimeRecords.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdTimeRecords.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdTimeRecords.Location = New System.Drawing.Point(3, 214)
        Me.cmdTimeRecords.Name = "cmdTimeRecords"
        Me.cmdTimeRecords.Size = New System.Drawing.Size(72, 25)
        Me.cmdTimeRecords.TabIndex = 4
        Me.cmdTimeRecords.Text = "Timesheet"
        '
        'pictureBoxContactImage
        '
        Me.pictureBoxContactImage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pictureBoxContactImage.BackColor = System.Drawing.Color.Transparent
        Me.pictureBoxContactImage.Location = New System.Drawing.Point(3, 3)
        Me.pictureBoxContactImage.Name = "pictureBoxContactImage"
        Me.pictureBoxContactImage.Size = New System.Drawing.Size(85, 90)
        Me.pictureBoxContactImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pictureBoxContactImage.TabIndex = 5
        Me.pictureBoxContactImage.TabStop = False
        '
        'cmdManageFingerprint
        '
        Me.cmdManageFingerprint.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdManageFingerprint.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdManageFingerprint.Location = New System.Drawing.Point(245, 186)
        Me.cmdManageFingerprint.Name = "cmdManageFingerprint"
        Me.cmdManageFingerprint.Size = New System.Drawing.Size(72, 25)
        Me.cmdManageFingerprint.TabIndex = 3
        Me.cmdManageFingerprint.Text = "Fingerprint"
        Me.cmdManageFingerprint.Visible = False
        '
        'picFingerprint
        '
        Me.picFingerprint.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picFingerprint.Image = CType(resources.GetObject("picFingerprint.Image"), System.Drawing.Image)
        Me.picFingerprint.Location = New System.Drawing.Point(300, 23)
        Me.picFingerprint.Name = "picFingerprint"
        Me.picFingerprint.Size = New System.Drawing.Size(20, 20)
        Me.picFingerprint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picFingerprint.TabIndex = 0
        Me.picFingerprint.TabStop = False
        '
        'lblQuickSignInOut
        '
        Me.lblQuickSignInOut.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblQuickSignInOut.BackColor = System.Drawing.Color.Transparent
        Me.lblQuickSignInOut.Location = New System.Drawing.Point(6, 96)
        Me.lblQuickSignInOut.Name = "lblQuickSignInOut"
        Me.lblQuickSignInOut.Size = New System.Drawing.Size(302, 17)
        Me.lblQuickSignInOut.TabIndex = 12
        Me.lblQuickSignInOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblQuickSignInOut.Visible = False
        '
        'tmrQuickSignInOut
        '
        Me.tmrQuickSignInOut.Interval = 2000
        '
        'frmLoggedIn
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = Backgrounds.StatusboardDetails
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.pictureBoxContactImage)
        Me.Controls.Add(Me.lblQuickSignInOut)
        Me.Controls.Add(Me.picFingerprint)
        Me.Controls.Add(Me.cmdManageFingerprint)
        Me.Controls.Add(Me.panelStatusButtons)
        Me.Controls.Add(Me.lblCounter)
        Me.Controls.Add(Me.lblStatusComment)
        Me.Controls.Add(Me.lblLastUpdated)
        Me.Controls.Add(Me.lblCurrentStatus)
        Me.Controls.Add(Me.lblWelcome)
        Me.Controls.Add(Me.cmdTimeRecords)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdPrevious)
        Me.Controls.Add(Me.cmdLogoff)
        Me.Controls.Add(Me.cmdUnreadNotes)
        Me.Controls.Add(Me.lblErrorMessage)
        Me.Name = "frmLoggedIn"
        Me.Text = "EIOBoard Kiosk"
        CType(Me.pictureBoxContactImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFingerprint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblWelcome As System.Windows.Forms.Label
    Friend WithEvents cmdManageFingerprint As System.Windows.Forms.Button
    Friend WithEvents picFingerprint As System.Windows.Forms.PictureBox
End Class
