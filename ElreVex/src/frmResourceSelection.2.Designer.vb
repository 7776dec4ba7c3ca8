<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResourceSelection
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSelectResource = New System.Windows.Forms.Label()
        Me.lblCounter = New System.Windows.Forms.Label()
        Me.lstResources = New System.Windows.Forms.ListView()
        Me.colResource = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colAvailable = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colModelNumber = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSerialNumber = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblSelectResource
        '
        Me.lblSelectResource.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblSelectResource.Location = New System.Drawing.Point(13, 8)
        Me.lblSelectResource.Name = "lblSelectResource"
        Me.lblSelectResource.Size = New System.Drawing.Size(295, 23)
        Me.lblSelectResource.TabIndex = 4
        Me.lblSelectResource.Text = "Please Select a Resource"
        Me.lblSelectResource.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCounter
        '
        Me.lblCounter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCounter.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblCounter.Location = New System.Drawing.Point(260, 2)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Size = New System.Drawing.Size(50, 20)
        Me.lblCounter.TabIndex = 0
        Me.lblCounter.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lstResources
        '
        Me.lstResources.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lstResources.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colResource, Me.colAvailable, Me.colModelNumber, Me.colSerialNumber})
        Me.lstResources.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lstResources.FullRowSelect = True
        Me.lstResources.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstResources.Location = New System.Drawing.Point(10, 34)
        Me.lstResources.MultiSelect = False
        Me.lstResources.Name = "lstResources"
        Me.lstResources.Size = New System.Drawing.Size(300, 167)
        Me.lstResources.TabIndex = 1
        Me.lstResources.UseCompatibleStateImageBehavior = False
        Me.lstResources.View = System.Windows.Forms.View.Details
        '
        'colResource
        '
        Me.colResource.Text = "Resource"
        Me.colResource.Width = 180
        '
        'colAvailable
        '
        Me.colAvailable.Text = "Availability"
        Me.colAvailable.Width = 90
        '
        'colModelNumber
        '
        Me.colModelNumber.Text = "Model Number"
        '
        'colSerialNumber
        '
        Me.colSerialNumber.Text = "Serial Number"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdOK.Location = New System.Drawing.Point(168, 207)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(69, 25)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdCancel.Location = New System.Drawing.Point(241, 207)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(69, 25)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        '
        'frmResourceSelection
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = GlobalMessages.Backgrounds.MeetingRoomDisplay
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSelectResource)
        Me.Controls.Add(Me.lblCounter)
        Me.Controls.Add(Me.lstResources)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmResourceSelection"
        Me.Text = "Resource Selection"
        Me.ResumeLayout(False)

    End Sub
End Class
