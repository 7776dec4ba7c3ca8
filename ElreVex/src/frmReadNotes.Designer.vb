Imports EioboardAppUtilityService

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReadNotes
    Inherits ElreVex.frmBase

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
        Me.cmdUnread = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdDetails = New System.Windows.Forms.Button()
        Me.cmdPrevPage = New System.Windows.Forms.Button()
        Me.lblDisplaying = New System.Windows.Forms.Label()
        Me.lblNowShowing = New System.Windows.Forms.Label()
        Me.cmdAll = New System.Windows.Forms.Button()
        Me.cmdNextPage = New System.Windows.Forms.Button()
        Me.SentBy = New System.Windows.Forms.ColumnHeader()
        Me.SentDate = New System.Windows.Forms.ColumnHeader()
        Me.lstNotes = New System.Windows.Forms.ListView()
        Me.Message = New System.Windows.Forms.ColumnHeader()
        Me.NoteSys = New System.Windows.Forms.ColumnHeader()
        Me.SentByUserSys = New System.Windows.Forms.ColumnHeader()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdPrintNotes = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.lblCounter = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdUnread
        '
        Me.cmdUnread.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdUnread.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUnread.Location = New System.Drawing.Point(14, 25)
        Me.cmdUnread.Name = "cmdUnread"
        Me.cmdUnread.Size = New System.Drawing.Size(90, 24)
        Me.cmdUnread.TabIndex = 26
        Me.cmdUnread.Text = "Unread"
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdDelete.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.Location = New System.Drawing.Point(63, 175)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(53, 28)
        Me.cmdDelete.TabIndex = 22
        Me.cmdDelete.Text = "Delete"
        '
        'cmdDetails
        '
        Me.cmdDetails.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdDetails.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDetails.Location = New System.Drawing.Point(1, 175)
        Me.cmdDetails.Name = "cmdDetails"
        Me.cmdDetails.Size = New System.Drawing.Size(53, 28)
        Me.cmdDetails.TabIndex = 21
        Me.cmdDetails.Text = "Details"
        '
        'cmdPrevPage
        '
        Me.cmdPrevPage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdPrevPage.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrevPage.Location = New System.Drawing.Point(204, 175)
        Me.cmdPrevPage.Name = "cmdPrevPage"
        Me.cmdPrevPage.Size = New System.Drawing.Size(53, 28)
        Me.cmdPrevPage.TabIndex = 20
        Me.cmdPrevPage.Text = "Page <"
        '
        'lblDisplaying
        '
        Me.lblDisplaying.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDisplaying.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisplaying.Location = New System.Drawing.Point(201, 214)
        Me.lblDisplaying.Name = "lblDisplaying"
        Me.lblDisplaying.Size = New System.Drawing.Size(115, 18)
        Me.lblDisplaying.TabIndex = 36
        Me.lblDisplaying.Text = "Displaying 1-10"
        Me.lblDisplaying.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNowShowing
        '
        Me.lblNowShowing.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblNowShowing.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNowShowing.Location = New System.Drawing.Point(1, 209)
        Me.lblNowShowing.Name = "lblNowShowing"
        Me.lblNowShowing.Size = New System.Drawing.Size(116, 28)
        Me.lblNowShowing.TabIndex = 37
        Me.lblNowShowing.Text = "Showing Unread Notes"
        Me.lblNowShowing.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdAll
        '
        Me.cmdAll.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdAll.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAll.Location = New System.Drawing.Point(116, 25)
        Me.cmdAll.Name = "cmdAll"
        Me.cmdAll.Size = New System.Drawing.Size(90, 24)
        Me.cmdAll.TabIndex = 28
        Me.cmdAll.Text = "All"
        '
        'cmdNextPage
        '
        Me.cmdNextPage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNextPage.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNextPage.Location = New System.Drawing.Point(263, 175)
        Me.cmdNextPage.Name = "cmdNextPage"
        Me.cmdNextPage.Size = New System.Drawing.Size(53, 28)
        Me.cmdNextPage.TabIndex = 19
        Me.cmdNextPage.Text = "Page >"
        '
        'SentBy
        '
        Me.SentBy.Text = "Sent By"
        Me.SentBy.Width = 85
        '
        'SentDate
        '
        Me.SentDate.Text = "Sent Date"
        Me.SentDate.Width = 70
        '
        'lstNotes
        '
        Me.lstNotes.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lstNotes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.SentDate, Me.SentBy, Me.Message, Me.NoteSys, Me.SentByUserSys})
        Me.lstNotes.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstNotes.FullRowSelect = True
        Me.lstNotes.HideSelection = False
        Me.lstNotes.Location = New System.Drawing.Point(1, 52)
        Me.lstNotes.Name = "lstNotes"
        Me.lstNotes.Size = New System.Drawing.Size(315, 117)
        Me.lstNotes.TabIndex = 18
        Me.lstNotes.UseCompatibleStateImageBehavior = False
        Me.lstNotes.View = System.Windows.Forms.View.Details
        '
        'Message
        '
        Me.Message.Text = "Message"
        Me.Message.Width = 140
        '
        'NoteSys
        '
        Me.NoteSys.Text = "NoteSys"
        Me.NoteSys.Width = 0
        '
        'SentByUserSys
        '
        Me.SentByUserSys.Text = "SentByUserSys"
        Me.SentByUserSys.Width = 0
        '
        'cmdBack
        '
        Me.cmdBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdBack.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.Location = New System.Drawing.Point(125, 212)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(69, 23)
        Me.cmdBack.TabIndex = 31
        Me.cmdBack.Text = "Back"
        '
        'cmdPrintNotes
        '
        Me.cmdPrintNotes.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdPrintNotes.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrintNotes.Location = New System.Drawing.Point(216, 25)
        Me.cmdPrintNotes.Name = "cmdPrintNotes"
        Me.cmdPrintNotes.Size = New System.Drawing.Size(90, 24)
        Me.cmdPrintNotes.TabIndex = 34
        Me.cmdPrintNotes.Text = "Print Unread"
        '
        'cmdPrint
        '
        Me.cmdPrint.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdPrint.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.Location = New System.Drawing.Point(125, 175)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(53, 28)
        Me.cmdPrint.TabIndex = 35
        Me.cmdPrint.Text = "Print"
        '
        'lblCounter
        '
        Me.lblCounter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCounter.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCounter.Location = New System.Drawing.Point(266, 2)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Size = New System.Drawing.Size(50, 20)
        Me.lblCounter.TabIndex = 0
        Me.lblCounter.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmReadNotes
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = GlobalMessages.Backgrounds.StatusboardDetails
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblCounter)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdPrintNotes)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdUnread)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdDetails)
        Me.Controls.Add(Me.cmdPrevPage)
        Me.Controls.Add(Me.lblDisplaying)
        Me.Controls.Add(Me.lblNowShowing)
        Me.Controls.Add(Me.cmdAll)
        Me.Controls.Add(Me.cmdNextPage)
        Me.Controls.Add(Me.lstNotes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmReadNotes"
        Me.Text = "Read Notes"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmdUnread As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdDetails As System.Windows.Forms.Button
    Friend WithEvents cmdPrevPage As System.Windows.Forms.Button
    Friend WithEvents lblDisplaying As System.Windows.Forms.Label
    Friend WithEvents lblNowShowing As System.Windows.Forms.Label
    Friend WithEvents cmdAll As System.Windows.Forms.Button
    Friend WithEvents cmdNextPage As System.Windows.Forms.Button
    Friend WithEvents SentBy As System.Windows.Forms.ColumnHeader
    Friend WithEvents SentDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstNotes As System.Windows.Forms.ListView
    Friend WithEvents Message As System.Windows.Forms.ColumnHeader
    Friend WithEvents NoteSys As System.Windows.Forms.ColumnHeader
    Friend WithEvents SentByUserSys As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdPrintNotes As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblCounter As System.Windows.Forms.Label
    Friend WithEvents printNotes As System.Drawing.Printing.PrintDocument
End Class
