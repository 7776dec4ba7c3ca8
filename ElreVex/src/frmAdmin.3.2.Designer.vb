Partial Class frmAdmin
    Inherits frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLabels.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvLabels.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLabels.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvLabels.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLabels.Location = New System.Drawing.Point(0, 25)
        Me.dgvLabels.MultiSelect = False
        Me.dgvLabels.Name = "dgvLabels"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLabels.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvLabels.RowHeadersVisible = False
        Me.dgvLabels.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLabels.Size = New System.Drawing.Size(303, 114)
        Me.dgvLabels.TabIndex = 1
        '
        'PanelFilterLabels
        '
        Me.PanelFilterLabels.Controls.Add(Me.btnResetStyleLabels)
        Me.PanelFilterLabels.Controls.Add(Me.btnApplyStyleLabels)
        Me.PanelFilterLabels.Controls.Add(Me.txtSearchLabels)
        Me.PanelFilterLabels.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFilterLabels.Location = New System.Drawing.Point(0, 0)
        Me.PanelFilterLabels.Name = "PanelFilterLabels"
        Me.PanelFilterLabels.Size = New System.Drawing.Size(303, 25)
        Me.PanelFilterLabels.TabIndex = 0
        '
        'btnResetStyleLabels
        '
        Me.btnResetStyleLabels.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetStyleLabels.BackColor = System.Drawing.Color.White
        Me.btnResetStyleLabels.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnResetStyleLabels.Location = New System.Drawing.Point(86, 3)
        Me.btnResetStyleLabels.Name = "btnResetStyleLabels"
        Me.btnResetStyleLabels.Size = New System.Drawing.Size(106, 19)
        Me.btnResetStyleLabels.TabIndex = 3
        Me.btnResetStyleLabels.Text = "Apply Default Style"
        Me.btnResetStyleLabels.UseVisualStyleBackColor = False
        '
        'btnApplyStyleLabels
        '
        Me.btnApplyStyleLabels.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplyStyleLabels.BackColor = System.Drawing.Color.White
        Me.btnApplyStyleLabels.Enabled = False
        Me.btnApplyStyleLabels.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnApplyStyleLabels.Location = New System.Drawing.Point(193, 3)
        Me.btnApplyStyleLabels.Name = "btnApplyStyleLabels"
        Me.btnApplyStyleLabels.Size = New System.Drawing.Size(106, 19)
        Me.btnApplyStyleLabels.TabIndex = 2
        Me.btnApplyStyleLabels.Text = "Apply Selected Setting To All "
        Me.btnApplyStyleLabels.UseVisualStyleBackColor = False
        '
        'txtSearchLabels
        '
        Me.txtSearchLabels.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtSearchLabels.Location = New System.Drawing.Point(3, 5)
        Me.txtSearchLabels.Name = "txtSearchLabels"
        Me.txtSearchLabels.Size = New System.Drawing.Size(81, 20)
        Me.txtSearchLabels.TabIndex = 0
        Me.txtSearchLabels.Text = "Search Labels"
        '
        'TabPageButtons
        '
        Me.TabPageButtons.Controls.Add(Me.dgvButtons)
        Me.TabPageButtons.Controls.Add(Me.PanelFilterButtons)
        Me.TabPageButtons.Location = New System.Drawing.Point(4, 22)
        Me.TabPageButtons.Name = "TabPageButtons"
        Me.TabPageButtons.Size = New System.Drawing.Size(303, 139)
        Me.TabPageButtons.TabIndex = 1
        Me.TabPageButtons.Text = "Buttons"
        Me.TabPageButtons.UseVisualStyleBackColor = True
        '
        'dgvButtons
        '
        Me.dgvButtons.AllowUserToAddRows = False
        Me.dgvButtons.AllowUserToDeleteRows = False
        Me.dgvButtons.AllowUserToOrderColumns = True
        Me.dgvButtons.AllowUserToResizeRows = False
        Me.dgvButtons.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvButtons.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvButtons.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvButtons.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvButtons.Location = New System.Drawing.Point(0, 25)
        Me.dgvButtons.MultiSelect = False
        Me.dgvButtons.Name = "dgvButtons"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvButtons.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvButtons.RowHeadersVisible = False
        Me.dgvButtons.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvButtons.Size = New System.Drawing.Size(303, 114)
        Me.dgvButtons.TabIndex = 3
        '
        'PanelFilterButtons
        '
        Me.PanelFilterButtons.Controls.Add(Me.btnResetStyleButtons)
        Me.PanelFilterButtons.Controls.Add(Me.btnApplyStyleButtons)
        Me.PanelFilterButtons.Controls.Add(Me.txtSearchButtons)
        Me.PanelFilterButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFilterButtons.Location = New System.Drawing.Point(0, 0)
        Me.PanelFilterButtons.Name = "PanelFilterButtons"
        Me.PanelFilterButtons.Size = New System.Drawing.Size(303, 25)
        Me.PanelFilterButtons.TabIndex = 2
        '
        'btnResetStyleButtons
        '
        Me.btnResetStyleButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetStyleButtons.BackColor = System.Drawing.Color.White
        Me.btnResetStyleButtons.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnResetStyleButtons.Location = New System.Drawing.Point(89, 3)
        Me.btnResetStyleButtons.Name = "btnResetStyleButtons"
        Me.btnResetStyleButtons.Size = New System.Drawing.Size(106, 19)
        Me.btnResetStyleButtons.TabIndex = 6
        Me.btnResetStyleButtons.Text = "Apply Default Style"
        Me.btnResetStyleButtons.UseVisualStyleBackColor = False
        '
        'btnApplyStyleButtons
        '
        Me.btnApplyStyleButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplyStyleButtons.BackColor = System.Drawing.Color.White
        Me.btnApplyStyleButtons.Enabled = False
        Me.btnApplyStyleButtons.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnApplyStyleButtons.Location = New System.Drawing.Point(196, 3)
        Me.btnApplyStyleButtons.Name = "btnApplyStyleButtons"
        Me.btnApplyStyleButtons.Size = New System.Drawing.Size(106, 19)
        Me.btnApplyStyleButtons.TabIndex = 5
        Me.btnApplyStyleButtons.Text = "Apply Selected Setting To All "
        Me.btnApplyStyleButtons.UseVisualStyleBackColor = False
        '
        'txtSearchButtons
        '
        Me.txtSearchButtons.AcceptsReturn = True
        Me.txtSearchButtons.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtSearchButtons.Location = New System.Drawing.Point(3, 5)
        Me.txtSearchButtons.Name = "txtSearchButtons"
        Me.txtSearchButtons.Size = New System.Drawing.Size(81, 20)
        Me.txtSearchButtons.TabIndex = 4
        Me.txtSearchButtons.Text = "Search Buttons"
        '
        'TabPageTextBoxes
        '
        Me.TabPageTextBoxes.Controls.Add(Me.dgvTextBoxes)
        Me.TabPageTextBoxes.Controls.Add(Me.Panel3)
        Me.TabPageTextBoxes.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTextBoxes.Name = "TabPageTextBoxes"
        Me.TabPageTextBoxes.Size = New System.Drawing.Size(303, 139)
        Me.TabPageTextBoxes.TabIndex = 4
        Me.TabPageTextBoxes.Text = "TextBoxes"
        Me.TabPageTextBoxes.UseVisualStyleBackColor = True
        '
        'dgvTextBoxes
        '
        Me.dgvTextBoxes.AllowUserToAddRows = False
        Me.dgvTextBoxes.AllowUserToDeleteRows = False
        Me.dgvTextBoxes.AllowUserToOrderColumns = True
        Me.dgvTextBoxes.AllowUserToResizeRows = False
        Me.dgvTextBoxes.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTextBoxes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvTextBoxes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTextBoxes.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvTextBoxes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvTextBoxes.Location = New System.Drawing.Point(0, 25)
        Me.dgvTextBoxes.MultiSelect = False
        Me.dgvTextBoxes.Name = "dgvTextBoxes"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTextBoxes.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvTextBoxes.RowHeadersVisible = False
        Me.dgvTextBoxes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTextBoxes.Size = New System.Drawing.Size(303, 114)
        Me.dgvTextBoxes.TabIndex = 5
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtSearchTextBoxes)
        Me.Panel3.Controls.Add(Me.btnResetStyleTextBoxes)
        Me.Panel3.Controls.Add(Me.btnApplyStyleTextBoxes)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(303, 25)
        Me.Panel3.TabIndex = 4
        '
        'txtSearchTextBoxes
        '
        Me.txtSearchTextBoxes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtSearchTextBoxes.Location = New System.Drawing.Point(3, 5)
        Me.txtSearchTextBoxes.Name = "txtSearchTextBoxes"
        Me.txtSearchTextBoxes.Size = New System.Drawing.Size(81, 20)
        Me.txtSearchTextBoxes.TabIndex = 7
        Me.txtSearchTextBoxes.Text = "Search TextBoxes"
        '
        'btnResetStyleTextBoxes
        '
        Me.btnResetStyleTextBoxes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetStyleTextBoxes.BackColor = System.Drawing.Color.White
        Me.btnResetStyleTextBoxes.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnResetStyleTextBoxes.Location = New System.Drawing.Point(86, 3)
        Me.btnResetStyleTextBoxes.Name = "btnResetStyleTextBoxes"
        Me.btnResetStyleTextBoxes.Size = New System.Drawing.Size(106, 19)
        Me.btnResetStyleTextBoxes.TabIndex = 6
        Me.btnResetStyleTextBoxes.Text = "Apply Default Style"
        Me.btnResetStyleTextBoxes.UseVisualStyleBackColor = False
        '
        'btnApplyStyleTextBoxes
        '
        Me.btnApplyStyleTextBoxes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplyStyleTextBoxes.BackColor = System.Drawing.Color.White
        Me.btnApplyStyleTextBoxes.Enabled = False
        Me.btnApplyStyleTextBoxes.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnApplyStyleTextBoxes.Location = New System.Drawing.Point(193, 3)
        Me.btnApplyStyleTextBoxes.Name = "btnApplyStyleTextBoxes"
        Me.btnApplyStyleTextBoxes.Size = New System.Drawing.Size(106, 19)
        Me.btnApplyStyleTextBoxes.TabIndex = 5
        Me.btnApplyStyleTextBoxes.Text = "Apply Selected Setting To All "
        Me.btnApplyStyleTextBoxes.UseVisualStyleBackColor = False
        '
        'TabPageControls
        '
        Me.TabPageControls.Controls.Add(Me.dgvCustomControls)
        Me.TabPageControls.Controls.Add(Me.Panel4)
        Me.TabPageControls.Location = New System.Drawing.Point(4, 22)
        Me.TabPageControls.Name = "TabPageControls"
        Me.TabPageControls.Size = New System.Drawing.Size(303, 139)
        Me.TabPageControls.TabIndex = 5
        Me.TabPageControls.Text = "Controls"
        Me.TabPageControls.UseVisualStyleBackColor = True
        '
        'dgvCustomControls
        '
        Me.dgvCustomControls.AllowUserToAddRows = False
        Me.dgvCustomControls.AllowUserToDeleteRows = False
        Me.dgvCustomControls.AllowUserToOrderColumns = True
        Me.dgvCustomControls.AllowUserToResizeRows = False
        Me.dgvCustomControls.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCustomControls.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvCustomControls.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCustomControls.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgvCustomControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCustomControls.Location = New System.Drawing.Point(0, 25)
        Me.dgvCustomControls.MultiSelect = False
        Me.dgvCustomControls.Name = "dgvCustomControls"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCustomControls.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvCustomControls.RowHeadersVisible = False
        Me.dgvCustomControls.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCustomControls.Size = New System.Drawing.Size(303, 114)
        Me.dgvCustomControls.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txtSearchCustomControls)
        Me.Panel4.Controls.Add(Me.btnResetStyleCustomControls)
        Me.Panel4.Controls.Add(Me.btnApplyStyleCustomControls)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(303, 25)
        Me.Panel4.TabIndex = 0
        '
        'txtSearchCustomControls
        '
        Me.txtSearchCustomControls.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtSearchCustomControls.Location = New System.Drawing.Point(3, 5)
        Me.txtSearchCustomControls.Name = "txtSearchCustomControls"
        Me.txtSearchCustomControls.Size = New System.Drawing.Size(81, 20)
        Me.txtSearchCustomControls.TabIndex = 0
        Me.txtSearchCustomControls.Text = "Search Controls"
        '
        'btnResetStyleCustomControls
        '
        Me.btnResetStyleCustomControls.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetStyleCustomControls.BackColor = System.Drawing.Color.White
        Me.btnResetStyleCustomControls.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnResetStyleCustomControls.Location = New System.Drawing.Point(86, 3)
        Me.btnResetStyleCustomControls.Name = "btnResetStyleCustomControls"
        Me.btnResetStyleCustomControls.Size = New System.Drawing.Size(106, 19)
        Me.btnResetStyleCustomControls.TabIndex = 1
        Me.btnResetStyleCustomControls.Text = "Apply Default Style"
        Me.btnResetStyleCustomControls.UseVisualStyleBackColor = False
        '
        'btnApplyStyleCustomControls
        '
        Me.btnApplyStyleCustomControls.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplyStyleCustomControls.BackColor = System.Drawing.Color.White
        Me.btnApplyStyleCustomControls.Enabled = False
        Me.btnApplyStyleCustomControls.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.btnApplyStyleCustomControls.Location = New System.Drawing.Point(193, 3)
        Me.btnApplyStyleCustomControls.Name = "btnApplyStyleCustomControls"
        Me.btnApplyStyleCustomControls.Size = New System.Drawing.Size(106, 19)
        Me.btnApplyStyleCustomControls.TabIndex = 2
        Me.btnApplyStyleCustomControls.Text = "Apply Selected Setting To All "
        Me.btnApplyStyleCustomControls.UseVisualStyleBackColor = False
        '
        'TabPagePrompts
        '
        Me.TabPagePrompts.Controls.Add(Me.dgvPopups)
        Me.TabPagePrompts.Controls.Add(Me.Panel5)
        Me.TabPagePrompts.Location = New System.Drawing.Point(4, 22)
        Me.TabPagePrompts.Name = "TabPagePrompts"
        Me.TabPagePrompts.Size = New System.Drawing.Size(303, 139)
        Me.TabPagePrompts.TabIndex = 2
        Me.TabPagePrompts.Text = "Popups"
        Me.TabPagePrompts.UseVisualStyleBackColor = True
        '
        'dgvPopups
        '
        Me.dgvPopups.AllowUserToAddRows = False
        Me.dgvPopups.AllowUserToDeleteRows = False
        Me.dgvPopups.AllowUserToOrderColumns = True
        Me.dgvPopups.AllowUserToResizeRows = False
        Me.dgvPopups.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPopups.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvPopups.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPopups.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgvPopups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvPopups.Location = New System.Drawing.Point(0, 25)
        Me.dgvPopups.MultiSelect = False
        Me.dgvPopups.Name = "dgvPopups"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPopups.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvPopups.RowHeadersVisible = False
        Me.dgvPopups.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPopups.Size = New System.Drawing.Size(303, 114)
        Me.dgvPopups.TabIndex = 1
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txtSearchPopups)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(303, 25)
        Me.Panel5.TabIndex = 0
        '
        'txtSearchPopups
        '
        Me.txtSearchPopups.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtSearchPopups.Location = New System.Drawing.Point(3, 5)
        Me.txtSearchPopups.Name = "txtSearchPopups"
        Me.txtSearchPopups.Size = New System.Drawing.Size(81, 20)
        Me.txtSearchPopups.TabIndex = 0
        Me.txtSearchPopups.Text = "Search Popups"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdSave.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdSave.Location = New System.Drawing.Point(165, 214)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(74, 25)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "Save"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdCancel.Location = New System.Drawing.Point(245, 214)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(74, 25)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdRegister
        '
        Me.cmdRegister.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdRegister.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdRegister.Location = New System.Drawing.Point(85, 214)
        Me.cmdRegister.Name = "cmdRegister"
        Me.cmdRegister.Size = New System.Drawing.Size(74, 25)
        Me.cmdRegister.TabIndex = 4
        Me.cmdRegister.Text = "Register"
        '
        'cmdExitApplication
        '
        Me.cmdExitApplication.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdExitApplication.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdExitApplication.Location = New System.Drawing.Point(5, 214)
        Me.cmdExitApplication.Name = "cmdExitApplication"
        Me.cmdExitApplication.Size = New System.Drawing.Size(74, 25)
        Me.cmdExitApplication.TabIndex = 3
        Me.cmdExitApplication.Text = "Exit App"
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblVersion.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblVersion.Location = New System.Drawing.Point(6, 195)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(117, 16)
        Me.lblVersion.TabIndex = 5
        Me.lblVersion.Text = "Version: 9.0.0"
        '
        'bwLoadTabSettings
        '
        Me.bwLoadTabSettings.WorkerReportsProgress = True
        Me.bwLoadTabSettings.WorkerSupportsCancellation = True
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblMessage.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblMessage.ForeColor = System.Drawing.Color.Black
        Me.lblMessage.Location = New System.Drawing.Point(0, -20)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(319, 19)
        Me.lblMessage.TabIndex = 15
        Me.lblMessage.Text = "Loading..."
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmAdmin
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.cmdRegister)
        Me.Controls.Add(Me.cmdExitApplication)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.tabAdmin)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAdmin"
        Me.Text = "Admin"
        Me.tabAdmin.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGeneral.PerformLayout()
        Me.tabOptions.ResumeLayout(False)
        Me.TabScreenLocking.ResumeLayout(False)
        Me.TabScreenLocking.PerformLayout()
        Me.tabStatus.ResumeLayout(False)
        Me.tabStatus.PerformLayout()
        Me.tabComms.ResumeLayout(False)
        Me.tabComms.PerformLayout()
        CType(Me.nudQuickMessageDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.tabFingerPrint.ResumeLayout(False)
        Me.pnlFingerprintSetting.ResumeLayout(False)
        Me.pnlFingerprintSetting.PerformLayout()
        Me.tabDoorControl.ResumeLayout(False)
        Me.tabDoorControl.PerformLayout()
        Me.TabDriverLicenseReader.ResumeLayout(False)
        Me.tabCamera.ResumeLayout(False)
        Me.tabCamera.PerformLayout()
        CType(Me.numTimeBetweenPics, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNumberOfPics, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabViews.ResumeLayout(False)
        Me.tabViews.PerformLayout()
        Me.tabStatusButtons.ResumeLayout(False)
        Me.tabReturningButtons.ResumeLayout(False)
        Me.TabVisitorManagement.ResumeLayout(False)
        Me.TabControlVisitor.ResumeLayout(False)
        Me.tabGuests.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.tabGuestAdvancedOptions.ResumeLayout(False)
        Me.tabGuestAdvancedOptions.PerformLayout()
        CType(Me.nudMinSearchChars, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAlerts.ResumeLayout(False)
        Me.tabAlerts.PerformLayout()
        Me.tabGuestQuestions.ResumeLayout(False)
        Me.tabGuestQuestions.PerformLayout()
        Me.tabBadgeAssign.ResumeLayout(False)
        Me.tabLabelPrinting.ResumeLayout(False)
        Me.tabLabelPrinting.PerformLayout()
        CType(Me.dgvTemplateFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabIDScanner.ResumeLayout(False)
        Me.tabIDScanner.PerformLayout()
        Me.tabLanguages.ResumeLayout(False)
        Me.tabLanguages.PerformLayout()
        Me.tabSummaryPage.ResumeLayout(False)
        Me.tabSummaryPage.PerformLayout()
        Me.tabResources.ResumeLayout(False)
        Me.tabResources.PerformLayout()
        Me.TabCustomTexts.ResumeLayout(False)
        Me.TabControlCustomTexts.ResumeLayout(False)
        Me.TabPageGeneral.ResumeLayout(False)
        CType(Me.dgvBackgrounds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.TabPageLabels.ResumeLayout(False)
        CType(Me.dgvLabels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFilterLabels.ResumeLayout(False)
        Me.PanelFilterLabels.PerformLayout()
        Me.TabPageButtons.ResumeLayout(False)
        CType(Me.dgvButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFilterButtons.ResumeLayout(False)
        Me.PanelFilterButtons.PerformLayout()
        Me.TabPageTextBoxes.ResumeLayout(False)
        CType(Me.dgvTextBoxes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TabPageControls.ResumeLayout(False)
        CType(Me.dgvCustomControls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TabPagePrompts.ResumeLayout(False)
        CType(Me.dgvPopups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
