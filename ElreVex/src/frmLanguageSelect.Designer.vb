<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLanguageSelect
    Inherits frmBase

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
        Me.timerLogOff = New System.Windows.Forms.Timer(Me.components)
        Me.lblTimer = New System.Windows.Forms.Label()
        Me.flowLanguageList = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblSelectLanguagePreference = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'timerLogOff
        '
        Me.timerLogOff.Interval = 1000
        '
        'lblTimer
        '
        Me.lblTimer.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblTimer.AutoSize = True
        Me.lblTimer.Location = New System.Drawing.Point(1766, 8)
        Me.lblTimer.Name = "lblTimer"
        Me.lblTimer.Size = New System.Drawing.Size(22, 18)
        Me.lblTimer.TabIndex = 4
        Me.lblTimer.Text = "30"
        '
        'flowLanguageList
        '
        Me.flowLanguageList.BackColor = System.Drawing.Color.Transparent
        Me.flowLanguageList.Font = New System.Drawing.Font("Mulish SemiBold", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flowLanguageList.Location = New System.Drawing.Point(88, 137)
        Me.flowLanguageList.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.flowLanguageList.Name = "flowLanguageList"
        Me.flowLanguageList.Size = New System.Drawing.Size(1625, 518)
        Me.flowLanguageList.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(720, 691)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(360, 80)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblSelectLanguagePreference
        '
        Me.lblSelectLanguagePreference.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblSelectLanguagePreference.AutoSize = True
        Me.lblSelectLanguagePreference.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectLanguagePreference.Location = New System.Drawing.Point(546, 56)
        Me.lblSelectLanguagePreference.Name = "lblSelectLanguagePreference"
        Me.lblSelectLanguagePreference.Size = New System.Drawing.Size(216, 16)
        Me.lblSelectLanguagePreference.TabIndex = 0
        Me.lblSelectLanguagePreference.Text = "Please select your language preference:"
        '
        'frmLanguageSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageType = ElreVex.GlobalMessages.Backgrounds.LanguageSelect
        Me.ClientSize = New System.Drawing.Size(1800, 800)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblTimer)
        Me.Controls.Add(Me.flowLanguageList)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblSelectLanguagePreference)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.Name = "frmLanguageSelect"
        Me.ShowIcon = False
        Me.Text = "Language Select"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSelectLanguagePreference As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents flowLanguageList As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblTimer As System.Windows.Forms.Label
    Friend WithEvents timerLogOff As System.Windows.Forms.Timer
End Class
