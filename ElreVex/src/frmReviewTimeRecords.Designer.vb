<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReviewTimeRecords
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
        Me.lblDateFrom = New System.Windows.Forms.Label()
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.lblDateTo = New System.Windows.Forms.Label()
        Me.btnOneWeek = New System.Windows.Forms.Button()
        Me.btnTwoWeeks = New System.Windows.Forms.Button()
        Me.btnShow = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.lblCounter = New System.Windows.Forms.Label()
        Me.dgvReviewTimeRecord = New ElreVex.CustomGrid.CustomDataGrid()
        CType(Me.dgvReviewTimeRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDateFrom
        '
        Me.lblDateFrom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDateFrom.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateFrom.Location = New System.Drawing.Point(31, 21)
        Me.lblDateFrom.Name = "lblDateFrom"
        Me.lblDateFrom.Size = New System.Drawing.Size(68, 15)
        Me.lblDateFrom.TabIndex = 17
        Me.lblDateFrom.Text = "From Date"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.dtpFromDate.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFromDate.Location = New System.Drawing.Point(104, 21)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(187, 24)
        Me.dtpFromDate.TabIndex = 7
        '
        'dtpToDate
        '
        Me.dtpToDate.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.dtpToDate.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpToDate.Location = New System.Drawing.Point(104, 45)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(187, 24)
        Me.dtpToDate.TabIndex = 8
        '
        'lblDateTo
        '
        Me.lblDateTo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDateTo.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateTo.Location = New System.Drawing.Point(30, 45)
        Me.lblDateTo.Name = "lblDateTo"
        Me.lblDateTo.Size = New System.Drawing.Size(68, 15)
        Me.lblDateTo.TabIndex = 16
        Me.lblDateTo.Text = "To Date"
        '
        'btnOneWeek
        '
        Me.btnOneWeek.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOneWeek.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOneWeek.Location = New System.Drawing.Point(45, 68)
        Me.btnOneWeek.Name = "btnOneWeek"
        Me.btnOneWeek.Size = New System.Drawing.Size(72, 25)
        Me.btnOneWeek.TabIndex = 11
        Me.btnOneWeek.Text = "One Week"
        '
        'btnTwoWeeks
        '
        Me.btnTwoWeeks.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnTwoWeeks.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTwoWeeks.Location = New System.Drawing.Point(124, 68)
        Me.btnTwoWeeks.Name = "btnTwoWeeks"
        Me.btnTwoWeeks.Size = New System.Drawing.Size(72, 25)
        Me.btnTwoWeeks.TabIndex = 12
        Me.btnTwoWeeks.Text = "Two Weeks"
        '
        'btnShow
        '
        Me.btnShow.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnShow.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShow.Location = New System.Drawing.Point(203, 68)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.Size = New System.Drawing.Size(72, 25)
        Me.btnShow.TabIndex = 13
        Me.btnShow.Text = "Show"
        '
        'btnBack
        '
        Me.btnBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnBack.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Location = New System.Drawing.Point(124, 209)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(72, 25)
        Me.btnBack.TabIndex = 14
        Me.btnBack.Text = "Back"
        '
        'lblCounter
        '
        Me.lblCounter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblCounter.Location = New System.Drawing.Point(273, 0)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Size = New System.Drawing.Size(41, 18)
        Me.lblCounter.TabIndex = 0
        Me.lblCounter.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'dgvReviewTimeRecord
        '
        Me.dgvReviewTimeRecord.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.dgvReviewTimeRecord.BackgroundColor = System.Drawing.Color.White
        Me.dgvReviewTimeRecord.CaptionFont = New System.Drawing.Font("Mulish", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvReviewTimeRecord.DataMember = ""
        Me.dgvReviewTimeRecord.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvReviewTimeRecord.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvReviewTimeRecord.Location = New System.Drawing.Point(3, 97)
        Me.dgvReviewTimeRecord.Name = "dgvReviewTimeRecord"
        Me.dgvReviewTimeRecord.RowHeadersVisible = False
        Me.dgvReviewTimeRecord.SelectionBackColor = System.Drawing.Color.White
        Me.dgvReviewTimeRecord.Size = New System.Drawing.Size(315, 106)
        Me.dgvReviewTimeRecord.TabIndex = 15
        '
        'frmReviewTimeRecords
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = GlobalMessages.Backgrounds.StatusboardDetails
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblCounter)
        Me.Controls.Add(Me.dgvReviewTimeRecord)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnShow)
        Me.Controls.Add(Me.btnTwoWeeks)
        Me.Controls.Add(Me.btnOneWeek)
        Me.Controls.Add(Me.lblDateTo)
        Me.Controls.Add(Me.dtpToDate)
        Me.Controls.Add(Me.dtpFromDate)
        Me.Controls.Add(Me.lblDateFrom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmReviewTimeRecords"
        Me.Text = "Review Time Records"
        CType(Me.dgvReviewTimeRecord, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDateFrom As System.Windows.Forms.Label
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDateTo As System.Windows.Forms.Label
    Friend WithEvents btnOneWeek As System.Windows.Forms.Button
    Friend WithEvents btnTwoWeeks As System.Windows.Forms.Button
    Friend WithEvents btnShow As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents dgvReviewTimeRecord As CustomGrid.CustomDataGrid
    Friend WithEvents lblCounter As System.Windows.Forms.Label
End Class
