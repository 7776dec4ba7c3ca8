<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuestSignOut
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
        Me.lsvGuests = New System.Windows.Forms.ListView()
        Me.LastName = New System.Windows.Forms.ColumnHeader()
        Me.FirstName = New System.Windows.Forms.ColumnHeader()
        Me.UserSys = New System.Windows.Forms.ColumnHeader()
        Me.ContactSys = New System.Windows.Forms.ColumnHeader()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.lblWelcome = New System.Windows.Forms.Label()
        Me.bwLoadData = New System.ComponentModel.BackgroundWorker()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'timer
        '
        Me.timer.Enabled = True
        '
        'lsvGuests
        '
        Me.lsvGuests.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lsvGuests.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.LastName, Me.FirstName, Me.UserSys, Me.ContactSys})
        Me.lsvGuests.FullRowSelect = True
        Me.lsvGuests.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lsvGuests.Location = New System.Drawing.Point(25, 22)
        Me.lsvGuests.Name = "lsvGuests"
        Me.lsvGuests.Size = New System.Drawing.Size(270, 189)
        Me.lsvGuests.TabIndex = 4
        Me.lsvGuests.UseCompatibleStateImageBehavior = False
        Me.lsvGuests.View = System.Windows.Forms.View.Details
        '
        'LastName
        '
        Me.LastName.Text = "Last Name"
        Me.LastName.Width = 120
        '
        'FirstName
        '
        Me.FirstName.Text = "First  Name"
        Me.FirstName.Width = 120
        '
        'UserSys
        '
        Me.UserSys.Text = ""
        Me.UserSys.Width = 0
        '
        'ContactSys
        '
        Me.ContactSys.Text = ""
        Me.ContactSys.Width = 0
        '
        'cmdBack
        '
        Me.cmdBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdBack.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdBack.Location = New System.Drawing.Point(76, 232)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(70, 22)
        Me.cmdBack.TabIndex = 5
        Me.cmdBack.Text = "&Back"
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNext.Location = New System.Drawing.Point(174, 232)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(70, 22)
        Me.cmdNext.TabIndex = 6
        Me.cmdNext.Text = "&Next"
        Me.cmdNext.Visible = False
        '
        'lblWelcome
        '
        Me.lblWelcome.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblWelcome.Location = New System.Drawing.Point(14, 0)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.Size = New System.Drawing.Size(290, 19)
        Me.lblWelcome.TabIndex = 7
        Me.lblWelcome.Text = "Please select your name from the list below:"
        Me.lblWelcome.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'bwLoadData
        '
        Me.bwLoadData.WorkerReportsProgress = True
        Me.bwLoadData.WorkerSupportsCancellation = True
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblMessage.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblMessage.Location = New System.Drawing.Point(25, 214)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(270, 15)
        Me.lblMessage.TabIndex = 8
        Me.lblMessage.Text = "Loading..."
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmGuestSignOut
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = ElreVex.GlobalMessages.Backgrounds.GuestSignOut
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lsvGuests)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.lblWelcome)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmGuestSignOut"
        Me.Text = "Visitor SignOut"
        Me.Controls.SetChildIndex(Me.lblWelcome, 0)
        Me.Controls.SetChildIndex(Me.cmdNext, 0)
        Me.Controls.SetChildIndex(Me.cmdBack, 0)
        Me.Controls.SetChildIndex(Me.lsvGuests, 0)
        Me.Controls.SetChildIndex(Me.lblMessage, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
