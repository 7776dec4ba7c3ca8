<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGuestQuestionVideo
    Inherits ElreVex.frmGuestBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGuestQuestionVideo))
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.lblError = New System.Windows.Forms.Label()
        Me.CustomToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.bwLoadFile = New System.ComponentModel.BackgroundWorker()
        Me.wmpVideo = New AxWMPLib.AxWindowsMediaPlayer()
        Me.lblSkipIfAlreadyWatched = New System.Windows.Forms.Label()
        Me.lblQuestionText = New System.Windows.Forms.Label()
        Me.tblPanelQuestionText = New ElreVex.CustomTableLayoutPanel()
        CType(Me.wmpVideo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tblPanelQuestionText.SuspendLayout()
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
        Me.cmdBack.TabIndex = 5
        Me.cmdBack.Text = "&Back"
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNext.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNext.Location = New System.Drawing.Point(240, 235)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(70, 22)
        Me.cmdNext.TabIndex = 6
        Me.cmdNext.Text = "&Next"
        '
        'lblError
        '
        Me.lblError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(10, -25)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(300, 25)
        Me.lblError.TabIndex = 18
        Me.lblError.Text = "Error message"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'bwLoadFile
        '
        Me.bwLoadFile.WorkerReportsProgress = True
        Me.bwLoadFile.WorkerSupportsCancellation = True
        '
        'wmpVideo
        '
        Me.wmpVideo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.wmpVideo.Enabled = True
        Me.wmpVideo.Location = New System.Drawing.Point(12, 28)
        Me.wmpVideo.Name = "wmpVideo"
        Me.wmpVideo.OcxState = CType(resources.GetObject("wmpVideo.OcxState"), System.Windows.Forms.AxHost.State)
        Me.wmpVideo.Size = New System.Drawing.Size(296, 178)
        Me.wmpVideo.TabIndex = 21
        '
        'lblSkipIfAlreadyWatched
        '
        Me.lblSkipIfAlreadyWatched.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblSkipIfAlreadyWatched.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSkipIfAlreadyWatched.ForeColor = System.Drawing.Color.Blue
        Me.lblSkipIfAlreadyWatched.Location = New System.Drawing.Point(12, 209)
        Me.lblSkipIfAlreadyWatched.Name = "lblSkipIfAlreadyWatched"
        Me.lblSkipIfAlreadyWatched.Size = New System.Drawing.Size(296, 20)
        Me.lblSkipIfAlreadyWatched.TabIndex = 1
        Me.lblSkipIfAlreadyWatched.Text = "I just watched this video with someone else"
        Me.lblSkipIfAlreadyWatched.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.lblQuestionText.Text = "Video"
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
        Me.tblPanelQuestionText.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblPanelQuestionText.Size = New System.Drawing.Size(312, 24)
        Me.tblPanelQuestionText.TabIndex = 19
        '
        'frmGuestQuestionVideo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = ElreVex.GlobalMessages.Backgrounds.GuestQuestion
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.lblSkipIfAlreadyWatched)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.wmpVideo)
        Me.Controls.Add(Me.tblPanelQuestionText)
        Me.Controls.Add(Me.lblError)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmGuestQuestionVideo"
        Me.Text = "Document Viewer"
        Me.Controls.SetChildIndex(Me.lblError, 0)
        Me.Controls.SetChildIndex(Me.tblPanelQuestionText, 0)
        Me.Controls.SetChildIndex(Me.wmpVideo, 0)
        Me.Controls.SetChildIndex(Me.cmdNext, 0)
        Me.Controls.SetChildIndex(Me.cmdBack, 0)
        Me.Controls.SetChildIndex(Me.lblSkipIfAlreadyWatched, 0)
        CType(Me.wmpVideo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tblPanelQuestionText.ResumeLayout(False)
        Me.tblPanelQuestionText.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdBack As Button
    Friend WithEvents cmdNext As Button
    Friend WithEvents lblError As Label
    Friend WithEvents CustomToolTip As ToolTip
    Friend WithEvents bwLoadFile As System.ComponentModel.BackgroundWorker
    Friend WithEvents wmpVideo As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents lblSkipIfAlreadyWatched As Label
    Friend WithEvents lblQuestionText As System.Windows.Forms.Label
    Friend WithEvents tblPanelQuestionText As CustomTableLayoutPanel
End Class
