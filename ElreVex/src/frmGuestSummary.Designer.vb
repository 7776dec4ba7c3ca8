<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuestSummary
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
        Me.components = New System.ComponentModel.Container()
        Me.lblDisplayText = New System.Windows.Forms.Label()
        Me.cmdFinish = New System.Windows.Forms.Button()
        Me.lblError = New System.Windows.Forms.Label()
        Me.tblPanelQuestionText = New ElreVex.CustomTableLayoutPanel()
        Me.CustomToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.webBrowserBox = New System.Windows.Forms.WebBrowser()
        Me.tblPanelQuestionText.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.timer.Enabled = True
        '
        'lblDisplayText
        '
        Me.lblDisplayText.AutoSize = True
        Me.lblDisplayText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDisplayText.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisplayText.Location = New System.Drawing.Point(0, 0)
        Me.lblDisplayText.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDisplayText.Name = "lblDisplayText"
        Me.lblDisplayText.Size = New System.Drawing.Size(312, 24)
        Me.lblDisplayText.TabIndex = 0
        Me.lblDisplayText.Text = "Please Wait..."
        Me.lblDisplayText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdFinish
        '
        Me.cmdFinish.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdFinish.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFinish.Location = New System.Drawing.Point(125, 232)
        Me.cmdFinish.Name = "cmdFinish"
        Me.cmdFinish.Size = New System.Drawing.Size(70, 22)
        Me.cmdFinish.TabIndex = 6
        Me.cmdFinish.Text = "Finish"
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
        Me.tblPanelQuestionText.Controls.Add(Me.lblDisplayText, 0, 0)
        Me.tblPanelQuestionText.Location = New System.Drawing.Point(4, -2)
        Me.tblPanelQuestionText.Margin = New System.Windows.Forms.Padding(0)
        Me.tblPanelQuestionText.Name = "tblPanelQuestionText"
        Me.tblPanelQuestionText.RowCount = 1
        Me.tblPanelQuestionText.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanelQuestionText.Size = New System.Drawing.Size(312, 24)
        Me.tblPanelQuestionText.TabIndex = 19
        '
        'CustomToolTip
        '
        '
        'webBrowserBox
        '
        Me.webBrowserBox.AllowWebBrowserDrop = False
        Me.webBrowserBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.webBrowserBox.Location = New System.Drawing.Point(13, 25)
        Me.webBrowserBox.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webBrowserBox.Name = "webBrowserBox"
        Me.webBrowserBox.ScriptErrorsSuppressed = True
        Me.webBrowserBox.Size = New System.Drawing.Size(294, 201)
        Me.webBrowserBox.TabIndex = 20
        '
        'frmGuestSummary
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = ElreVex.GlobalMessages.Backgrounds.GuestQuestion
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.tblPanelQuestionText)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.cmdFinish)
        Me.Controls.Add(Me.webBrowserBox)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmGuestSummary"
        Me.Text = "Document Viewer"
        Me.Controls.SetChildIndex(Me.webBrowserBox, 0)
        Me.Controls.SetChildIndex(Me.cmdFinish, 0)
        Me.Controls.SetChildIndex(Me.lblError, 0)
        Me.Controls.SetChildIndex(Me.tblPanelQuestionText, 0)
        Me.tblPanelQuestionText.ResumeLayout(False)
        Me.tblPanelQuestionText.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDisplayText As Label
    Friend WithEvents cmdFinish As Button
    Friend WithEvents lblError As Label
    Friend WithEvents tblPanelQuestionText As CustomTableLayoutPanel
    Friend WithEvents CustomToolTip As ToolTip
    Friend WithEvents webBrowserBox As WebBrowser
End Class
