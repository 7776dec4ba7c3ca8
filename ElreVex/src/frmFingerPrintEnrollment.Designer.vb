<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFingerPrintEnrollment
    Inherits ElreVex.frmBase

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
        Me.cmdEnroll = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmboUsers = New System.Windows.Forms.ComboBox
        Me.lblUser = New System.Windows.Forms.Label
        Me.lblFrame = New System.Windows.Forms.Label
        Me.cmdFinish = New System.Windows.Forms.Button
        Me.CurrentFingerPrint = New System.Windows.Forms.PictureBox
        Me.picBoxFingerPrint2 = New System.Windows.Forms.PictureBox
        Me.picBoxFingerPrint3 = New System.Windows.Forms.PictureBox
        Me.cmdVerify = New System.Windows.Forms.Button
        Me.picBoxFingerPrint1 = New System.Windows.Forms.PictureBox
        Me.picBoxEmp1 = New System.Windows.Forms.PictureBox
        Me.picBoxEmp3 = New System.Windows.Forms.PictureBox
        Me.picBoxEmp2 = New System.Windows.Forms.PictureBox
        Me.picBoxFull2 = New System.Windows.Forms.PictureBox
        Me.picBoxFull3 = New System.Windows.Forms.PictureBox
        Me.picBoxFull1 = New System.Windows.Forms.PictureBox
        Me.cmdRemoveEnrollment = New System.Windows.Forms.Button
        Me.cmdLoad = New System.Windows.Forms.Button
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.lblQualityMeter = New System.Windows.Forms.Label
        CType(Me.CurrentFingerPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBoxFingerPrint2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBoxFingerPrint3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBoxFingerPrint1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBoxEmp1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBoxEmp3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBoxEmp2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBoxFull2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBoxFull3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBoxFull1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdEnroll
        '
        Me.cmdEnroll.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdEnroll.Enabled = False
        Me.cmdEnroll.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdEnroll.Location = New System.Drawing.Point(134, 79)
        Me.cmdEnroll.Name = "cmdEnroll"
        Me.cmdEnroll.Size = New System.Drawing.Size(55, 22)
        Me.cmdEnroll.TabIndex = 2
        Me.cmdEnroll.Text = "Enroll"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdCancel.Location = New System.Drawing.Point(262, 210)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(55, 22)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Close"
        '
        'cmboUsers
        '
        Me.cmboUsers.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmboUsers.Location = New System.Drawing.Point(11, 19)
        Me.cmboUsers.Name = "cmboUsers"
        Me.cmboUsers.Size = New System.Drawing.Size(304, 21)
        Me.cmboUsers.TabIndex = 0
        Me.cmboUsers.TabStop = False
        '
        'lblUser
        '
        Me.lblUser.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblUser.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblUser.Location = New System.Drawing.Point(11, 0)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(304, 22)
        Me.lblUser.TabIndex = 41
        Me.lblUser.Text = "Select The User To Enroll Fingerprint Feature For :"
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFrame
        '
        Me.lblFrame.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFrame.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblFrame.Location = New System.Drawing.Point(217, 191)
        Me.lblFrame.Name = "lblFrame"
        Me.lblFrame.Size = New System.Drawing.Size(100, 16)
        Me.lblFrame.TabIndex = 46
        Me.lblFrame.Text = "Sample 1 Out of 3"
        '
        'cmdFinish
        '
        Me.cmdFinish.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdFinish.Enabled = False
        Me.cmdFinish.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdFinish.Location = New System.Drawing.Point(205, 210)
        Me.cmdFinish.Name = "cmdFinish"
        Me.cmdFinish.Size = New System.Drawing.Size(55, 22)
        Me.cmdFinish.TabIndex = 4
        Me.cmdFinish.Text = "Save"
        '
        'CurrentFingerPrint
        '
        Me.CurrentFingerPrint.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CurrentFingerPrint.BackColor = System.Drawing.Color.White
        Me.CurrentFingerPrint.Location = New System.Drawing.Point(11, 107)
        Me.CurrentFingerPrint.Name = "CurrentFingerPrint"
        Me.CurrentFingerPrint.Size = New System.Drawing.Size(80, 120)
        Me.CurrentFingerPrint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.CurrentFingerPrint.TabIndex = 45
        Me.CurrentFingerPrint.TabStop = False
        '
        'picBoxFingerPrint2
        '
        Me.picBoxFingerPrint2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picBoxFingerPrint2.BackColor = System.Drawing.Color.White
        Me.picBoxFingerPrint2.Location = New System.Drawing.Point(156, 107)
        Me.picBoxFingerPrint2.Name = "picBoxFingerPrint2"
        Me.picBoxFingerPrint2.Size = New System.Drawing.Size(50, 80)
        Me.picBoxFingerPrint2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBoxFingerPrint2.TabIndex = 44
        Me.picBoxFingerPrint2.TabStop = False
        '
        'picBoxFingerPrint3
        '
        Me.picBoxFingerPrint3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picBoxFingerPrint3.BackColor = System.Drawing.Color.White
        Me.picBoxFingerPrint3.Location = New System.Drawing.Point(216, 107)
        Me.picBoxFingerPrint3.Name = "picBoxFingerPrint3"
        Me.picBoxFingerPrint3.Size = New System.Drawing.Size(50, 80)
        Me.picBoxFingerPrint3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBoxFingerPrint3.TabIndex = 43
        Me.picBoxFingerPrint3.TabStop = False
        '
        'cmdVerify
        '
        Me.cmdVerify.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdVerify.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdVerify.Location = New System.Drawing.Point(73, 79)
        Me.cmdVerify.Name = "cmdVerify"
        Me.cmdVerify.Size = New System.Drawing.Size(55, 22)
        Me.cmdVerify.TabIndex = 3
        Me.cmdVerify.Text = "Verify"
        '
        'picBoxFingerPrint1
        '
        Me.picBoxFingerPrint1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picBoxFingerPrint1.BackColor = System.Drawing.Color.White
        Me.picBoxFingerPrint1.Location = New System.Drawing.Point(96, 107)
        Me.picBoxFingerPrint1.Name = "picBoxFingerPrint1"
        Me.picBoxFingerPrint1.Size = New System.Drawing.Size(50, 80)
        Me.picBoxFingerPrint1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBoxFingerPrint1.TabIndex = 42
        Me.picBoxFingerPrint1.TabStop = False
        '
        'picBoxEmp1
        '
        Me.picBoxEmp1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picBoxEmp1.BackColor = System.Drawing.Color.White
        Me.picBoxEmp1.Image = My.Resources.Resources.Empty
        Me.picBoxEmp1.Location = New System.Drawing.Point(109, 191)
        Me.picBoxEmp1.Name = "picBoxEmp1"
        Me.picBoxEmp1.Size = New System.Drawing.Size(26, 26)
        Me.picBoxEmp1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBoxEmp1.TabIndex = 40
        Me.picBoxEmp1.TabStop = False
        Me.picBoxEmp1.Visible = False
        '
        'picBoxEmp3
        '
        Me.picBoxEmp3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picBoxEmp3.BackColor = System.Drawing.Color.White
        Me.picBoxEmp3.Image = My.Resources.Resources.Empty
        Me.picBoxEmp3.Location = New System.Drawing.Point(163, 191)
        Me.picBoxEmp3.Name = "picBoxEmp3"
        Me.picBoxEmp3.Size = New System.Drawing.Size(26, 26)
        Me.picBoxEmp3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBoxEmp3.TabIndex = 39
        Me.picBoxEmp3.TabStop = False
        Me.picBoxEmp3.Visible = False
        '
        'picBoxEmp2
        '
        Me.picBoxEmp2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picBoxEmp2.BackColor = System.Drawing.Color.White
        Me.picBoxEmp2.Image = My.Resources.Resources.Empty
        Me.picBoxEmp2.Location = New System.Drawing.Point(136, 191)
        Me.picBoxEmp2.Name = "picBoxEmp2"
        Me.picBoxEmp2.Size = New System.Drawing.Size(26, 26)
        Me.picBoxEmp2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBoxEmp2.TabIndex = 38
        Me.picBoxEmp2.TabStop = False
        Me.picBoxEmp2.Visible = False
        '
        'picBoxFull2
        '
        Me.picBoxFull2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picBoxFull2.BackColor = System.Drawing.Color.Transparent
        Me.picBoxFull2.Image = My.Resources.Resources.Full
        Me.picBoxFull2.Location = New System.Drawing.Point(136, 191)
        Me.picBoxFull2.Name = "picBoxFull2"
        Me.picBoxFull2.Size = New System.Drawing.Size(26, 26)
        Me.picBoxFull2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBoxFull2.TabIndex = 35
        Me.picBoxFull2.TabStop = False
        Me.picBoxFull2.Visible = False
        '
        'picBoxFull3
        '
        Me.picBoxFull3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picBoxFull3.BackColor = System.Drawing.Color.Transparent
        Me.picBoxFull3.Image = My.Resources.Resources.Full
        Me.picBoxFull3.Location = New System.Drawing.Point(163, 191)
        Me.picBoxFull3.Name = "picBoxFull3"
        Me.picBoxFull3.Size = New System.Drawing.Size(26, 26)
        Me.picBoxFull3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBoxFull3.TabIndex = 36
        Me.picBoxFull3.TabStop = False
        Me.picBoxFull3.Visible = False
        '
        'picBoxFull1
        '
        Me.picBoxFull1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picBoxFull1.BackColor = System.Drawing.Color.Transparent
        Me.picBoxFull1.Image = My.Resources.Resources.Full
        Me.picBoxFull1.Location = New System.Drawing.Point(109, 191)
        Me.picBoxFull1.Name = "picBoxFull1"
        Me.picBoxFull1.Size = New System.Drawing.Size(26, 26)
        Me.picBoxFull1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBoxFull1.TabIndex = 37
        Me.picBoxFull1.TabStop = False
        Me.picBoxFull1.Visible = False
        '
        'cmdRemoveEnrollment
        '
        Me.cmdRemoveEnrollment.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdRemoveEnrollment.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdRemoveEnrollment.Location = New System.Drawing.Point(199, 79)
        Me.cmdRemoveEnrollment.Name = "cmdRemoveEnrollment"
        Me.cmdRemoveEnrollment.Size = New System.Drawing.Size(116, 22)
        Me.cmdRemoveEnrollment.TabIndex = 20
        Me.cmdRemoveEnrollment.Text = "Remove enrollment"
        Me.cmdRemoveEnrollment.Visible = False
        '
        'cmdLoad
        '
        Me.cmdLoad.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdLoad.Enabled = False
        Me.cmdLoad.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdLoad.Location = New System.Drawing.Point(12, 79)
        Me.cmdLoad.Name = "cmdLoad"
        Me.cmdLoad.Size = New System.Drawing.Size(55, 22)
        Me.cmdLoad.TabIndex = 34
        Me.cmdLoad.Text = "Load"
        '
        'txtMessage
        '
        Me.txtMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtMessage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMessage.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtMessage.Location = New System.Drawing.Point(11, 45)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.txtMessage.Size = New System.Drawing.Size(304, 29)
        Me.txtMessage.TabIndex = 1
        Me.txtMessage.TabStop = False
        Me.txtMessage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblQualityMeter
        '
        Me.lblQualityMeter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblQualityMeter.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblQualityMeter.Location = New System.Drawing.Point(106, 219)
        Me.lblQualityMeter.Name = "lblQualityMeter"
        Me.lblQualityMeter.Size = New System.Drawing.Size(83, 14)
        Me.lblQualityMeter.TabIndex = 0
        Me.lblQualityMeter.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmFingerPrintEnrollment
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = Global.ElreVex.GlobalMessages.Backgrounds.FingerPrint
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblQualityMeter)
        Me.Controls.Add(Me.cmdLoad)
        Me.Controls.Add(Me.cmdRemoveEnrollment)
        Me.Controls.Add(Me.picBoxFull2)
        Me.Controls.Add(Me.picBoxFull3)
        Me.Controls.Add(Me.picBoxFull1)
        Me.Controls.Add(Me.picBoxEmp2)
        Me.Controls.Add(Me.picBoxEmp3)
        Me.Controls.Add(Me.picBoxEmp1)
        Me.Controls.Add(Me.cmboUsers)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.picBoxFingerPrint1)
        Me.Controls.Add(Me.cmdVerify)
        Me.Controls.Add(Me.picBoxFingerPrint3)
        Me.Controls.Add(Me.picBoxFingerPrint2)
        Me.Controls.Add(Me.CurrentFingerPrint)
        Me.Controls.Add(Me.cmdFinish)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.lblFrame)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdEnroll)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmFingerPrintEnrollment"
        Me.Text = "Fingerprint Enrollment"
        CType(Me.CurrentFingerPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBoxFingerPrint2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBoxFingerPrint3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBoxFingerPrint1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBoxEmp1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBoxEmp3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBoxEmp2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBoxFull2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBoxFull3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBoxFull1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdEnroll As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents cmboUsers As System.Windows.Forms.ComboBox
    Friend WithEvents lblFrame As System.Windows.Forms.Label
    Friend WithEvents cmdFinish As System.Windows.Forms.Button
    Friend WithEvents CurrentFingerPrint As System.Windows.Forms.PictureBox
    Friend WithEvents picBoxFingerPrint2 As System.Windows.Forms.PictureBox
    Friend WithEvents picBoxFingerPrint3 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdVerify As System.Windows.Forms.Button
    Friend WithEvents picBoxFingerPrint1 As System.Windows.Forms.PictureBox
    Friend WithEvents picBoxEmp1 As System.Windows.Forms.PictureBox
    Friend WithEvents picBoxEmp3 As System.Windows.Forms.PictureBox
    Friend WithEvents picBoxEmp2 As System.Windows.Forms.PictureBox
    Friend WithEvents picBoxFull2 As System.Windows.Forms.PictureBox
    Friend WithEvents picBoxFull3 As System.Windows.Forms.PictureBox
    Friend WithEvents picBoxFull1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdRemoveEnrollment As System.Windows.Forms.Button
    Friend WithEvents cmdLoad As System.Windows.Forms.Button
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents lblQualityMeter As System.Windows.Forms.Label
End Class
