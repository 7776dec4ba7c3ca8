<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHTMLBoardDesigner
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
        Me.cobBoards = New System.Windows.Forms.ComboBox()
        Me.tabBoard = New System.Windows.Forms.TabControl()
        Me.tabLayout = New System.Windows.Forms.TabPage()
        Me.txtLayout = New System.Windows.Forms.TextBox()
        Me.tabStyle = New System.Windows.Forms.TabPage()
        Me.txtStyle = New System.Windows.Forms.TextBox()
        Me.tabCode = New System.Windows.Forms.TabPage()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.tabBoard.SuspendLayout()
        Me.tabLayout.SuspendLayout()
        Me.tabStyle.SuspendLayout()
        Me.tabCode.SuspendLayout()
        Me.SuspendLayout()
        '
        'cobBoards
        '
        Me.cobBoards.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cobBoards.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobBoards.Location = New System.Drawing.Point(6, 6)
        Me.cobBoards.Name = "cobBoards"
        Me.cobBoards.Size = New System.Drawing.Size(361, 21)
        Me.cobBoards.TabIndex = 0
        '
        'tabBoard
        '
        Me.tabBoard.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabBoard.Controls.Add(Me.tabLayout)
        Me.tabBoard.Controls.Add(Me.tabStyle)
        Me.tabBoard.Controls.Add(Me.tabCode)
        Me.tabBoard.Location = New System.Drawing.Point(6, 33)
        Me.tabBoard.Name = "tabBoard"
        Me.tabBoard.SelectedIndex = 0
        Me.tabBoard.Size = New System.Drawing.Size(361, 200)
        Me.tabBoard.TabIndex = 1
        '
        'tabLayout
        '
        Me.tabLayout.Controls.Add(Me.txtLayout)
        Me.tabLayout.Location = New System.Drawing.Point(4, 22)
        Me.tabLayout.Name = "tabLayout"
        Me.tabLayout.Size = New System.Drawing.Size(353, 174)
        Me.tabLayout.TabIndex = 0
        Me.tabLayout.Text = "Layout"
        '
        'txtLayout
        '
        Me.txtLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLayout.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.txtLayout.Multiline = True
        Me.txtLayout.Name = "txtLayout"
        Me.txtLayout.ReadOnly = True
        Me.txtLayout.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLayout.TabIndex = 0
        Me.txtLayout.WordWrap = False
        '
        'tabStyle
        '
        Me.tabStyle.Controls.Add(Me.txtStyle)
        Me.tabStyle.Location = New System.Drawing.Point(4, 22)
        Me.tabStyle.Name = "tabStyle"
        Me.tabStyle.Size = New System.Drawing.Size(353, 174)
        Me.tabStyle.TabIndex = 1
        Me.tabStyle.Text = "Style"
        '
        'txtStyle
        '
        Me.txtStyle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtStyle.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.txtStyle.Multiline = True
        Me.txtStyle.Name = "txtStyle"
        Me.txtStyle.ReadOnly = True
        Me.txtStyle.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtStyle.TabIndex = 0
        Me.txtStyle.WordWrap = False
        '
        'tabCode
        '
        Me.tabCode.Controls.Add(Me.txtCode)
        Me.tabCode.Location = New System.Drawing.Point(4, 22)
        Me.tabCode.Name = "tabCode"
        Me.tabCode.Size = New System.Drawing.Size(353, 174)
        Me.tabCode.TabIndex = 2
        Me.tabCode.Text = "Code"
        '
        'txtCode
        '
        Me.txtCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCode.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.txtCode.Multiline = True
        Me.txtCode.Name = "txtCode"
        Me.txtCode.ReadOnly = True
        Me.txtCode.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCode.TabIndex = 0
        Me.txtCode.WordWrap = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(283, 239)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(84, 30)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmHTMLBoardDesigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(373, 277)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.tabBoard)
        Me.Controls.Add(Me.cobBoards)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmHTMLBoardDesigner"
        Me.Text = "HTML Board Designer"
        Me.tabBoard.ResumeLayout(False)
        Me.tabLayout.ResumeLayout(False)
        Me.tabLayout.PerformLayout()
        Me.tabStyle.ResumeLayout(False)
        Me.tabStyle.PerformLayout()
        Me.tabCode.ResumeLayout(False)
        Me.tabCode.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cobBoards As System.Windows.Forms.ComboBox
    Friend WithEvents tabBoard As System.Windows.Forms.TabControl
    Friend WithEvents tabLayout As System.Windows.Forms.TabPage
    Friend WithEvents txtLayout As System.Windows.Forms.TextBox
    Friend WithEvents tabStyle As System.Windows.Forms.TabPage
    Friend WithEvents txtStyle As System.Windows.Forms.TextBox
    Friend WithEvents tabCode As System.Windows.Forms.TabPage
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
