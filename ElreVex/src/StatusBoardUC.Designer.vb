<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StatusBoardUC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.tmrAutoScroll = New System.Windows.Forms.Timer(Me.components)
        Me.tableLayoutPanelMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tmrGroupScroll = New System.Windows.Forms.Timer(Me.components)
        Me.tmrWaitTimeCounter = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'tmrAutoScroll
        '
        Me.tmrAutoScroll.Interval = 1000
        '
        'tableLayoutPanelMain
        '
        Me.tableLayoutPanelMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tableLayoutPanelMain.AutoScroll = True
        Me.tableLayoutPanelMain.AutoSize = True
        Me.tableLayoutPanelMain.BackColor = System.Drawing.Color.Transparent
        Me.tableLayoutPanelMain.ColumnCount = 1
        Me.tableLayoutPanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tableLayoutPanelMain.Location = New System.Drawing.Point(0, 0)
        Me.tableLayoutPanelMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tableLayoutPanelMain.Name = "tableLayoutPanelMain"
        Me.tableLayoutPanelMain.RowCount = 1
        Me.tableLayoutPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tableLayoutPanelMain.Size = New System.Drawing.Size(320, 198)
        Me.tableLayoutPanelMain.TabIndex = 2
        '
        'tmrGroupScroll
        '
        Me.tmrGroupScroll.Interval = 1000
        '
        'tmrWaitTimeCounter
        '
        Me.tmrWaitTimeCounter.Interval = 1000
        '
        'StatusBoardUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.tableLayoutPanelMain)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "StatusBoardUC"
        Me.Size = New System.Drawing.Size(320, 198)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tmrAutoScroll As System.Windows.Forms.Timer
    Friend WithEvents tmrGroupScroll As System.Windows.Forms.Timer
    Friend WithEvents tmrWaitTimeCounter As System.Windows.Forms.Timer
    Private WithEvents tableLayoutPanelMain As System.Windows.Forms.TableLayoutPanel

End Class
