<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuestPictureWebcam
    Inherits ElreVex.frmGuestBase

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
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.ToolTipButton = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblError = New System.Windows.Forms.Label()
        Me.tblPanelQuestionText = New CustomTableLayoutPanel()
        Me.lblQuestionText = New System.Windows.Forms.Label()
        Me.VideoSourcePlayer1 = New AForge.Controls.VideoSourcePlayer()
        Me.btnTake = New System.Windows.Forms.Button()
        Me.btnRetake = New System.Windows.Forms.Button()
        Me.currentPicture = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblPictureInformation = New System.Windows.Forms.Label()
        Me.lblCountdown = New System.Windows.Forms.Label()
        Me.tblPanelQuestionText.SuspendLayout()
        CType(Me.currentPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'timer
        '
        Me.timer.Enabled = True
        '
        'cmdBack
        '
        Me.cmdBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdBack.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdBack.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.Location = New System.Drawing.Point(10, 235)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(70, 22)
        Me.cmdBack.TabIndex = 4
        Me.cmdBack.Text = "&Back"
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNext.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNext.Location = New System.Drawing.Point(240, 235)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(70, 22)
        Me.cmdNext.TabIndex = 5
        Me.cmdNext.Text = "&Next"
        '
        'lblError
        '
        Me.lblError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(10, -25)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(299, 25)
        Me.lblError.TabIndex = 18
        Me.lblError.Text = "Error message"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tblPanelQuestionText
        '
        Me.tblPanelQuestionText.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tblPanelQuestionText.AutoScroll = True
        Me.tblPanelQuestionText.BackColor = System.Drawing.Color.Transparent
        Me.tblPanelQuestionText.ColumnCount = 1
        Me.tblPanelQuestionText.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelQuestionText.Controls.Add(Me.lblQuestionText, 0, 0)
        Me.tblPanelQuestionText.Location = New System.Drawing.Point(4, -2)
        Me.tblPanelQuestionText.Margin = New System.Windows.Forms.Padding(0)
        Me.tblPanelQuestionText.Name = "tblPanelQuestionText"
        Me.tblPanelQuestionText.RowCount = 1
        Me.tblPanelQuestionText.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanelQuestionText.Size = New System.Drawing.Size(312, 24)
        Me.tblPanelQuestionText.TabIndex = 20
        '
        'lblQuestionText
        '
        Me.lblQuestionText.AutoSize = True
        Me.lblQuestionText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblQuestionText.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuestionText.Location = New System.Drawing.Point(0, 0)
        Me.lblQuestionText.Margin = New System.Windows.Forms.Padding(0)
        Me.lblQuestionText.Name = "lblQuestionText"
        Me.lblQuestionText.Size = New System.Drawing.Size(312, 24)
        Me.lblQuestionText.TabIndex = 0
        Me.lblQuestionText.Text = "Company:"
        '
        'VideoSourcePlayer1
        '
        Me.VideoSourcePlayer1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.VideoSourcePlayer1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.VideoSourcePlayer1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.VideoSourcePlayer1.ForeColor = System.Drawing.Color.White
        Me.VideoSourcePlayer1.Location = New System.Drawing.Point(80, 25)
        Me.VideoSourcePlayer1.Name = "VideoSourcePlayer1"
        Me.VideoSourcePlayer1.Size = New System.Drawing.Size(160, 158)
        Me.VideoSourcePlayer1.TabIndex = 0
        Me.VideoSourcePlayer1.VideoSource = Nothing
        '
        'btnTake
        '
        Me.btnTake.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnTake.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTake.Location = New System.Drawing.Point(125, 189)
        Me.btnTake.Name = "btnTake"
        Me.btnTake.Size = New System.Drawing.Size(70, 22)
        Me.btnTake.TabIndex = 6
        Me.btnTake.Text = "Take"
        Me.btnTake.UseVisualStyleBackColor = True
        '
        'btnRetake
        '
        Me.btnRetake.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnRetake.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRetake.Location = New System.Drawing.Point(125, 189)
        Me.btnRetake.Name = "btnRetake"
        Me.btnRetake.Size = New System.Drawing.Size(70, 22)
        Me.btnRetake.TabIndex = 3
        Me.btnRetake.Text = "Retake"
        Me.btnRetake.UseVisualStyleBackColor = True
        '
        'currentPicture
        '
        Me.currentPicture.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.currentPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.currentPicture.Cursor = System.Windows.Forms.Cursors.Default
        Me.currentPicture.Location = New System.Drawing.Point(80, 25)
        Me.currentPicture.Name = "currentPicture"
        Me.currentPicture.Size = New System.Drawing.Size(160, 158)
        Me.currentPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.currentPicture.TabIndex = 25
        Me.currentPicture.TabStop = False
        Me.currentPicture.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'lblPictureInformation
        '
        Me.lblPictureInformation.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblPictureInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblPictureInformation.Location = New System.Drawing.Point(0, 170)
        Me.lblPictureInformation.Name = "lblPictureInformation"
        Me.lblPictureInformation.Size = New System.Drawing.Size(320, 18)
        Me.lblPictureInformation.TabIndex = 1
        Me.lblPictureInformation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCountdown
        '
        Me.lblCountdown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCountdown.BackColor = System.Drawing.Color.Transparent
        Me.lblCountdown.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCountdown.Location = New System.Drawing.Point(0, 211)
        Me.lblCountdown.Name = "lblCountdown"
        Me.lblCountdown.Size = New System.Drawing.Size(320, 18)
        Me.lblCountdown.TabIndex = 2
        Me.lblCountdown.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmGuestPictureWebcam
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = ElreVex.GlobalMessages.Backgrounds.GuestQuestion
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.lblCountdown)
        Me.Controls.Add(Me.lblPictureInformation)
        Me.Controls.Add(Me.currentPicture)
        Me.Controls.Add(Me.btnRetake)
        Me.Controls.Add(Me.btnTake)
        Me.Controls.Add(Me.VideoSourcePlayer1)
        Me.Controls.Add(Me.tblPanelQuestionText)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdNext)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmGuestPictureWebcam"
        Me.Text = "Visitor Company"
        Me.Controls.SetChildIndex(Me.cmdNext, 0)
        Me.Controls.SetChildIndex(Me.cmdBack, 0)
        Me.Controls.SetChildIndex(Me.lblError, 0)
        Me.Controls.SetChildIndex(Me.tblPanelQuestionText, 0)
        Me.Controls.SetChildIndex(Me.VideoSourcePlayer1, 0)
        Me.Controls.SetChildIndex(Me.btnTake, 0)
        Me.Controls.SetChildIndex(Me.btnRetake, 0)
        Me.Controls.SetChildIndex(Me.currentPicture, 0)
        Me.Controls.SetChildIndex(Me.lblPictureInformation, 0)
        Me.Controls.SetChildIndex(Me.lblCountdown, 0)
        Me.tblPanelQuestionText.ResumeLayout(False)
        Me.tblPanelQuestionText.PerformLayout()
        CType(Me.currentPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents ToolTipButton As System.Windows.Forms.ToolTip
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents tblPanelQuestionText As CustomTableLayoutPanel
    Friend WithEvents lblQuestionText As System.Windows.Forms.Label
    Private WithEvents VideoSourcePlayer1 As AForge.Controls.VideoSourcePlayer

    Friend WithEvents btnTake As System.Windows.Forms.Button
    Friend WithEvents btnRetake As System.Windows.Forms.Button
    Friend WithEvents currentPicture As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    Friend WithEvents lblPictureInformation As System.Windows.Forms.Label
    Friend WithEvents lblCountdown As System.Windows.Forms.Label

End Class
