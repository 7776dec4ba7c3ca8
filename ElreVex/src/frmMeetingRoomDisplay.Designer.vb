<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMeetingRoomDisplay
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
        Me.components = New System.ComponentModel.Container()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.lstResources = New System.Windows.Forms.ListView()
        Me.colResource = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colAvailable = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colEvent = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdReserveNow = New System.Windows.Forms.Button()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblHeader
        '
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblHeader.Location = New System.Drawing.Point(0, 4)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(320, 22)
        Me.lblHeader.TabIndex = 0
        Me.lblHeader.Text = "Resource Availability"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstResources
        '
        Me.lstResources.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colResource, Me.colAvailable, Me.colEvent})
        Me.lstResources.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lstResources.FullRowSelect = True
        Me.lstResources.HideSelection = False
        Me.lstResources.Location = New System.Drawing.Point(10, 30)
        Me.lstResources.MultiSelect = False
        Me.lstResources.Name = "lstResources"
        Me.lstResources.Size = New System.Drawing.Size(300, 165)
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
        Me.colAvailable.Width = 110
        '
        'colEvent
        '
        Me.colEvent.Text = "Event"
        Me.colEvent.Width = 350
        '
        'cmdReserveNow
        '
        Me.cmdReserveNow.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdReserveNow.Location = New System.Drawing.Point(61, 205)
        Me.cmdReserveNow.Name = "cmdReserveNow"
        Me.cmdReserveNow.Size = New System.Drawing.Size(90, 25)
        Me.cmdReserveNow.TabIndex = 2
        Me.cmdReserveNow.Text = "Reserve Now"
        '
        'cmdBack
        '
        Me.cmdBack.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmdBack.Location = New System.Drawing.Point(189, 205)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(70, 25)
        Me.cmdBack.TabIndex = 3
        Me.cmdBack.Text = "Back"
        '
        'tmrRefresh
        '
        Me.tmrRefresh.Interval = 30000
        '
        'frmMeetingRoomDisplay
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = GlobalMessages.Backgrounds.MeetingRoomDisplay
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdReserveNow)
        Me.Controls.Add(Me.lstResources)
        Me.Controls.Add(Me.lblHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMeetingRoomDisplay"
        Me.Text = "Meeting Room Display"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lstResources As System.Windows.Forms.ListView
    Friend WithEvents colResource As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAvailable As System.Windows.Forms.ColumnHeader
    Friend WithEvents colEvent As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdReserveNow As System.Windows.Forms.Button
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer
End Class
