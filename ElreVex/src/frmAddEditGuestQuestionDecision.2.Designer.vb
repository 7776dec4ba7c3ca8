<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEditGuestQuestionDecision
    Inherits System.Windows.Forms.Form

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
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lblError = New System.Windows.Forms.Label()
        Me.bwLoadCustomColumnOptions = New System.ComponentModel.BackgroundWorker()
        Me.dgvDecisions = New System.Windows.Forms.DataGridView()
        Me.choiceColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nextQuestionColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        CType(Me.dgvDecisions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnCancel.Location = New System.Drawing.Point(211, 203)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(70, 25)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSave.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnSave.Location = New System.Drawing.Point(39, 203)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(82, 25)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "&Save && Close"
        '
        'lblError
        '
        Me.lblError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(10, 6)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(300, 22)
        Me.lblError.TabIndex = 0
        Me.lblError.Text = "Error message"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblError.Visible = False
        '
        'bwLoadCustomColumnOptions
        '
        Me.bwLoadCustomColumnOptions.WorkerReportsProgress = True
        Me.bwLoadCustomColumnOptions.WorkerSupportsCancellation = True
        '
        'dgvDecisions
        '
        Me.dgvDecisions.AllowUserToAddRows = False
        Me.dgvDecisions.AllowUserToDeleteRows = False
        Me.dgvDecisions.AllowUserToOrderColumns = True
        Me.dgvDecisions.AllowUserToResizeRows = False
        Me.dgvDecisions.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.dgvDecisions.BackgroundColor = System.Drawing.Color.White
        Me.dgvDecisions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDecisions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.choiceColumn, Me.nextQuestionColumn})
        Me.dgvDecisions.Location = New System.Drawing.Point(8, 31)
        Me.dgvDecisions.MultiSelect = False
        Me.dgvDecisions.Name = "dgvDecisions"
        Me.dgvDecisions.RowHeadersVisible = False
        Me.dgvDecisions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDecisions.Size = New System.Drawing.Size(304, 166)
        Me.dgvDecisions.TabIndex = 15
        '
        'choiceColumn
        '
        Me.choiceColumn.HeaderText = "User's Choice"
        Me.choiceColumn.Name = "choiceColumn"
        Me.choiceColumn.ReadOnly = True
        Me.choiceColumn.Width = 150
        '
        'nextQuestionColumn
        '
        Me.nextQuestionColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.nextQuestionColumn.HeaderText = "Next Question"
        Me.nextQuestionColumn.Name = "nextQuestionColumn"
        '
        'frmAddEditGuestQuestionDecision
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.dgvDecisions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAddEditGuestQuestionDecision"
        Me.Text = "Define Question Option"
        CType(Me.dgvDecisions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
