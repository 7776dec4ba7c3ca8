<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuestQuestionDocumentViewer
    Inherits ElreVex.frmGuestBase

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
        Me.lblQuestionText = New System.Windows.Forms.Label()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.lblError = New System.Windows.Forms.Label()
        Me.tblPanelQuestionText = New ElreVex.CustomTableLayoutPanel()
        Me.btnZoomOut = New System.Windows.Forms.Button()
        Me.btnZoomIn = New System.Windows.Forms.Button()
        Me.btnPreviousPage = New System.Windows.Forms.Button()
        Me.btnNextPage = New System.Windows.Forms.Button()
        Me.CustomToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.bwLoadFile = New System.ComponentModel.BackgroundWorker()
        Me.GdDocumentViewer = New GdPicture9.GdViewer()
        Me.tblPanelQuestionText.SuspendLayout()
        Me.SuspendLayout()
        '
        'timer
        '
        Me.timer.Enabled = True
        '
        'lblQuestionText
        '
        Me.lblQuestionText.AutoSize = True
        Me.lblQuestionText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblQuestionText.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuestionText.Location = New System.Drawing.Point(0, 0)
        Me.lblQuestionText.Margin = New System.Windows.Forms.Padding(0)
        Me.lblQuestionText.Name = "lblQuestionText"
        Me.lblQuestionText.Size = New System.Drawing.Size(312, 26)
        Me.lblQuestionText.TabIndex = 0
        Me.lblQuestionText.Text = "Document"
        '
        'cmdBack
        '
        Me.cmdBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdBack.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdBack.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.Location = New System.Drawing.Point(10, 235)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(70, 22)
        Me.cmdBack.TabIndex = 5
        Me.cmdBack.Text = "&Back"
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNext.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNext.Location = New System.Drawing.Point(240, 235)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(70, 22)
        Me.cmdNext.TabIndex = 6
        Me.cmdNext.Text = "&Next"
        '
        'lblError
        '
        Me.lblError.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(10, -25)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(300, 25)
        Me.lblError.TabIndex = 18
        Me.lblError.Text = "Error message"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tblPanelQuestionText
        '
        Me.tblPanelQuestionText.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tblPanelQuestionText.AutoScroll = True
        Me.tblPanelQuestionText.BackColor = System.Drawing.Color.Transparent
        Me.tblPanelQuestionText.ColumnCount = 1
        Me.tblPanelQuestionText.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelQuestionText.Controls.Add(Me.lblQuestionText, 0, 0)
        Me.tblPanelQuestionText.Location = New System.Drawing.Point(4, -2)
        Me.tblPanelQuestionText.Margin = New System.Windows.Forms.Padding(0)
        Me.tblPanelQuestionText.Name = "tblPanelQuestionText"
        Me.tblPanelQuestionText.RowCount = 1
        Me.tblPanelQuestionText.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanelQuestionText.Size = New System.Drawing.Size(312, 26)
        Me.tblPanelQuestionText.TabIndex = 19
        '
        'btnZoomOut
        '
        Me.btnZoomOut.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnZoomOut.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnZoomOut.Location = New System.Drawing.Point(286, 58)
        Me.btnZoomOut.Name = "btnZoomOut"
        Me.btnZoomOut.Size = New System.Drawing.Size(32, 32)
        Me.btnZoomOut.TabIndex = 1
        Me.btnZoomOut.Text = "&-"
        Me.CustomToolTip.SetToolTip(Me.btnZoomOut, "Zoom Out")
        '
        'btnZoomIn
        '
        Me.btnZoomIn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnZoomIn.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnZoomIn.Location = New System.Drawing.Point(286, 96)
        Me.btnZoomIn.Name = "btnZoomIn"
        Me.btnZoomIn.Size = New System.Drawing.Size(32, 32)
        Me.btnZoomIn.TabIndex = 2
        Me.btnZoomIn.Text = "&+"
        Me.CustomToolTip.SetToolTip(Me.btnZoomIn, "Zoom In")
        '
        'btnPreviousPage
        '
        Me.btnPreviousPage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnPreviousPage.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreviousPage.Location = New System.Drawing.Point(286, 131)
        Me.btnPreviousPage.Name = "btnPreviousPage"
        Me.btnPreviousPage.Size = New System.Drawing.Size(32, 32)
        Me.btnPreviousPage.TabIndex = 3
        Me.btnPreviousPage.Text = "&^"
        Me.CustomToolTip.SetToolTip(Me.btnPreviousPage, "Previous Page")
        '
        'btnNextPage
        '
        Me.btnNextPage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnNextPage.Font = New System.Drawing.Font("Muli", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNextPage.Location = New System.Drawing.Point(286, 169)
        Me.btnNextPage.Name = "btnNextPage"
        Me.btnNextPage.Size = New System.Drawing.Size(32, 32)
        Me.btnNextPage.TabIndex = 4
        Me.btnNextPage.Text = "&v"
        Me.CustomToolTip.SetToolTip(Me.btnNextPage, "Next Page")
        '
        'bwLoadFile
        '
        Me.bwLoadFile.WorkerReportsProgress = True
        Me.bwLoadFile.WorkerSupportsCancellation = True
        '
        'GdDocumentViewer
        '
        Me.GdDocumentViewer.AllowDropFile = False
        Me.GdDocumentViewer.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.GdDocumentViewer.AnimateGIF = False
        Me.GdDocumentViewer.BackColor = System.Drawing.Color.LightGray
        Me.GdDocumentViewer.BackgroundImage = Nothing
        Me.GdDocumentViewer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GdDocumentViewer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GdDocumentViewer.ContinuousViewMode = True
        Me.GdDocumentViewer.Cursor = System.Windows.Forms.Cursors.Default
        Me.GdDocumentViewer.DisplayQuality = CType(4, GdPicture9.DisplayQuality)
        Me.GdDocumentViewer.DisplayQualityAuto = False
        Me.GdDocumentViewer.DocumentAlignment = CType(6, GdPicture9.ViewerDocumentAlignment)
        Me.GdDocumentViewer.DocumentPosition = CType(2, GdPicture9.ViewerDocumentPosition)
        Me.GdDocumentViewer.EnabledProgressBar = True
        Me.GdDocumentViewer.EnableMenu = True
        Me.GdDocumentViewer.EnableMouseWheel = True
        Me.GdDocumentViewer.ForceScrollBars = False
        Me.GdDocumentViewer.ForceTemporaryModeForImage = False
        Me.GdDocumentViewer.ForceTemporaryModeForPDF = False
        Me.GdDocumentViewer.ForeColor = System.Drawing.Color.Black
        Me.GdDocumentViewer.Gamma = 1.0!
        Me.GdDocumentViewer.HQAnnotationRendering = True
        Me.GdDocumentViewer.IgnoreDocumentResolution = False
        Me.GdDocumentViewer.KeepDocumentPosition = False
        Me.GdDocumentViewer.Location = New System.Drawing.Point(4, 27)
        Me.GdDocumentViewer.LockViewer = False
        Me.GdDocumentViewer.MagnifierHeight = 90
        Me.GdDocumentViewer.MagnifierWidth = 160
        Me.GdDocumentViewer.MagnifierZoomX = 2.0!
        Me.GdDocumentViewer.MagnifierZoomY = 2.0!
        Me.GdDocumentViewer.MouseButtonForMouseMode = CType(1, GdPicture9.MouseButton)
        Me.GdDocumentViewer.MouseMode = CType(2, GdPicture9.ViewerMouseMode)
        Me.GdDocumentViewer.MouseWheelMode = CType(0, GdPicture9.ViewerMouseWheelMode)
        Me.GdDocumentViewer.Name = "GdDocumentViewer"
        Me.GdDocumentViewer.OptimizeDrawingSpeed = False
        Me.GdDocumentViewer.PdfDisplayFormField = True
        Me.GdDocumentViewer.PdfEnableLinks = True
        Me.GdDocumentViewer.PDFShowDialogForPassword = True
        Me.GdDocumentViewer.RectBorderColor = System.Drawing.Color.Black
        Me.GdDocumentViewer.RectBorderSize = 1
        Me.GdDocumentViewer.RectIsEditable = True
        Me.GdDocumentViewer.RegionsAreEditable = True
        Me.GdDocumentViewer.ScrollBars = True
        Me.GdDocumentViewer.ScrollLargeChange = CType(300, Short)
        Me.GdDocumentViewer.ScrollSmallChange = CType(100, Short)
        Me.GdDocumentViewer.SilentMode = True
        Me.GdDocumentViewer.Size = New System.Drawing.Size(278, 201)
        Me.GdDocumentViewer.TabIndex = 20
        Me.GdDocumentViewer.Zoom = 0.001R
        Me.GdDocumentViewer.ZoomCenterAtMousePosition = False
        Me.GdDocumentViewer.ZoomMode = CType(3, GdPicture9.ViewerZoomMode)
        Me.GdDocumentViewer.ZoomStep = 25
        '
        'frmGuestQuestionDocumentViewer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageType = ElreVex.GlobalMessages.Backgrounds.GuestQuestion
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.GdDocumentViewer)
        Me.Controls.Add(Me.btnNextPage)
        Me.Controls.Add(Me.btnPreviousPage)
        Me.Controls.Add(Me.btnZoomIn)
        Me.Controls.Add(Me.btnZoomOut)
        Me.Controls.Add(Me.tblPanelQuestionText)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdNext)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmGuestQuestionDocumentViewer"
        Me.Text = "Document Viewer"
        Me.Controls.SetChildIndex(Me.cmdNext, 0)
        Me.Controls.SetChildIndex(Me.cmdBack, 0)
        Me.Controls.SetChildIndex(Me.lblError, 0)
        Me.Controls.SetChildIndex(Me.tblPanelQuestionText, 0)
        Me.Controls.SetChildIndex(Me.btnZoomOut, 0)
        Me.Controls.SetChildIndex(Me.btnZoomIn, 0)
        Me.Controls.SetChildIndex(Me.btnPreviousPage, 0)
        Me.Controls.SetChildIndex(Me.btnNextPage, 0)
        Me.Controls.SetChildIndex(Me.GdDocumentViewer, 0)
        Me.tblPanelQuestionText.ResumeLayout(False)
        Me.tblPanelQuestionText.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblQuestionText As System.Windows.Forms.Label
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents tblPanelQuestionText As CustomTableLayoutPanel
    Friend WithEvents btnZoomOut As System.Windows.Forms.Button
    Friend WithEvents btnZoomIn As System.Windows.Forms.Button
    Friend WithEvents btnPreviousPage As System.Windows.Forms.Button
    Friend WithEvents btnNextPage As System.Windows.Forms.Button
    Friend WithEvents CustomToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents bwLoadFile As System.ComponentModel.BackgroundWorker
    Friend WithEvents GdDocumentViewer As GdPicture9.GdViewer
End Class
