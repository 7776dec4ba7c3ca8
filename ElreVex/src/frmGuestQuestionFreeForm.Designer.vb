<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuestQuestionFreeForm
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
        Me.txtAnswer = New System.Windows.Forms.TextBox()
        Me.lblQuestionText = New System.Windows.Forms.Label()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.panelKeyBoard = New System.Windows.Forms.Panel()
        Me.keyboardControl = New HelperLibrary.Keyboard.KeyboardControl()
        Me.timerError = New System.Windows.Forms.Timer(Me.components)
        Me.lblError = New System.Windows.Forms.Label()
        Me.tblPanelQuestionText = New ElreVex.CustomTableLayoutPanel()
        Me.tmrCardSwiped = New System.Windows.Forms.Timer(Me.components)
        Me.panelKeyBoard.SuspendLayout()
        Me.tblPanelQuestionText.SuspendLayout()
        Me.SuspendLayout()
        '
        'timer
        '
        Me.timer.Enabled = True
        '
        'txtAnswer
        '
        Me.txtAnswer.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtAnswer.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnswer.Location = New System.Drawing.Point(11, 43)
        Me.txtAnswer.MaxLength = 100
        Me.txtAnswer.Name = "txtAnswer"
        Me.txtAnswer.Size = New System.Drawing.Size(298, 24)
        Me.txtAnswer.TabIndex = 7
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
        Me.lblQuestionText.TabIndex = 10
        Me.lblQuestionText.Text = "Company:"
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
        Me.panelKeyBoard.Location = New System.Drawing.Point(10, 73)
        Me.panelKeyBoard.Name = "panelKeyBoard"
        Me.panelKeyBoard.Size = New System.Drawing.Size(300, 144)
        Me.panelKeyBoard.TabIndex = 0
        Me.panelKeyBoard.Visible = False
        '
        'keyboardControl
        '
        Me.keyboardControl.BackColor = System.Drawing.Color.Transparent
        Me.keyboardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.keyboardControl.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.keyboardControl.KeyboardKeyDown = Nothing
        Me.keyboardControl.KeyboardKeyHover = Nothing
        Me.keyboardControl.KeyboardType = HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Numbers_Format_Enabled
        Me.keyboardControl.Location = New System.Drawing.Point(0, 0)
        Me.keyboardControl.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.keyboardControl.Name = "keyboardControl"
        Me.keyboardControl.Size = New System.Drawing.Size(300, 144)
        Me.keyboardControl.TabIndex = 30
        '
        'timerError
        '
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
        'tblPanelQuestionText
        '
        Me.tblPanelQuestionText.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tblPanelQuestionText.AutoScroll = True
        Me.tblPanelQuestionText.BackColor = System.Drawing.Color.Transparent
        Me.tblPanelQuestionText.ColumnCount = 1
        Me.tblPanelQuestionText.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelQuestionText.Controls.Add(Me.lblQuestionText, 0, 0)
        Me.tblPanelQuestionText.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tblPanelQuestionText.Location = New System.Drawing.Point(4, -2)
        Me.tblPanelQuestionText.Margin = New System.Windows.Forms.Padding(0)
        Me.tblPanelQuestionText.Name = "tblPanelQuestionText"
        Me.tblPanelQuestionText.RowCount = 1
        Me.tblPanelQuestionText.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanelQuestionText.Size = New System.Drawing.Size(312, 24)
        Me.tblPanelQuestionText.TabIndex = 19
        '
        'tmrCardSwiped
        '
        Me.tmrCardSwiped.Interval = 1000
        '
        'frmGuestQuestionFreeForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = GlobalMessages.Backgrounds.GuestQuestion
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.tblPanelQuestionText)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.panelKeyBoard)
        Me.Controls.Add(Me.txtAnswer)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdNext)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmGuestQuestionFreeForm"
        Me.Text = "Visitor Company"
        Me.Controls.SetChildIndex(Me.cmdNext, 0)
        Me.Controls.SetChildIndex(Me.cmdBack, 0)
        Me.Controls.SetChildIndex(Me.txtAnswer, 0)
        Me.Controls.SetChildIndex(Me.panelKeyBoard, 0)
        Me.Controls.SetChildIndex(Me.lblError, 0)
        Me.Controls.SetChildIndex(Me.tblPanelQuestionText, 0)
        Me.panelKeyBoard.ResumeLayout(False)
        Me.tblPanelQuestionText.ResumeLayout(False)
        Me.tblPanelQuestionText.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtAnswer As TextBox
    Friend WithEvents lblQuestionText As Label
    Friend WithEvents cmdBack As Button
    Friend WithEvents cmdNext As Button
    Friend WithEvents panelKeyBoard As Panel
    Friend WithEvents timerError As Timer
    Protected WithEvents keyboardControl As HelperLibrary.Keyboard.KeyboardControl
    Friend WithEvents lblError As Label
    Friend WithEvents tblPanelQuestionText As CustomTableLayoutPanel
    Friend WithEvents tmrCardSwiped As Timer
End Class
