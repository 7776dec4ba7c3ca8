<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatusBoard
    Inherits ElreVex.frmBase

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
        Me.components = New System.ComponentModel.Container()
        Me.ucStatusBoard = New ElreVex.StatusBoardUC()
        Me.lblMarquee = New System.Windows.Forms.Label()
        Me.tmrRefreshData = New System.Windows.Forms.Timer(Me.components)
        Me.tmrMarqueeScrolling = New System.Windows.Forms.Timer(Me.components)
        Me.bwLoadData = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'ucStatusBoard
        '
        Me.ucStatusBoard.BackColor = System.Drawing.Color.Transparent
        Me.ucStatusBoard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucStatusBoard.Location = New System.Drawing.Point(0, 0)
        Me.ucStatusBoard.Margin = New System.Windows.Forms.Padding(0)
        Me.ucStatusBoard.Name = "ucStatusBoard"
        Me.ucStatusBoard.Size = New System.Drawing.Size(320, 222)
        Me.ucStatusBoard.TabIndex = 0
        '
        'lblMarquee
        '
        Me.lblMarquee.AutoSize = True
        Me.lblMarquee.BackColor = System.Drawing.Color.Transparent
        Me.lblMarquee.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMarquee.Location = New System.Drawing.Point(320, 224)
        Me.lblMarquee.Name = "lblMarquee"
        Me.lblMarquee.Size = New System.Drawing.Size(0, 16)
        Me.lblMarquee.TabIndex = 1
        Me.lblMarquee.Visible = False
        '
        'tmrRefreshData
        '
        Me.tmrRefreshData.Interval = 1000
        '
        'tmrMarqueeScrolling
        '
        Me.tmrMarqueeScrolling.Interval = 50
        '
        'bwLoadData
        '
        Me.bwLoadData.WorkerSupportsCancellation = True
        '
        'frmStatusBoard
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = GlobalMessages.Backgrounds.Statusboard
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMarquee)
        Me.Controls.Add(Me.ucStatusBoard)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "frmStatusBoard"
        Me.Text = "Status Board"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ucStatusBoard As ElreVex.StatusBoardUC
    Friend WithEvents lblMarquee As System.Windows.Forms.Label
    Friend WithEvents tmrRefreshData As System.Windows.Forms.Timer
    Friend WithEvents tmrMarqueeScrolling As System.Windows.Forms.Timer
    Friend WithEvents bwLoadData As System.ComponentModel.BackgroundWorker

End Class
