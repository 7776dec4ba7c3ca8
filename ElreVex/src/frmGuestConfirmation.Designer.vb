<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuestConfirmation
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
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdConfirm = New System.Windows.Forms.Button()
        Me.lblWelcome = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New ElreVex.CustomTableLayoutPanel()
        Me.lblConfirmInfo = New System.Windows.Forms.Label()
        Me.lblPleaseWait = New System.Windows.Forms.Label()
        Me.lblConfirmationTitle = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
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
        'cmdConfirm
        '
        Me.cmdConfirm.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdConfirm.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfirm.Location = New System.Drawing.Point(240, 235)
        Me.cmdConfirm.Name = "cmdConfirm"
        Me.cmdConfirm.Size = New System.Drawing.Size(70, 22)
        Me.cmdConfirm.TabIndex = 0
        Me.cmdConfirm.Text = "&Confirm"
        '
        'lblWelcome
        '
        Me.lblWelcome.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblWelcome.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcome.Location = New System.Drawing.Point(12, 27)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.Size = New System.Drawing.Size(296, 32)
        Me.lblWelcome.TabIndex = 1
        Me.lblWelcome.Text = "Please verify the information below and click ""Confirm"" to continue."
        Me.lblWelcome.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblConfirmInfo, 0, 0)
        Me.TableLayoutPanel1.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(20, 61)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(280, 160)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'lblConfirmInfo
        '
        Me.lblConfirmInfo.AutoSize = True
        Me.lblConfirmInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblConfirmInfo.Font = New System.Drawing.Font("Muli", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfirmInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblConfirmInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblConfirmInfo.MaximumSize = New System.Drawing.Size(200, 100)
        Me.lblConfirmInfo.Name = "lblConfirmInfo"
        Me.lblConfirmInfo.Size = New System.Drawing.Size(168, 100)
        Me.lblConfirmInfo.TabIndex = 0
        Me.lblConfirmInfo.Text = "lblConfirmInfo"
        Me.lblConfirmInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblConfirmInfo.Visible = False
        '
        'lblPleaseWait
        '
        Me.lblPleaseWait.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblPleaseWait.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPleaseWait.Location = New System.Drawing.Point(101, 213)
        Me.lblPleaseWait.Name = "lblPleaseWait"
        Me.lblPleaseWait.Size = New System.Drawing.Size(122, 28)
        Me.lblPleaseWait.TabIndex = 5
        Me.lblPleaseWait.Text = "Please wait ..."
        Me.lblPleaseWait.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPleaseWait.Visible = False
        '
        'lblConfirmationTitle
        '
        Me.lblConfirmationTitle.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblConfirmationTitle.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfirmationTitle.Location = New System.Drawing.Point(1, -27)
        Me.lblConfirmationTitle.Name = "lblConfirmationTitle"
        Me.lblConfirmationTitle.Size = New System.Drawing.Size(318, 55)
        Me.lblConfirmationTitle.TabIndex = 6
        Me.lblConfirmationTitle.Text = "YOU'RE SIGNING OUT SOMEONEWITH AREALLYLONGNAME"
        Me.lblConfirmationTitle.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'frmGuestConfirmation
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = ElreVex.GlobalMessages.Backgrounds.GuestConfirmation
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.lblConfirmationTitle)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdConfirm)
        Me.Controls.Add(Me.lblPleaseWait)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.lblWelcome)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmGuestConfirmation"
        Me.Text = "Visitor Confirmation"
        Me.Controls.SetChildIndex(Me.lblWelcome, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.Controls.SetChildIndex(Me.lblPleaseWait, 0)
        Me.Controls.SetChildIndex(Me.cmdConfirm, 0)
        Me.Controls.SetChildIndex(Me.cmdBack, 0)
        Me.Controls.SetChildIndex(Me.lblConfirmationTitle, 0)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdConfirm As System.Windows.Forms.Button
    Friend WithEvents lblWelcome As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As CustomTableLayoutPanel
    Friend WithEvents lblConfirmInfo As System.Windows.Forms.Label
    Friend WithEvents lblPleaseWait As System.Windows.Forms.Label
    Friend WithEvents lblConfirmationTitle As System.Windows.Forms.Label
End Class
