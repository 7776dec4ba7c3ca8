<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuestQuestionOptionButton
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.tableLayoutPanelOptionButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolTipButton = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblError = New System.Windows.Forms.Label()
        Me.tblPanelQuestionText = New ElreVex.CustomTableLayoutPanel()
        Me.lblQuestionText = New System.Windows.Forms.Label()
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
        Me.cmdBack.Location = New System.Drawing.Point(76, 232)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(70, 22)
        Me.cmdBack.TabIndex = 10
        Me.cmdBack.Text = "&Back"
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNext.Location = New System.Drawing.Point(174, 232)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(70, 22)
        Me.cmdNext.TabIndex = 12
        Me.cmdNext.Text = "&Next"
        '
        'tableLayoutPanelOptionButtons
        '
        Me.tableLayoutPanelOptionButtons.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tableLayoutPanelOptionButtons.AutoScroll = True
        Me.tableLayoutPanelOptionButtons.BackColor = System.Drawing.Color.Transparent
        Me.tableLayoutPanelOptionButtons.ColumnCount = 5
        Me.tableLayoutPanelOptionButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tableLayoutPanelOptionButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tableLayoutPanelOptionButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tableLayoutPanelOptionButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tableLayoutPanelOptionButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tableLayoutPanelOptionButtons.Location = New System.Drawing.Point(9, 40)
        Me.tableLayoutPanelOptionButtons.Name = "tableLayoutPanelOptionButtons"
        Me.tableLayoutPanelOptionButtons.RowCount = 2
        Me.tableLayoutPanelOptionButtons.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tableLayoutPanelOptionButtons.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tableLayoutPanelOptionButtons.Size = New System.Drawing.Size(299, 175)
        Me.tableLayoutPanelOptionButtons.TabIndex = 0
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
        Me.lblQuestionText.Location = New System.Drawing.Point(0, 0)
        Me.lblQuestionText.Margin = New System.Windows.Forms.Padding(0)
        Me.lblQuestionText.Name = "lblQuestionText"
        Me.lblQuestionText.Size = New System.Drawing.Size(312, 24)
        Me.lblQuestionText.TabIndex = 10
        Me.lblQuestionText.Text = "Company:"
        '
        'frmGuestQuestionOptionButton
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = ElreVex.GlobalMessages.Backgrounds.GuestQuestion
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.tblPanelQuestionText)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.tableLayoutPanelOptionButtons)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdNext)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmGuestQuestionOptionButton"
        Me.Text = "Visitor Company"
        Me.Controls.SetChildIndex(Me.cmdNext, 0)
        Me.Controls.SetChildIndex(Me.cmdBack, 0)
        Me.Controls.SetChildIndex(Me.tableLayoutPanelOptionButtons, 0)
        Me.Controls.SetChildIndex(Me.lblError, 0)
        Me.Controls.SetChildIndex(Me.tblPanelQuestionText, 0)
        Me.tblPanelQuestionText.ResumeLayout(False)
        Me.tblPanelQuestionText.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
