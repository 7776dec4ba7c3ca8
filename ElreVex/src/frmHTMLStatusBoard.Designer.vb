<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHTMLStatusBoard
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
        Me.bwLoadData = New System.ComponentModel.BackgroundWorker()
        Me.btnHTMLDeveloper = New System.Windows.Forms.Button()
        Me.bwRefreshWorker = New System.ComponentModel.BackgroundWorker()
        Me.btnExitBoard = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'bwLoadData
        '
        Me.bwLoadData.WorkerReportsProgress = True
        Me.bwLoadData.WorkerSupportsCancellation = True
        '
        'btnHTMLDeveloper
        '
        Me.btnHTMLDeveloper.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHTMLDeveloper.Location = New System.Drawing.Point(197, 220)
        Me.btnHTMLDeveloper.Name = "btnHTMLDeveloper"
        Me.btnHTMLDeveloper.Size = New System.Drawing.Size(162, 43)
        Me.btnHTMLDeveloper.TabIndex = 1
        Me.btnHTMLDeveloper.Text = "Open Developer Console"
        Me.btnHTMLDeveloper.UseVisualStyleBackColor = True
        Me.btnHTMLDeveloper.Visible = False
        '
        'bwRefreshWorker
        '
        '
        'btnExitBoard
        '
        Me.btnExitBoard.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExitBoard.Location = New System.Drawing.Point(106, 220)
        Me.btnExitBoard.Name = "btnExitBoard"
        Me.btnExitBoard.Size = New System.Drawing.Size(84, 43)
        Me.btnExitBoard.TabIndex = 2
        Me.btnExitBoard.Text = "Exit Board"
        Me.btnExitBoard.UseVisualStyleBackColor = True
        Me.btnExitBoard.Visible = False
        '
        'frmHTMLStatusBoard
        '
        Me.AcceptButton = Me.btnHTMLDeveloper
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(373, 277)
        Me.Controls.Add(Me.btnExitBoard)
        Me.Controls.Add(Me.btnHTMLDeveloper)
        Me.Font = New System.Drawing.Font("Mulish SemiBold", 8.249999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmHTMLStatusBoard"
        Me.Text = "frmHTMLStatusBoard"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents bwLoadData As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnHTMLDeveloper As System.Windows.Forms.Button
    Friend WithEvents bwRefreshWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnExitBoard As System.Windows.Forms.Button
End Class
