<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FaceSyncDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.progBarFaceSync = New System.Windows.Forms.ProgressBar()
        Me.lblFaceScannerStatus = New System.Windows.Forms.Label()
        Me.bwFaceSync = New System.ComponentModel.BackgroundWorker()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.bwGetUserList = New System.ComponentModel.BackgroundWorker()
        Me.bwGetBiometrics = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'progBarFaceSync
        '
        Me.progBarFaceSync.Location = New System.Drawing.Point(74, 137)
        Me.progBarFaceSync.Name = "progBarFaceSync"
        Me.progBarFaceSync.Size = New System.Drawing.Size(167, 23)
        Me.progBarFaceSync.TabIndex = 0
        '
        'lblFaceScannerStatus
        '
        Me.lblFaceScannerStatus.AutoSize = True
        Me.lblFaceScannerStatus.Location = New System.Drawing.Point(74, 106)
        Me.lblFaceScannerStatus.Name = "lblFaceScannerStatus"
        Me.lblFaceScannerStatus.Size = New System.Drawing.Size(111, 13)
        Me.lblFaceScannerStatus.TabIndex = 1
        Me.lblFaceScannerStatus.Text = "lblFaceScannerStatus"
        '
        'bwFaceSync
        '
        Me.bwFaceSync.WorkerReportsProgress = True
        Me.bwFaceSync.WorkerSupportsCancellation = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(186, 182)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'bwGetUserList
        '
        '
        'bwGetBiometrics
        '
        '
        'FaceSyncDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblFaceScannerStatus)
        Me.Controls.Add(Me.progBarFaceSync)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FaceSyncDialog"
        Me.Text = "FaceSyncDialog"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents progBarFaceSync As System.Windows.Forms.ProgressBar
    Friend WithEvents lblFaceScannerStatus As System.Windows.Forms.Label
    Friend WithEvents bwFaceSync As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents bwGetUserList As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwGetBiometrics As System.ComponentModel.BackgroundWorker
End Class
