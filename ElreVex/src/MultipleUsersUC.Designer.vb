<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MultipleUsersUC
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.tlvUsers = New HelperLibrary.TreeList.TreeListView()
		Me.bWorker = New System.ComponentModel.BackgroundWorker()
		CType(Me.tlvUsers, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'tlvUsers
		'
		Me.tlvUsers.AllowColumnReorder = False
		Me.tlvUsers.Dock = System.Windows.Forms.DockStyle.Fill
		Me.tlvUsers.FitToPageWidth = False
		Me.tlvUsers.Images = Nothing
		Me.tlvUsers.IsPrintFooter = True
		Me.tlvUsers.Location = New System.Drawing.Point(0, 0)
		Me.tlvUsers.Name = "tlvUsers"
		Me.tlvUsers.PageOrientation = HelperLibrary.PrintPageOrientation.Portrait
		Me.tlvUsers.PrintAllRows = True
		Me.tlvUsers.PrintTitle = ""
		Me.tlvUsers.PrintWithDisplayedRowHeight = False
		Me.tlvUsers.RowOptions.ItemHeight = 35
		Me.tlvUsers.Size = New System.Drawing.Size(252, 199)
		Me.tlvUsers.TabIndex = 11
		'
		'bWorker
		'
		Me.bWorker.WorkerSupportsCancellation = True
		'
		'MultipleUsersUC
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.tlvUsers)
		Me.Name = "MultipleUsersUC"
		Me.Size = New System.Drawing.Size(252, 199)
		CType(Me.tlvUsers, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents tlvUsers As HelperLibrary.TreeList.TreeListView
	Private WithEvents bWorker As System.ComponentModel.BackgroundWorker

End Class
