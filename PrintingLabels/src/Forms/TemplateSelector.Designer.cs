namespace PrintingLabels.Forms
{
	partial class TemplateSelector
	{
		private System.ComponentModel.IContainer components = null;
		private System.Windows.Forms.Button btnShowPreview;
		private DevExpress.XtraEditors.ListBoxControl lbReportList;
		private System.Windows.Forms.Button btnShowDesigner;
		private System.Windows.Forms.Button btnImport;
		private System.Windows.Forms.Button btnDelete;
		private System.Windows.Forms.Button btnExport;
		private System.Windows.Forms.Button btnCancel;

		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(TemplateSelector));
			this.btnShowPreview = new System.Windows.Forms.Button();
			this.lbReportList = new DevExpress.XtraEditors.ListBoxControl();
			this.btnShowDesigner = new System.Windows.Forms.Button();
			this.btnImport = new System.Windows.Forms.Button();
			this.btnDelete = new System.Windows.Forms.Button();
			this.btnExport = new System.Windows.Forms.Button();
			this.btnCancel = new System.Windows.Forms.Button();
			((System.ComponentModel.ISupportInitialize)(this.lbReportList)).BeginInit();
			this.SuspendLayout();
			// 
			// btnShowPreview
			// 
			this.btnShowPreview.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.btnShowPreview.BackColor = System.Drawing.Color.FromArgb(26, 65, 115);
			this.btnShowPreview.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.btnShowPreview.Font = new System.Drawing.Font("Muli", 9.5F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btnShowPreview.ForeColor = System.Drawing.Color.White;
			this.btnShowPreview.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnShowPreview.Location = new System.Drawing.Point(516, 335);
			this.btnShowPreview.Name = "btnShowPreview";
			this.btnShowPreview.Padding = new System.Windows.Forms.Padding(7, 3, 3, 5);
			this.btnShowPreview.Size = new System.Drawing.Size(109, 34);
			this.btnShowPreview.TabIndex = 0;
			this.btnShowPreview.Text = " Pre&view";
			this.btnShowPreview.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnShowPreview.UseVisualStyleBackColor = false;
			this.btnShowPreview.Click += new System.EventHandler(this.btnShowPreview_Click);
			// 
			// lbReportList
			// 
			this.lbReportList.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
			this.lbReportList.Appearance.Font = new System.Drawing.Font("Muli", 10.25F);
			this.lbReportList.Appearance.Options.UseFont = true;
			this.lbReportList.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
			this.lbReportList.ItemAutoHeight = true;
			this.lbReportList.ItemHeight = 20;
			this.lbReportList.ItemPadding = new System.Windows.Forms.Padding(11, 5, 0, 4);
			this.lbReportList.Items.AddRange(new object[] {
			"Label Template Object"});
			this.lbReportList.Location = new System.Drawing.Point(11, 20);
			this.lbReportList.MinimumSize = new System.Drawing.Size(716, 290);
			this.lbReportList.Name = "lbReportList";
			this.lbReportList.Padding = new System.Windows.Forms.Padding(11, 0, 0, 0);
			this.lbReportList.Size = new System.Drawing.Size(727, 290);
			this.lbReportList.TabIndex = 1;
			this.lbReportList.MouseDoubleClick += new System.Windows.Forms.MouseEventHandler(this.lbReportList_MouseDoubleClick);
			// 
			// btnShowDesigner
			// 
			this.btnShowDesigner.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.btnShowDesigner.BackColor = System.Drawing.Color.FromArgb(253, 183, 0);
			this.btnShowDesigner.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.btnShowDesigner.Font = new System.Drawing.Font("Muli", 9.2F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btnShowDesigner.ForeColor = System.Drawing.Color.White;
			this.btnShowDesigner.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnShowDesigner.Location = new System.Drawing.Point(11, 335);
			this.btnShowDesigner.Name = "btnShowDesigner";
			this.btnShowDesigner.Padding = new System.Windows.Forms.Padding(3);
			this.btnShowDesigner.Size = new System.Drawing.Size(109, 34);
			this.btnShowDesigner.TabIndex = 2;
			this.btnShowDesigner.Text = "  Designe&r";
			this.btnShowDesigner.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnShowDesigner.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnShowDesigner.UseVisualStyleBackColor = false;
			this.btnShowDesigner.Click += new System.EventHandler(this.btnShowDesigner_Click);
			// 
			// btnImport
			// 
			this.btnImport.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.btnImport.BackColor = System.Drawing.Color.FromArgb(26, 65, 115);
			this.btnImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.btnImport.Font = new System.Drawing.Font("Muli", 9.5F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btnImport.ForeColor = System.Drawing.Color.White;
			this.btnImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnImport.Location = new System.Drawing.Point(241, 335);
			this.btnImport.Name = "btnImport";
			this.btnImport.Padding = new System.Windows.Forms.Padding(7, 3, 10, 3);
			this.btnImport.Size = new System.Drawing.Size(109, 34);
			this.btnImport.TabIndex = 3;
			this.btnImport.Text = "    &Import";
			this.btnImport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnImport.UseVisualStyleBackColor = false;
			this.btnImport.Click += new System.EventHandler(this.btnImport_Click);
			// 
			// btnDelete
			// 
			this.btnDelete.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.btnDelete.BackColor = System.Drawing.Color.FromArgb(166, 47, 40);
			this.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.btnDelete.Font = new System.Drawing.Font("Muli", 9.5F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btnDelete.ForeColor = System.Drawing.Color.White;
			this.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnDelete.Location = new System.Drawing.Point(126, 335);
			this.btnDelete.Name = "btnDelete";
			this.btnDelete.Padding = new System.Windows.Forms.Padding(7, 3, 10, 3);
			this.btnDelete.Size = new System.Drawing.Size(109, 34);
			this.btnDelete.TabIndex = 4;
			this.btnDelete.Text = "   Delete";
			this.btnDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnDelete.UseVisualStyleBackColor = false;
			this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
			// 
			// btnExport
			// 
			this.btnExport.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.btnExport.BackColor = System.Drawing.Color.FromArgb(26, 65, 115);
			this.btnExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.btnExport.Font = new System.Drawing.Font("Muli", 9.5F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btnExport.ForeColor = System.Drawing.Color.White;
			this.btnExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnExport.Location = new System.Drawing.Point(356, 335);
			this.btnExport.Name = "btnExport";
			this.btnExport.Padding = new System.Windows.Forms.Padding(7, 3, 10, 3);
			this.btnExport.Size = new System.Drawing.Size(109, 34);
			this.btnExport.TabIndex = 5;
			this.btnExport.Text = "   Export";
			this.btnExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnExport.UseVisualStyleBackColor = false;
			this.btnExport.Click += new System.EventHandler(this.btnExport_Click);
			// 
			// btnCancel
			// 
			this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.btnCancel.BackColor = System.Drawing.Color.FromArgb(153, 156, 167);
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.btnCancel.Font = new System.Drawing.Font("Muli", 9.5F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btnCancel.ForeColor = System.Drawing.Color.White;
			this.btnCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter;
			this.btnCancel.Location = new System.Drawing.Point(631, 335);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Padding = new System.Windows.Forms.Padding(0, 3, 3, 5);
			this.btnCancel.Size = new System.Drawing.Size(109, 34);
			this.btnCancel.TabIndex = 6;
			this.btnCancel.Text = "  Cancel";
			this.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnCancel.UseVisualStyleBackColor = false;
			// 
			// TemplateSelector
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 18F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange;
			this.BackColor = System.Drawing.Color.FromArgb(241, 240, 240);
			this.CancelButton = this.btnCancel;
			this.ClientSize = new System.Drawing.Size(752, 390);
			this.Controls.Add(this.btnCancel);
			this.Controls.Add(this.btnExport);
			this.Controls.Add(this.btnDelete);
			this.Controls.Add(this.btnImport);
			this.Controls.Add(this.btnShowDesigner);
			this.Controls.Add(this.btnShowPreview);
			this.Controls.Add(this.lbReportList);
			this.Font = new System.Drawing.Font("Muli", 9.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(768, 429);
			this.Name = "TemplateSelector";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "  Template Selector";
			this.Load += new System.EventHandler(this.TemplateSelector_Load);
			((System.ComponentModel.ISupportInitialize)(this.lbReportList)).EndInit();
			this.ResumeLayout(false);
		}
	}
}
