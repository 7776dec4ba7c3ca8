<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEventPeople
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim CopyDataGridViewCellClass1 As HelperLibrary.AdvDataGridView.CopyDataGridViewCellClass = New HelperLibrary.AdvDataGridView.CopyDataGridViewCellClass()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bWorker = New System.ComponentModel.BackgroundWorker()
        Me.groupBoxLegend = New System.Windows.Forms.GroupBox()
        Me.pnlSelectedRow = New System.Windows.Forms.Panel()
        Me.pnlNormalRow = New System.Windows.Forms.Panel()
        Me.lblSelectedRow = New System.Windows.Forms.Label()
        Me.lblNormalRow = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.gridViewUsers = New ElreVex.MultiSelectGridView()
        Me.ContactSys = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LastNameFirstName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.groupBoxLegend.SuspendLayout()
        CType(Me.gridViewUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bWorker
        '
        Me.bWorker.WorkerSupportsCancellation = True
        '
        'groupBoxLegend
        '
        Me.groupBoxLegend.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.groupBoxLegend.Controls.Add(Me.pnlSelectedRow)
        Me.groupBoxLegend.Controls.Add(Me.pnlNormalRow)
        Me.groupBoxLegend.Controls.Add(Me.lblSelectedRow)
        Me.groupBoxLegend.Controls.Add(Me.lblNormalRow)
        Me.groupBoxLegend.Font = New System.Drawing.Font("Muli", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupBoxLegend.Location = New System.Drawing.Point(3, 198)
        Me.groupBoxLegend.Name = "groupBoxLegend"
        Me.groupBoxLegend.Size = New System.Drawing.Size(127, 30)
        Me.groupBoxLegend.TabIndex = 8
        Me.groupBoxLegend.TabStop = False
        Me.groupBoxLegend.Text = "Legend"
        '
        'pnlSelectedRow
        '
        Me.pnlSelectedRow.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlSelectedRow.BackColor = System.Drawing.Color.SeaGreen
        Me.pnlSelectedRow.Location = New System.Drawing.Point(71, 15)
        Me.pnlSelectedRow.Name = "pnlSelectedRow"
        Me.pnlSelectedRow.Size = New System.Drawing.Size(8, 8)
        Me.pnlSelectedRow.TabIndex = 9
        '
        'pnlNormalRow
        '
        Me.pnlNormalRow.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlNormalRow.BackColor = System.Drawing.Color.LightSteelBlue
        Me.pnlNormalRow.Location = New System.Drawing.Point(13, 15)
        Me.pnlNormalRow.Name = "pnlNormalRow"
        Me.pnlNormalRow.Size = New System.Drawing.Size(8, 8)
        Me.pnlNormalRow.TabIndex = 8
        '
        'lblSelectedRow
        '
        Me.lblSelectedRow.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblSelectedRow.Location = New System.Drawing.Point(82, 13)
        Me.lblSelectedRow.Name = "lblSelectedRow"
        Me.lblSelectedRow.Size = New System.Drawing.Size(40, 13)
        Me.lblSelectedRow.TabIndex = 1
        Me.lblSelectedRow.Text = "Selected"
        '
        'lblNormalRow
        '
        Me.lblNormalRow.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblNormalRow.Font = New System.Drawing.Font("Mulish SemiBold", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNormalRow.Location = New System.Drawing.Point(24, 13)
        Me.lblNormalRow.Name = "lblNormalRow"
        Me.lblNormalRow.Size = New System.Drawing.Size(43, 13)
        Me.lblNormalRow.TabIndex = 0
        Me.lblNormalRow.Text = "Unselected"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Muli", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(229, 203)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(70, 25)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Back"
        Me.cmdCancel.UseMnemonic = False
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Muli", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(153, 203)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(70, 25)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseMnemonic = False
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'lblHeader
        '
        Me.lblHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeader.Font = New System.Drawing.Font("Muli", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblHeader.Size = New System.Drawing.Size(320, 29)
        Me.lblHeader.TabIndex = 0
        Me.lblHeader.Text = "Reserving [Resource Name]  - Select People"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gridViewUsers
        '
        Me.gridViewUsers.AllowUserToAddRows = False
        Me.gridViewUsers.AllowUserToDeleteRows = False
        Me.gridViewUsers.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.gridViewUsers.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.gridViewUsers.ColumnHeadersHeight = 18
        Me.gridViewUsers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridViewUsers.ColumnHeadersVisible = False
        Me.gridViewUsers.ColumnIDCaption = Nothing
        Me.gridViewUsers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ContactSys, Me.LastNameFirstName})
        Me.gridViewUsers.ColumnSortingList = Nothing
        Me.gridViewUsers.CopyDataGridViewCell = CopyDataGridViewCellClass1
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Muli", 9.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridViewUsers.DefaultCellStyle = DataGridViewCellStyle1
        Me.gridViewUsers.GridColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.gridViewUsers.Location = New System.Drawing.Point(3, 32)
        Me.gridViewUsers.Name = "gridViewUsers"
        Me.gridViewUsers.ReadOnly = True
        Me.gridViewUsers.RowHeadersVisible = False
        Me.gridViewUsers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridViewUsers.Size = New System.Drawing.Size(296, 164)
        Me.gridViewUsers.TabIndex = 6
        '
        'ContactSys
        '
        Me.ContactSys.HeaderText = "ContactSys"
        Me.ContactSys.Name = "ContactSys"
        Me.ContactSys.ReadOnly = True
        Me.ContactSys.Visible = False
        '
        'LastNameFirstName
        '
        Me.LastNameFirstName.HeaderText = "LastNameFirstName"
        Me.LastNameFirstName.Name = "LastNameFirstName"
        Me.LastNameFirstName.ReadOnly = True
        '
        'frmEventPeople
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = GlobalMessages.Backgrounds.MeetingRoomDisplay
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.groupBoxLegend)
        Me.Controls.Add(Me.gridViewUsers)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmEventPeople"
        Me.Text = "Event People"
        Me.groupBoxLegend.ResumeLayout(False)
        CType(Me.gridViewUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblHeader As Label
    Friend WithEvents cmdCancel As Button
    Friend WithEvents cmdOK As Button
    Private WithEvents bWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents gridViewUsers As MultiSelectGridView
    Friend WithEvents ContactSys As DataGridViewTextBoxColumn
    Friend WithEvents LastNameFirstName As DataGridViewTextBoxColumn
    Private WithEvents groupBoxLegend As GroupBox
    Friend WithEvents pnlSelectedRow As Panel
    Friend WithEvents pnlNormalRow As Panel
    Private WithEvents lblSelectedRow As Label
    Private WithEvents lblNormalRow As Label
End Class
