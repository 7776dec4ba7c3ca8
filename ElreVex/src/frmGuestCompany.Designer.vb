<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuestCompany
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
        Me.components = New System.ComponentModel.Container
        Me.cmdSearch = New System.Windows.Forms.Button
        Me.lsvCompany = New System.Windows.Forms.ListView
        Me.colCompanyName = New System.Windows.Forms.ColumnHeader
        Me.colAccountSys = New System.Windows.Forms.ColumnHeader
        Me.txtCompanyName = New System.Windows.Forms.TextBox
        Me.cmdBack = New System.Windows.Forms.Button
        Me.cmdNext = New System.Windows.Forms.Button
        Me.panelKeyBoard = New System.Windows.Forms.Panel
        Me.keyboardControl = New HelperLibrary.Keyboard.KeyboardControl
        Me.timerError = New System.Windows.Forms.Timer(Me.components)
        Me.lblError = New System.Windows.Forms.Label
        Me.tblPanelQuestionText = New CustomTableLayoutPanel
        Me.lblCompanyName = New System.Windows.Forms.Label
        Me.panelKeyBoard.SuspendLayout()
        Me.tblPanelQuestionText.SuspendLayout()
        Me.SuspendLayout()
        '
        'timer
        '
        Me.timer.Enabled = True
        '
        'cmdSearch
        '
        Me.cmdSearch.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdSearch.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearch.Location = New System.Drawing.Point(256, 24)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(60, 22)
        Me.cmdSearch.TabIndex = 8
        Me.cmdSearch.Text = "&Search"
        '
        'lsvCompany
        '
        Me.lsvCompany.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lsvCompany.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colCompanyName, Me.colAccountSys})
        Me.lsvCompany.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsvCompany.FullRowSelect = True
        Me.lsvCompany.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lsvCompany.HideSelection = False
        Me.lsvCompany.Location = New System.Drawing.Point(20, 149)
        Me.lsvCompany.Name = "lsvCompany"
        Me.lsvCompany.Size = New System.Drawing.Size(280, 80)
        Me.lsvCompany.TabIndex = 9
        Me.lsvCompany.UseCompatibleStateImageBehavior = False
        Me.lsvCompany.View = System.Windows.Forms.View.Details
        '
        'colCompanyName
        '
        Me.colCompanyName.Text = "Company Name"
        Me.colCompanyName.Width = 240
        '
        'colAccountSys
        '
        Me.colAccountSys.Text = ""
        Me.colAccountSys.Width = 0
        '
        'txtCompanyName
        '
        Me.txtCompanyName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtCompanyName.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompanyName.Location = New System.Drawing.Point(4, 26)
        Me.txtCompanyName.MaxLength = 100
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(247, 24)
        Me.txtCompanyName.TabIndex = 7
        '
        'cmdBack
        '
        Me.cmdBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdBack.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdBack.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.Location = New System.Drawing.Point(10, 235)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(70, 22)
        Me.cmdBack.TabIndex = 10
        Me.cmdBack.Text = "&Back"
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNext.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNext.Location = New System.Drawing.Point(240, 235)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(70, 22)
        Me.cmdNext.TabIndex = 12
        Me.cmdNext.Text = "&Next"
        '
        'panelKeyBoard
        '
        Me.panelKeyBoard.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.panelKeyBoard.BackColor = System.Drawing.Color.Transparent
        Me.panelKeyBoard.Controls.Add(Me.keyboardControl)
        Me.panelKeyBoard.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panelKeyBoard.Location = New System.Drawing.Point(1, 46)
        Me.panelKeyBoard.Name = "panelKeyBoard"
        Me.panelKeyBoard.Size = New System.Drawing.Size(318, 100)
        Me.panelKeyBoard.TabIndex = 1
        Me.panelKeyBoard.Visible = False
        '
        'keyboardControl
        '
        Me.keyboardControl.BackColor = System.Drawing.Color.Transparent
        Me.keyboardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.keyboardControl.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.keyboardControl.KeyboardKeyDown = Nothing
        Me.keyboardControl.KeyboardKeyHover = Nothing
        Me.keyboardControl.KeyboardType = HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Alphanumeric
        Me.keyboardControl.Location = New System.Drawing.Point(0, 0)
        Me.keyboardControl.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.keyboardControl.Name = "keyboardControl"
        Me.keyboardControl.Size = New System.Drawing.Size(318, 100)
        Me.keyboardControl.TabIndex = 30
        '
        'lblError
        '
        Me.lblError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(10, -25)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(300, 25)
        Me.lblError.TabIndex = 17
        Me.lblError.Text = "Error message"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tblPanelQuestionText
        '
        Me.tblPanelQuestionText.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tblPanelQuestionText.AutoScroll = True
        Me.tblPanelQuestionText.BackColor = System.Drawing.Color.Transparent
        Me.tblPanelQuestionText.ColumnCount = 1
        Me.tblPanelQuestionText.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblPanelQuestionText.Controls.Add(Me.lblCompanyName, 0, 0)
        Me.tblPanelQuestionText.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tblPanelQuestionText.Location = New System.Drawing.Point(4, -2)
        Me.tblPanelQuestionText.Margin = New System.Windows.Forms.Padding(0)
        Me.tblPanelQuestionText.Name = "tblPanelQuestionText"
        Me.tblPanelQuestionText.RowCount = 1
        Me.tblPanelQuestionText.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblPanelQuestionText.Size = New System.Drawing.Size(312, 24)
        Me.tblPanelQuestionText.TabIndex = 35
        '
        'lblCompanyName
        '
        Me.lblCompanyName.AutoSize = True
        Me.lblCompanyName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCompanyName.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyName.Location = New System.Drawing.Point(0, 0)
        Me.lblCompanyName.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(312, 24)
        Me.lblCompanyName.TabIndex = 10
        Me.lblCompanyName.Text = "Company"
        '
        'frmGuestCompany
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = GlobalMessages.Backgrounds.GuestQuestion
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.tblPanelQuestionText)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.panelKeyBoard)
        Me.Controls.Add(Me.cmdSearch)
        Me.Controls.Add(Me.lsvCompany)
        Me.Controls.Add(Me.txtCompanyName)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdNext)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmGuestCompany"
        Me.Text = "Visitor Company"
        Me.Controls.SetChildIndex(Me.cmdNext, 0)
        Me.Controls.SetChildIndex(Me.cmdBack, 0)
        Me.Controls.SetChildIndex(Me.txtCompanyName, 0)
        Me.Controls.SetChildIndex(Me.lsvCompany, 0)
        Me.Controls.SetChildIndex(Me.cmdSearch, 0)
        Me.Controls.SetChildIndex(Me.panelKeyBoard, 0)
        Me.Controls.SetChildIndex(Me.lblError, 0)
        Me.Controls.SetChildIndex(Me.tblPanelQuestionText, 0)
        Me.panelKeyBoard.ResumeLayout(False)
        Me.tblPanelQuestionText.ResumeLayout(False)
        Me.tblPanelQuestionText.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents lsvCompany As System.Windows.Forms.ListView
    Friend WithEvents colCompanyName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAccountSys As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents panelKeyBoard As System.Windows.Forms.Panel
    Friend WithEvents timerError As System.Windows.Forms.Timer
    Friend WithEvents lblError As System.Windows.Forms.Label
    Protected WithEvents keyboardControl As HelperLibrary.Keyboard.KeyboardControl
    Friend WithEvents tblPanelQuestionText As CustomTableLayoutPanel
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label

End Class
