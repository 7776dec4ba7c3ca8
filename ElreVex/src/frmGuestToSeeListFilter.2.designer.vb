<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmGuestToSeeListFilter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.chkAllEntities = New System.Windows.Forms.CheckBox
        Me.lsvContacts = New System.Windows.Forms.ListView
        Me.lblFilterContacts = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdCancel.Location = New System.Drawing.Point(204, 204)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(70, 25)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdOK.Location = New System.Drawing.Point(56, 204)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(70, 25)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "&OK"
        '
        'chkAllEntities
        '
        Me.chkAllEntities.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkAllEntities.Checked = True
        Me.chkAllEntities.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllEntities.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkAllEntities.Location = New System.Drawing.Point(98, 13)
        Me.chkAllEntities.Name = "chkAllEntities"
        Me.chkAllEntities.Size = New System.Drawing.Size(16, 16)
        Me.chkAllEntities.TabIndex = 40
        Me.chkAllEntities.TabStop = False
        '
        'lsvContacts
        '
        Me.lsvContacts.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lsvContacts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsvContacts.Location = New System.Drawing.Point(96, 12)
        Me.lsvContacts.Name = "lsvContacts"
        Me.lsvContacts.Size = New System.Drawing.Size(191, 173)
        Me.lsvContacts.TabIndex = 39
        Me.lsvContacts.UseCompatibleStateImageBehavior = False
        '
        'lblFilterContacts
        '
        Me.lblFilterContacts.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFilterContacts.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblFilterContacts.Location = New System.Drawing.Point(32, 12)
        Me.lblFilterContacts.Name = "lblFilterContacts"
        Me.lblFilterContacts.Size = New System.Drawing.Size(49, 20)
        Me.lblFilterContacts.TabIndex = 38
        Me.lblFilterContacts.Text = "Filter Staff:"
        '
        'frmGuestToSeeListFilter
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkAllEntities)
        Me.Controls.Add(Me.lsvContacts)
        Me.Controls.Add(Me.lblFilterContacts)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "frmGuestToSeeListFilter"
        Me.Text = "Default Background"
        Me.ResumeLayout(False)

    End Sub
End Class
