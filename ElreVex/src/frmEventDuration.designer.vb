<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEventDuration
    Inherits frmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnReservedUntil = New System.Windows.Forms.Button()
        Me.lblReservedUntil = New System.Windows.Forms.Label()
        Me.btnReservedFrom = New System.Windows.Forms.Button()
        Me.lblReservedFrom = New System.Windows.Forms.Label()
        Me.lblError = New System.Windows.Forms.Label()
        Me.cmd1Hour = New System.Windows.Forms.Button()
        Me.cmd30Minutes = New System.Windows.Forms.Button()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnReservedUntil
        '
        Me.btnReservedUntil.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnReservedUntil.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReservedUntil.Location = New System.Drawing.Point(20, 167)
        Me.btnReservedUntil.Name = "btnReservedUntil"
        Me.btnReservedUntil.Size = New System.Drawing.Size(259, 37)
        Me.btnReservedUntil.TabIndex = 28
        Me.btnReservedUntil.Text = "{Reserved Until}"
        '
        'lblReservedUntil
        '
        Me.lblReservedUntil.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblReservedUntil.Font = New System.Drawing.Font("Muli", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReservedUntil.Location = New System.Drawing.Point(20, 107)
        Me.lblReservedUntil.Name = "lblReservedUntil"
        Me.lblReservedUntil.Size = New System.Drawing.Size(259, 23)
        Me.lblReservedUntil.TabIndex = 27
        Me.lblReservedUntil.Text = "Reserved Until:"
        Me.lblReservedUntil.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnReservedFrom
        '
        Me.btnReservedFrom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnReservedFrom.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReservedFrom.Location = New System.Drawing.Point(20, 65)
        Me.btnReservedFrom.Name = "btnReservedFrom"
        Me.btnReservedFrom.Size = New System.Drawing.Size(259, 37)
        Me.btnReservedFrom.TabIndex = 26
        Me.btnReservedFrom.Text = "Reserved From : 08/18/2014 11:12 PM"
        '
        'lblReservedFrom
        '
        Me.lblReservedFrom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblReservedFrom.Font = New System.Drawing.Font("Muli", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReservedFrom.Location = New System.Drawing.Point(20, 38)
        Me.lblReservedFrom.Name = "lblReservedFrom"
        Me.lblReservedFrom.Size = New System.Drawing.Size(259, 23)
        Me.lblReservedFrom.TabIndex = 25
        Me.lblReservedFrom.Text = "Starting:"
        Me.lblReservedFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblError
        '
        Me.lblError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblError.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(10, 24)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(300, 14)
        Me.lblError.TabIndex = 20
        Me.lblError.Text = "Error message"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmd1Hour
        '
        Me.cmd1Hour.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmd1Hour.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd1Hour.Location = New System.Drawing.Point(163, 133)
        Me.cmd1Hour.Name = "cmd1Hour"
        Me.cmd1Hour.Size = New System.Drawing.Size(85, 27)
        Me.cmd1Hour.TabIndex = 6
        Me.cmd1Hour.Text = "~ 1 hour"
        '
        'cmd30Minutes
        '
        Me.cmd30Minutes.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmd30Minutes.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd30Minutes.Location = New System.Drawing.Point(48, 133)
        Me.cmd30Minutes.Name = "cmd30Minutes"
        Me.cmd30Minutes.Size = New System.Drawing.Size(85, 27)
        Me.cmd30Minutes.TabIndex = 5
        Me.cmd30Minutes.Text = "~ 30 minutes"
        '
        'lblHeader
        '
        Me.lblHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeader.Font = New System.Drawing.Font("Muli", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblHeader.Size = New System.Drawing.Size(320, 29)
        Me.lblHeader.TabIndex = 4
        Me.lblHeader.Text = "Reserving [Resource Name]  - How Long"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ForeColor = System.Drawing.Color.White
        Me.cmdOk.Location = New System.Drawing.Point(88, 203)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(69, 25)
        Me.cmdOk.TabIndex = 8
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Muli", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.White
        Me.cmdClose.Location = New System.Drawing.Point(163, 203)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(69, 25)
        Me.cmdClose.TabIndex = 7
        Me.cmdClose.Text = "Back"
        Me.cmdClose.UseMnemonic = False
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'frmEventDuration
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = GlobalMessages.Backgrounds.MeetingRoomDisplay
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnReservedUntil)
        Me.Controls.Add(Me.lblReservedUntil)
        Me.Controls.Add(Me.btnReservedFrom)
        Me.Controls.Add(Me.lblReservedFrom)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.cmd1Hour)
        Me.Controls.Add(Me.cmd30Minutes)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmEventDuration"
        Me.Text = "Event Duration"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents cmd30Minutes As System.Windows.Forms.Button
    Friend WithEvents cmd1Hour As System.Windows.Forms.Button
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents lblReservedFrom As System.Windows.Forms.Label
    Friend WithEvents btnReservedFrom As System.Windows.Forms.Button
    Friend WithEvents lblReservedUntil As System.Windows.Forms.Label
    Friend WithEvents btnReservedUntil As System.Windows.Forms.Button
End Class
