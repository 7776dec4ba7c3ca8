<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoggedIn
    Inherits ElreVex.frmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tmrAutoLogoff = New System.Windows.Forms.Timer(Me.components)
        Me.cmdUnreadNotes = New System.Windows.Forms.Button()
        Me.lblErrorMessage = New System.Windows.Forms.Label()
        Me.tmrErrorMessage = New System.Windows.Forms.Timer(Me.components)
        Me.lblLastUpdated = New System.Windows.Forms.Label()
        Me.lblStatusComment = New System.Windows.Forms.Label()
        Me.lblCurrentStatus = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.cmdLogoff = New System.Windows.Forms.Button()
        Me.panelStatusButtons = New System.Windows.Forms.Panel()
        Me.cmdPrevious = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.lblCounter = New System.Windows.Forms.Label()
        Me.cmdTimeRecords = New System.Windows.Forms.Button()
        Me.pictureBoxContactImage = New System.Windows.Forms.PictureBox()
        Me.lblQuickSignInOut = New System.Windows.Forms.Label()
        Me.tmrQuickSignInOut = New System.Windows.Forms.Timer(Me.components)
        Me.bwLoadStaffQuestions = New System.ComponentModel.BackgroundWorker()
        Me.lblStatusTitle = New System.Windows.Forms.Label()
        Me.lblCommentTitle = New System.Windows.Forms.Label()
        CType(Me.pictureBoxContactImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmrAutoLogoff
        '
        Me.tmrAutoLogoff.Interval = 1000
        '
        'cmdUnreadNotes
        '
        Me.cmdUnreadNotes.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUnreadNotes.Location = New System.Drawing.Point(148, 203)
        Me.cmdUnreadNotes.MinimumSize = New System.Drawing.Size(72, 25)
        Me.cmdUnreadNotes.Name = "cmdUnreadNotes"
        Me.cmdUnreadNotes.Size = New System.Drawing.Size(80, 37)
        Me.cmdUnreadNotes.TabIndex = 2
        Me.cmdUnreadNotes.Text = "Notes (x) "
        '
        'lblErrorMessage
        '
        Me.lblErrorMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblErrorMessage.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblErrorMessage.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMessage.Location = New System.Drawing.Point(58, 248)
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
        Me.lblLastUpdated.AutoSize = True
        Me.lblLastUpdated.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastUpdated.Location = New System.Drawing.Point(86, 60)
        Me.lblLastUpdated.Name = "lblLastUpdated"
        Me.lblLastUpdated.Size = New System.Drawing.Size(195, 20)
        Me.lblLastUpdated.TabIndex = 8
        Me.lblLastUpdated.Text = "Last Updated: 11/15/2006 "
        Me.lblLastUpdated.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblStatusComment
        '
        Me.lblStatusComment.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblStatusComment.AutoSize = True
        Me.lblStatusComment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblStatusComment.Location = New System.Drawing.Point(-34, 63)
        Me.lblStatusComment.Name = "lblStatusComment"
        Me.lblStatusComment.Size = New System.Drawing.Size(0, 17)
        Me.lblStatusComment.TabIndex = 7
        Me.lblStatusComment.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCurrentStatus
        '
        Me.lblCurrentStatus.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCurrentStatus.AutoSize = True
        Me.lblCurrentStatus.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentStatus.Location = New System.Drawing.Point(198, 40)
        Me.lblCurrentStatus.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCurrentStatus.Name = "lblCurrentStatus"
        Me.lblCurrentStatus.Size = New System.Drawing.Size(33, 20)
        Me.lblCurrentStatus.TabIndex = 9
        Me.lblCurrentStatus.Text = "Out"
        Me.lblCurrentStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblName
        '
        Me.lblName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(86, 20)
        Me.lblName.Margin = New System.Windows.Forms.Padding(0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(50, 20)
        Me.lblName.TabIndex = 10
        Me.lblName.Text = "Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'cmdLogoff
        '
        Me.cmdLogoff.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLogoff.Location = New System.Drawing.Point(8, 203)
        Me.cmdLogoff.MinimumSize = New System.Drawing.Size(72, 25)
        Me.cmdLogoff.Name = "cmdLogoff"
        Me.cmdLogoff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLogoff.Size = New System.Drawing.Size(80, 37)
        Me.cmdLogoff.TabIndex = 5
        Me.cmdLogoff.Text = "Logoff"
        '
        'panelStatusButtons
        '
        Me.panelStatusButtons.BackColor = System.Drawing.Color.Transparent
        Me.panelStatusButtons.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panelStatusButtons.Location = New System.Drawing.Point(8, 122)
        Me.panelStatusButtons.Name = "panelStatusButtons"
        Me.panelStatusButtons.Size = New System.Drawing.Size(300, 47)
        Me.panelStatusButtons.TabIndex = 4
        Me.panelStatusButtons.Visible = False
        '
        'cmdPrevious
        '
        Me.cmdPrevious.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrevious.Location = New System.Drawing.Point(239, 172)
        Me.cmdPrevious.MinimumSize = New System.Drawing.Size(20, 20)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.Size = New System.Drawing.Size(26, 37)
        Me.cmdPrevious.TabIndex = 0
        Me.cmdPrevious.Text = "<<"
        Me.cmdPrevious.Visible = False
        '
        'cmdNext
        '
        Me.cmdNext.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNext.Location = New System.Drawing.Point(271, 172)
        Me.cmdNext.MinimumSize = New System.Drawing.Size(20, 20)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(26, 37)
        Me.cmdNext.TabIndex = 1
        Me.cmdNext.Text = ">>"
        Me.cmdNext.Visible = False
        '
        'lblCounter
        '
        Me.lblCounter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblCounter.Location = New System.Drawing.Point(298, -23)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Size = New System.Drawing.Size(40, 20)
        Me.lblCounter.TabIndex = 6
        Me.lblCounter.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdTimeRecords
        '
        Me.cmdTimeRecords.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTimeRecords.Location = New System.Drawing.Point(227, 203)
        Me.cmdTimeRecords.MinimumSize = New System.Drawing.Size(72, 25)
        Me.cmdTimeRecords.Name = "cmdTimeRecords"
        Me.cmdTimeRecords.Size = New System.Drawing.Size(80, 37)
        Me.cmdTimeRecords.TabIndex = 4
        Me.cmdTimeRecords.Text = "Timesheet"
        '
        'pictureBoxContactImage
        '
        Me.pictureBoxContactImage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pictureBoxContactImage.BackColor = System.Drawing.Color.Transparent
        Me.pictureBoxContactImage.Location = New System.Drawing.Point(8, 12)
        Me.pictureBoxContactImage.Name = "pictureBoxContactImage"
        Me.pictureBoxContactImage.Size = New System.Drawing.Size(71, 55)
        Me.pictureBoxContactImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pictureBoxContactImage.TabIndex = 5
        Me.pictureBoxContactImage.TabStop = False
        '
        'lblQuickSignInOut
        '
        Me.lblQuickSignInOut.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblQuickSignInOut.AutoSize = True
        Me.lblQuickSignInOut.BackColor = System.Drawing.Color.Transparent
        Me.lblQuickSignInOut.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuickSignInOut.Location = New System.Drawing.Point(4, 70)
        Me.lblQuickSignInOut.Name = "lblQuickSignInOut"
        Me.lblQuickSignInOut.Size = New System.Drawing.Size(84, 22)
        Me.lblQuickSignInOut.TabIndex = 12
        Me.lblQuickSignInOut.Text = "Loading ..."
        Me.lblQuickSignInOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblQuickSignInOut.Visible = False
        '
        'tmrQuickSignInOut
        '
        Me.tmrQuickSignInOut.Interval = 2000
        '
        'bwLoadStaffQuestions
        '
        '
        'lblStatusTitle
        '
        Me.lblStatusTitle.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblStatusTitle.AutoSize = True
        Me.lblStatusTitle.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusTitle.Location = New System.Drawing.Point(86, 40)
        Me.lblStatusTitle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblStatusTitle.Name = "lblStatusTitle"
        Me.lblStatusTitle.Size = New System.Drawing.Size(109, 20)
        Me.lblStatusTitle.TabIndex = 13
        Me.lblStatusTitle.Text = "Current Status:"
        Me.lblStatusTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCommentTitle
        '
        Me.lblCommentTitle.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCommentTitle.AutoSize = True
        Me.lblCommentTitle.Font = New System.Drawing.Font("Muli", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCommentTitle.Location = New System.Drawing.Point(4, 92)
        Me.lblCommentTitle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCommentTitle.Name = "lblCommentTitle"
        Me.lblCommentTitle.Size = New System.Drawing.Size(75, 19)
        Me.lblCommentTitle.TabIndex = 14
        Me.lblCommentTitle.Text = "Comment:"
        Me.lblCommentTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmLoggedIn
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = GlobalMessages.Backgrounds.StatusboardDetails
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.lblCommentTitle)
        Me.Controls.Add(Me.lblStatusTitle)
        Me.Controls.Add(Me.lblQuickSignInOut)
        Me.Controls.Add(Me.lblStatusComment)
        Me.Controls.Add(Me.pictureBoxContactImage)
        Me.Controls.Add(Me.panelStatusButtons)
        Me.Controls.Add(Me.lblCounter)
        Me.Controls.Add(Me.lblLastUpdated)
        Me.Controls.Add(Me.lblCurrentStatus)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.cmdTimeRecords)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdPrevious)
        Me.Controls.Add(Me.cmdLogoff)
        Me.Controls.Add(Me.cmdUnreadNotes)
        Me.Controls.Add(Me.lblErrorMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmLoggedIn"
        Me.Text = "Sytaria Kiosk"
        CType(Me.pictureBoxContactImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tmrAutoLogoff As System.Windows.Forms.Timer
    Friend WithEvents cmdUnreadNotes As System.Windows.Forms.Button
    Friend WithEvents lblErrorMessage As System.Windows.Forms.Label
    Friend WithEvents tmrErrorMessage As System.Windows.Forms.Timer
    Friend WithEvents lblLastUpdated As System.Windows.Forms.Label
    Friend WithEvents lblStatusComment As System.Windows.Forms.Label
    Friend WithEvents lblCurrentStatus As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents cmdLogoff As System.Windows.Forms.Button
    Friend WithEvents panelStatusButtons As System.Windows.Forms.Panel
    Friend WithEvents cmdPrevious As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents lblCounter As System.Windows.Forms.Label
    Friend WithEvents cmdTimeRecords As System.Windows.Forms.Button
    Friend WithEvents pictureBoxContactImage As System.Windows.Forms.PictureBox
    Friend WithEvents lblQuickSignInOut As System.Windows.Forms.Label
    Friend WithEvents tmrQuickSignInOut As System.Windows.Forms.Timer
    Friend WithEvents bwLoadStaffQuestions As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblStatusTitle As System.Windows.Forms.Label
    Friend WithEvents lblCommentTitle As System.Windows.Forms.Label
End Class
