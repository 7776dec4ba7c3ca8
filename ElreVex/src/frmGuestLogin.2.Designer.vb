<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuestLogin
    Inherits frmBase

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
        Me.cmdGuestSignIn = New System.Windows.Forms.Button()
        Me.cmdGuestSignOut = New System.Windows.Forms.Button()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.lblWelcome = New System.Windows.Forms.Label()
        Me.pnlBack = New System.Windows.Forms.Panel()
        Me.bwLoadGuestQuestions = New System.ComponentModel.BackgroundWorker()
        Me.lblScanYourIDOrPressSignInToBegin = New System.Windows.Forms.Label()
        Me.lblScanning = New System.Windows.Forms.Label()
        Me.tmrLateLoading = New System.Windows.Forms.Timer(Me.components)
        Me.cmdLanguageSelect = New System.Windows.Forms.Button()
        Me.lstLanguages = New System.Windows.Forms.ListView()
        Me.cmdAssignBadge = New System.Windows.Forms.Button()
        Me.tmrFormTimeout = New System.Windows.Forms.Timer(Me.components)
        Me.lblFormTimeout = New System.Windows.Forms.Label()
        Me.pnlBack.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdGuestSignIn
        '
        Me.cmdGuestSignIn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdGuestSignIn.Location = New System.Drawing.Point(83, 78)
        Me.cmdGuestSignIn.Name = "cmdGuestSignIn"
        Me.cmdGuestSignIn.Size = New System.Drawing.Size(155, 37)
        Me.cmdGuestSignIn.TabIndex = 4
        Me.cmdGuestSignIn.Text = "Sign In"
        '
        'cmdGuestSignOut
        '
        Me.cmdGuestSignOut.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdGuestSignOut.Location = New System.Drawing.Point(83, 125)
        Me.cmdGuestSignOut.Name = "cmdGuestSignOut"
        Me.cmdGuestSignOut.Size = New System.Drawing.Size(155, 37)
        Me.cmdGuestSignOut.TabIndex = 5
        Me.cmdGuestSignOut.Text = "Sign Out"
        '
        'cmdBack
        '
        Me.cmdBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdBack.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdBack.Location = New System.Drawing.Point(0, 0)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(89, 30)
        Me.cmdBack.TabIndex = 6
        Me.cmdBack.Text = "Back"
        '
        'lblWelcome
        '
        Me.lblWelcome.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblWelcome.Location = New System.Drawing.Point(10, 2)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.Size = New System.Drawing.Size(300, 48)
        Me.lblWelcome.TabIndex = 7
        Me.lblWelcome.Text = "Welcome Visitor!"
        Me.lblWelcome.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlBack
        '
        Me.pnlBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlBack.BackColor = System.Drawing.Color.Transparent
        Me.pnlBack.Controls.Add(Me.cmdBack)
        Me.pnlBack.Location = New System.Drawing.Point(0, 200)
        Me.pnlBack.Name = "pnlBack"
        Me.pnlBack.Size = New System.Drawing.Size(100, 40)
        Me.pnlBack.TabIndex = 8
        '
        'bwLoadGuestQuestions
        '
        Me.bwLoadGuestQuestions.WorkerReportsProgress = True
        Me.bwLoadGuestQuestions.WorkerSupportsCancellation = True
        '
        'lblScanYourIDOrPressSignInToBegin
        '
        Me.lblScanYourIDOrPressSignInToBegin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblScanYourIDOrPressSignInToBegin.Location = New System.Drawing.Point(10, 50)
        Me.lblScanYourIDOrPressSignInToBegin.Name = "lblScanYourIDOrPressSignInToBegin"
        Me.lblScanYourIDOrPressSignInToBegin.Size = New System.Drawing.Size(300, 25)
        Me.lblScanYourIDOrPressSignInToBegin.TabIndex = 9
        Me.lblScanYourIDOrPressSignInToBegin.Text = "Scan your ID or Press Sign In to Begin"
        Me.lblScanYourIDOrPressSignInToBegin.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblScanning
        '
        Me.lblScanning.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblScanning.Location = New System.Drawing.Point(10, 165)
        Me.lblScanning.Name = "lblScanning"
        Me.lblScanning.Size = New System.Drawing.Size(300, 32)
        Me.lblScanning.TabIndex = 10
        Me.lblScanning.Text = "Scanning..."
        Me.lblScanning.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'tmrLateLoading
        '
        Me.tmrLateLoading.Enabled = True
        Me.tmrLateLoading.Interval = 1000
        '
        'cmdLanguageSelect
        '
        Me.cmdLanguageSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLanguageSelect.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdLanguageSelect.Location = New System.Drawing.Point(229, 200)
        Me.cmdLanguageSelect.Name = "cmdLanguageSelect"
        Me.cmdLanguageSelect.Size = New System.Drawing.Size(89, 30)
        Me.cmdLanguageSelect.TabIndex = 7
        Me.cmdLanguageSelect.Text = "Language"
        Me.cmdLanguageSelect.Visible = False
        '
        'lstLanguages
        '
        Me.lstLanguages.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLanguages.HideSelection = False
        Me.lstLanguages.Location = New System.Drawing.Point(244, 105)
        Me.lstLanguages.Name = "lstLanguages"
        Me.lstLanguages.Size = New System.Drawing.Size(74, 104)
        Me.lstLanguages.TabIndex = 11
        Me.lstLanguages.UseCompatibleStateImageBehavior = False
        Me.lstLanguages.View = System.Windows.Forms.View.List
        Me.lstLanguages.Visible = False
        '
        'cmdAssignBadge
        '
        Me.cmdAssignBadge.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAssignBadge.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAssignBadge.Location = New System.Drawing.Point(95, 200)
        Me.cmdAssignBadge.Name = "cmdAssignBadge"
        Me.cmdAssignBadge.Size = New System.Drawing.Size(103, 30)
        Me.cmdAssignBadge.TabIndex = 12
        Me.cmdAssignBadge.Text = "Assign Badge"
        Me.cmdAssignBadge.Visible = False
        '
        'tmrFormTimeout
        '
        Me.tmrFormTimeout.Interval = 1000
        '
        'lblFormTimeout
        '
        Me.lblFormTimeout.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFormTimeout.AutoSize = True
        Me.lblFormTimeout.Location = New System.Drawing.Point(10, 183)
        Me.lblFormTimeout.Name = "lblFormTimeout"
        Me.lblFormTimeout.Size = New System.Drawing.Size(19, 13)
        Me.lblFormTimeout.TabIndex = 30
        Me.lblFormTimeout.Text = "30"
        '
        'frmGuestLogin
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = ElreVex.GlobalMessages.Backgrounds.GuestWelcome
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblFormTimeout)
        Me.Controls.Add(Me.cmdAssignBadge)
        Me.Controls.Add(Me.cmdLanguageSelect)
        Me.Controls.Add(Me.lstLanguages)
        Me.Controls.Add(Me.lblScanning)
        Me.Controls.Add(Me.lblScanYourIDOrPressSignInToBegin)
        Me.Controls.Add(Me.pnlBack)
        Me.Controls.Add(Me.cmdGuestSignIn)
        Me.Controls.Add(Me.cmdGuestSignOut)
        Me.Controls.Add(Me.lblWelcome)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmGuestLogin"
        Me.Text = "Visitor Login"
        Me.pnlBack.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
