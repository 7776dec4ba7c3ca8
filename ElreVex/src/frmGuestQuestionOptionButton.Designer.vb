<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuestQuestionOptionButton
    Inherits frmGuestBase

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
        components = New System.ComponentModel.Container()
        cmdBack = New System.Windows.Forms.Button()
        cmdNext = New System.Windows.Forms.Button()
        tableLayoutPanelOptionButtons = New System.Windows.Forms.TableLayoutPanel()
        ToolTipButton = New System.Windows.Forms.ToolTip(components)
        lblError = New System.Windows.Forms.Label()
        tblPanelQuestionText = New CustomTableLayoutPanel()
        lblQuestionText = New System.Windows.Forms.Label()
        tblPanelQuestionText.SuspendLayout()
        SuspendLayout()
        '
        'timer
        '
        Me.timer.Enabled = True
        '
        'cmdBack
        '
        cmdBack.Anchor = System.Windows.Forms.AnchorStyles.None
        cmdBack.DialogResult = System.Windows.Forms.DialogResult.Cancel
        cmdBack.Font = New System.Drawing.Font("Muli", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        cmdBack.Location = New System.Drawing.Point(10, 235)
        cmdBack.Name = "cmdBack"
        cmdBack.Size = New System.Drawing.Size(70, 22)
        cmdBack.TabIndex = 10
        cmdBack.Text = "&Back"
        '
        'cmdNext
        '
        cmdNext.Anchor = System.Windows.Forms.AnchorStyles.None
        cmdNext.Font = New System.Drawing.Font("Muli", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        cmdNext.Location = New System.Drawing.Point(240, 235)
        cmdNext.Name = "cmdNext"
        cmdNext.Size = New System.Drawing.Size(70, 22)
        cmdNext.TabIndex = 12
        cmdNext.Text = "&Next"
        '
        'tableLayoutPanelOptionButtons
        '
        tableLayoutPanelOptionButtons.Anchor = System.Windows.Forms.AnchorStyles.None
        tableLayoutPanelOptionButtons.AutoScroll = True
        tableLayoutPanelOptionButtons.BackColor = System.Drawing.Color.Transparent
        tableLayoutPanelOptionButtons.ColumnCount = 5
        tableLayoutPanelOptionButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0F))
        tableLayoutPanelOptionButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0F))
        tableLayoutPanelOptionButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0F))
        tableLayoutPanelOptionButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0F))
        tableLayoutPanelOptionButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0F))
        tableLayoutPanelOptionButtons.Font = New System.Drawing.Font("Muli", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        tableLayoutPanelOptionButtons.Location = New System.Drawing.Point(5, 36)
        tableLayoutPanelOptionButtons.Name = "tableLayoutPanelOptionButtons"
        tableLayoutPanelOptionButtons.RowCount = 2
        tableLayoutPanelOptionButtons.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tableLayoutPanelOptionButtons.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tableLayoutPanelOptionButtons.Size = New System.Drawing.Size(299, 175)
        tableLayoutPanelOptionButtons.TabIndex = 0
        '
        'lblError
        '
        lblError.Anchor = System.Windows.Forms.AnchorStyles.None
        lblError.BackColor = System.Drawing.Color.Transparent
        lblError.ForeColor = System.Drawing.Color.Red
        lblError.Location = New System.Drawing.Point(12, -32)
        lblError.Name = "lblError"
        lblError.Size = New System.Drawing.Size(296, 39)
        lblError.TabIndex = 18
        lblError.Text = "Error message"
        lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tblPanelQuestionText
        '
        tblPanelQuestionText.Anchor = System.Windows.Forms.AnchorStyles.None
        tblPanelQuestionText.AutoSize = True
        tblPanelQuestionText.BackColor = System.Drawing.Color.Transparent
        tblPanelQuestionText.ColumnCount = 1
        tblPanelQuestionText.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tblPanelQuestionText.Controls.Add(lblQuestionText, 0, 0)
        tblPanelQuestionText.Font = New System.Drawing.Font("Muli", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        tblPanelQuestionText.Location = New System.Drawing.Point(5, 0)
        tblPanelQuestionText.Margin = New System.Windows.Forms.Padding(10, 80, 10, 0)
        tblPanelQuestionText.Name = "tblPanelQuestionText"
        tblPanelQuestionText.Padding = New System.Windows.Forms.Padding(10, 10, 0, 0)
        tblPanelQuestionText.RowCount = 1
        tblPanelQuestionText.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tblPanelQuestionText.Size = New System.Drawing.Size(290, 36)
        tblPanelQuestionText.TabIndex = 20
        '
        'lblQuestionText
        '
        lblQuestionText.Anchor = System.Windows.Forms.AnchorStyles.None
        lblQuestionText.AutoSize = True
        lblQuestionText.Location = New System.Drawing.Point(104, 14)
        lblQuestionText.Margin = New System.Windows.Forms.Padding(0)
        lblQuestionText.Name = "lblQuestionText"
        lblQuestionText.Size = New System.Drawing.Size(92, 18)
        lblQuestionText.TabIndex = 10
        lblQuestionText.Text = "Option Button"
        lblQuestionText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmGuestQuestionOptionButton
        '
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        BackColor = System.Drawing.Color.White
        BackgroundImageType = GlobalMessages.Backgrounds.GuestQuestion
        ClientSize = New System.Drawing.Size(320, 240)
        Controls.Add(tblPanelQuestionText)
        Controls.Add(tableLayoutPanelOptionButtons)
        Controls.Add(cmdBack)
        Controls.Add(cmdNext)
        Controls.Add(lblError)
        ForeColor = System.Drawing.Color.Black
        Name = "frmGuestQuestionOptionButton"
        Text = "Visitor Company"
        Controls.SetChildIndex(lblError, 0)
        Controls.SetChildIndex(cmdNext, 0)
        Controls.SetChildIndex(cmdBack, 0)
        Controls.SetChildIndex(tableLayoutPanelOptionButtons, 0)
        Controls.SetChildIndex(tblPanelQuestionText, 0)
        tblPanelQuestionText.ResumeLayout(False)
        tblPanelQuestionText.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents tableLayoutPanelOptionButtons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ToolTipButton As System.Windows.Forms.ToolTip
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents tblPanelQuestionText As CustomTableLayoutPanel
    Friend WithEvents lblQuestionText As System.Windows.Forms.Label
End Class
