' Shows the document attached to a guest question, lets the guest page and zoom through it, and
' records an answer before moving on. On load it styles the controls, then starts a background
' worker that takes the file from the current user's cached files or downloads it with its
' details. When the worker completes, the bytes are displayed in the GdPicture viewer on the UI
' thread. HandleControl runs after every load, page turn, zoom and scroll, setting the buttons
' from page count, current page and zoom, and sets reachedLastPage once the last page is shown.
' That flag gates cmdNext for required questions. A stored non-empty answer also sets it, so a
' returning guest is not asked to read again.
Imports System.ComponentModel
Imports DAEIOBoard
Imports GdPicture9
Imports HelperLibrary

Public Class frmGuestQuestionDocumentViewer

    ' Variables
    Private selectedFile As BasicData.BDFiles = Nothing
    ''' <summary>
    ''' Set by HandleControl once the current page reaches the page count, or by RunWorkerCompleted
    ''' when a stored answer already has a value; nothing in this form sets it back to False, so
    ''' once set, cmdNext advances even if the guest pages back.
    ''' </summary>
    Private reachedLastPage As Boolean

    ''' <summary>
    ''' The file key comes from the question's custom column and is 0 when there is no question,
    ''' which makes the worker cancel instead of downloading.
    ''' </summary>
    Public ReadOnly Property FileSys() As Integer
        Get
            Return If(Question Is Nothing, 0, Question.CustomColumn.FileSys)
        End Get
    End Property

#Region " Button Events "

    Private Sub cmdBack_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles cmdBack.Click
        Try
            ' Go to the Previous Form
            Main.o.LoadForm.GuestBackButton(False, Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles cmdNext.Click
        Try
            ' Reaching the last page allows moving on whether or not the question is required; a
            ' required question short of it shows the read-whole-document message and stays; an
            ' optional question saves and moves on from any page.
            If reachedLastPage Then
                ' Save the Answer in Memory
                SaveAnswerInMemory()

                ' Go to the Next Form
                Main.o.LoadForm.GuestNextButton(Me)
            ElseIf QuestionRequired Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ReadWholeDocument, lblError, True)
            Else
                ' Save the Answer in Memory
                SaveAnswerInMemory()

                ' Go to the Next Form
                Main.o.LoadForm.GuestNextButton(Me)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
            ' Unlike the other handlers here, which only log, this one also shows the error to the
            ' guest.
            AdvMessageBox.Show(ex, "Error", HelperLibrary.AdvMessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Upserts this question's row in the shared g_GuestQuestionAnswers table: an existing row from
    ''' CurrentAnswer is overwritten in place, otherwise a new row is filled first and then added.
    ''' The stored answer is the file key itself, which RunWorkerCompleted later reads back from
    ''' CustomColumnValueToDBType to treat the document as already read.
    ''' </summary>
    Private Sub SaveAnswerInMemory()
        Dim row As DataRow = CurrentAnswer

        Dim UpdatingAnswer As Boolean = (row IsNot Nothing)

        If row Is Nothing Then
            row = Main.g_GuestQuestionAnswers.NewRow()
        End If

        ' Both key columns are written as 0 on every save, including updates of an existing row.
        row("QuestionAnswerSys") = 0
        row("QuestionSys") = QuestionSys
        row("GuestLogSys") = 0
        row("QuestionText") = QuestionText
        ' For example, a question whose custom column has FileSys 42 stores 42 in both Answer and
        ' CustomColumnValueToDBType.
        row("Answer") = FileSys
        row("CustomColumnValueToDBType") = FileSys
        row("IsSystem") = IsSystemQuestion
        row("CustomColumnSys") = CustomColumnSys
        row("MappedColumnName") = MappedColumnName

        ' Only new rows are added, because a row that already belongs to the table cannot be added
        ' to it again.
        If Not UpdatingAnswer Then
            Main.g_GuestQuestionAnswers.Rows.Add(row)
        End If
    End Sub


#End Region

#Region " Form Events "

    Private Sub frmGuestQuestionDocumentViewer_FormClosed(ByVal sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Only the form's reference is dropped; a cached entry in CurrentUser.Files keeps its
            ' own reference to the same object.
            selectedFile = Nothing

            ' The open document is closed before the viewer control itself is cleared and
            ' disposed.
            GdDocumentViewer.CloseDocument()
            GdDocumentViewer.Clear()
            GdDocumentViewer.Dispose()
            GdDocumentViewer = Nothing
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestQuestionDocumentViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Acceleration Flicker
            Me.DoubleBuffered = True

            Main.Log.WriteLine("Loading Guest Document Viewer Form")

            Dim LM As New GdPicture9.LicenseManager
            ' The license is registered before any viewer call in this handler, including the
            ' scroll settings and LoadFile.
            LM.RegisterKEY("YOUR-GDPICTURE-LICENSE-KEY")

            'Scaling Form View
            Main.globalClass.ResizeFormControls(Me, 16.0!)

            ' Set Instruction Label Message
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestDocumentViewerNext,
                                         Me.cmdNext, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestDocumentViewerBack,
                                         Me.cmdBack, True)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.PageUp,
                                         Me.btnPreviousPage, True)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.PageDown,
                                         Me.btnNextPage, True)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ZoomIn,
                                         Me.btnZoomIn, True)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ZoomOut,
                                         Me.btnZoomOut, True)

            ' Set Question to the Right Text Alignment
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel,
                                         Me.lblQuestionText, True)

            ' Right padding reserves a scroll bar's width and the label is capped at the remaining
            ' panel width, so long question text wraps and scrolls vertically; a height of
            ' Nothing, that is 0, leaves the height unlimited.
            Dim calculatedScrollBarWidth = System.Windows.Forms.SystemInformation.VerticalScrollBarWidth

            tblPanelQuestionText.Padding = New Padding(0, 0, calculatedScrollBarWidth, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False
            lblQuestionText.MaximumSize = New Size(tblPanelQuestionText.Width - calculatedScrollBarWidth, Nothing)
            lblQuestionText.TextAlign = QuestionTextAlignment
            lblQuestionText.Text = InsertNewLine(QuestionText)

            ' Scroll steps are fractions of the viewer height: a 500-pixel-high viewer scrolls 450
            ' pixels per large change and 200 per small change.
            GdDocumentViewer.ScrollLargeChange = CShort(GdDocumentViewer.Height * 0.9)
            GdDocumentViewer.ScrollSmallChange = CShort(GdDocumentViewer.Height * 0.4)

            lblError.Text = String.Empty

            ' LoadFile only starts the worker, so the HandleControl call after it may run before
            ' any document is displayed; RunWorkerCompleted calls HandleControl again once the
            ' file is shown.
            LoadFile()
            HandleControl()

            ' A required question whose document is not yet read starts with cmdNext in its
            ' disabled style; HandleControl restores the normal style when the last page is
            ' reached.
            If reachedLastPage = False AndAlso QuestionRequired Then
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestDocumentViewerNextDisabled,
                                            Me.cmdNext, True)
            End If

            Main.o.LoadForm.MainBackground(Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

#End Region

#Region " GDPicture "

    Private Sub btnNextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextPage.Click
        Try
            ' A non-OK GdPictureStatus is logged without throwing, and HandleControl then
            ' refreshes the buttons from the viewer's actual page and zoom.
            Dim status = GdDocumentViewer.DisplayNextPage()
            If status <> GdPictureStatus.OK Then
                Main.Log.WriteLine(String.Format("[GdPicture] Action: DisplayNextPage , Error: {0}", status))
            End If
            HandleControl()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub

    Private Sub btnPreviousPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviousPage.Click
        Try
            Dim status = GdDocumentViewer.DisplayPreviousPage()

            If status <> GdPictureStatus.OK Then
                Main.Log.WriteLine(String.Format("[GdPicture] Action: DisplayPreviousPage , Error: {0}", status))
            End If
            HandleControl()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomIn.Click
        Try
            Dim status = GdDocumentViewer.ZoomIN()

            If status <> GdPictureStatus.OK Then
                Main.Log.WriteLine(String.Format("[GdPicture] Action: ZoomIN , Error: {0}", status))
            End If
            HandleControl()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomOut.Click
        Try
            Dim status = GdDocumentViewer.ZoomOUT()

            If status <> GdPictureStatus.OK Then
                Main.Log.WriteLine(String.Format("[GdPicture] Action: ZoomOUT , Error: {0}", status))
            End If
            HandleControl()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub


    ''' <summary>
    ''' For example, with PageCount 3 on page 2 both page buttons are visible and enabled; on page 3
    ''' next is disabled and reachedLastPage becomes True. A one-page document hides both page
    ''' buttons and counts as read as soon as it is displayed, since CurrentPage 1 &gt;= PageCount
    ''' 1. With PageCount 0 all four buttons are disabled and nothing is marked read.
    ''' </summary>
    Public Sub HandleControl()
        Dim selected As Boolean = GdDocumentViewer.PageCount > 0

        btnNextPage.Visible = GdDocumentViewer.PageCount > 1
        btnPreviousPage.Visible = GdDocumentViewer.PageCount > 1

        btnNextPage.Enabled = selected AndAlso
                              GdDocumentViewer.CurrentPage < GdDocumentViewer.PageCount

        btnPreviousPage.Enabled = selected AndAlso
                                  GdDocumentViewer.CurrentPage > 1

        btnZoomIn.Enabled = selected AndAlso
                            GdDocumentViewer.Zoom < GdDocumentViewer.ZoomMax

        ' Zoom out stays enabled while zoom is above 0, zoom in while it is below ZoomMax.
        btnZoomOut.Enabled = selected AndAlso
                             GdDocumentViewer.Zoom > 0

        ' This block runs again on every later call made at the last page, each time clearing
        ' lblError and restoring the normal cmdNext style.
        If GdDocumentViewer.PageCount > 0 AndAlso GdDocumentViewer.CurrentPage >= GdDocumentViewer.PageCount Then
            reachedLastPage = True
            lblError.Text = ""
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestDocumentViewerNext,
                                            Me.cmdNext, True)
        End If
    End Sub


#End Region

    Private Sub frmGuestQuestionDocumentViewer_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        Try
            ' Any key release restarts the timer before the Enter check, including keys the form
            ' otherwise ignores.
            ResetTimer()

            If e.Handled = True Then
                Return
            End If

            ' Enter acts as cmdNext only when the button is enabled and visible, and calling the
            ' click handler directly goes through the same required and last-page checks.
            If e.KeyCode = Keys.Enter AndAlso cmdNext.Enabled AndAlso cmdNext.Visible Then
                e.Handled = True
                cmdNext_Click(Me, EventArgs.Empty)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Scrolling can change CurrentPage, so the buttons and reachedLastPage are recalculated, and
    ''' scrolling counts as activity for the timer.
    ''' </summary>
    Private Sub GdDocumentViewer_ScrollViewer() Handles GdDocumentViewer.ScrollViewer
        Try
            HandleControl()
            ResetTimer()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub LoadFile()
        'unload if already busy
        If bwLoadFile.IsBusy Then bwLoadFile.CancelAsync()
        bwLoadFile.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs off the UI thread and only fills selectedFile, touching no controls; display is left to
    ''' RunWorkerCompleted. A FileSys of 0 or less sets e.Cancel so nothing is displayed.
    ''' </summary>
    Private Sub bwLoadFile_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadFile.DoWork
        Dim hasError As Boolean = False
        Dim bytePDFDocument As Byte() = Nothing
        Dim dsfile As DataSet = Nothing

        If FileSys > 0 Then

            'Check if visitor file is already downloaded before if not download the file and store to visitor dictionary
            If Main.o.CurrentUser.Files IsNot Nothing AndAlso Main.o.CurrentUser.Files.ContainsKey(FileSys) Then
                ' A cached entry is reused without downloading; entries are cached only after a
                ' download that returned bytes.
                Me.selectedFile = Main.o.CurrentUser.Files(FileSys)
            End If

            If Me.selectedFile Is Nothing Then
                'Get file
                Try
                    ' A failed download is logged and flagged, but the file details are still
                    ' fetched afterwards.
                    bytePDFDocument = Main.daBoard.DownloadFile(CInt(Main.g_OrganizationSys), FileSys)
                Catch ex As Exception
                    Main.Log.WriteLine(ExceptionEx.ToStringRecursive(ex))
                    hasError = True
                End Try
                Try
                    'prepare object for pdf viewer
                    dsfile = Main.daBoard.GetFiles(New Integer() {FileSys}, New Boolean?(True), hasError)
                    Me.selectedFile = dsfile.ToList(Of BasicData.BDFiles)().FirstOrDefault()
                    ' FileData is set only when no error has been flagged. The details are cached
                    ' only with downloaded bytes, so a failed download is tried again next time
                    ' (GetFiles resets hasError, so the bytes are checked as well).
                    If Not hasError Then Me.selectedFile.FileData = bytePDFDocument

                    ' The dictionary is created on first use even when the download failed, so
                    ' later ContainsKey checks have a collection to query.
                    If Main.o.CurrentUser.Files Is Nothing Then Main.o.CurrentUser.Files = New Dictionary(Of Integer, BasicData.BDFiles)
                    If Not hasError AndAlso bytePDFDocument IsNot Nothing Then Main.o.CurrentUser.Files.AddOrUpdate(FileSys, Me.selectedFile)
                Finally
                    ' The DataSet is disposed whether or not the mapping succeeded; selectedFile
                    ' has already been built from it.
                    If dsfile IsNot Nothing Then
                        dsfile.Dispose()
                        dsfile = Nothing
                    End If
                End Try
            End If
        Else
            ' A cancelled run makes RunWorkerCompleted return before display and before
            ' HandleControl, so the buttons keep the state set during Load.
            e.Cancel = True
        End If
        bytePDFDocument = Nothing
    End Sub

    Private Sub bwLoadFile_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) _
                                                                                Handles bwLoadFile.RunWorkerCompleted
        Try
            ' Completion can arrive after the form has closed, so a disposed form is left
            ' untouched.
            If Me.IsDisposed Then
                Return ' stop if form is disposed already
            End If
            If Me.InvokeRequired Then
                ' if the result comes from a thread, BeginInvoke will trigger this same function but doing so from the proper thread
                Me.BeginInvoke(New RunWorkerCompletedEventHandler(AddressOf bwLoadFile_RunWorkerCompleted), New Object() {sender, e})
                Return
            End If

            ' An exception thrown in DoWork arrives as e.Error and is shown to the guest; both the
            ' error case and the cancelled case return before HandleControl.
            Me.UseWaitCursor = False
            If e.Error IsNot Nothing Then
                AdvMessageBox.Show(e.Error)
                Return
            ElseIf e.Cancelled Then
                Return
            End If

            If selectedFile IsNot Nothing Then
                ' FileData holds the bytes from either the cache or this run's download.
                GdDocumentViewer.DisplayFromByteArray(Me.selectedFile.FileData)
                ' The viewer starts on the first page, so previous stays disabled until
                ' HandleControl recalculates the buttons.
                btnPreviousPage.Enabled = False

                ' Get Answer from answer table
                Dim row As DataRow = CurrentAnswer
                ' A non-empty stored value means the document was already accepted; a guest
                ' returning with CustomColumnValueToDBType 42 can press next at once without
                ' paging to the end.
                If row IsNot Nothing AndAlso Not IsDBNull(row("CustomColumnValueToDBType")) _
                                                            AndAlso Convert.ToString(row("CustomColumnValueToDBType")) <> "" Then
                    reachedLastPage = True
                    GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestDocumentViewerNext,
                                                    Me.cmdNext, True)
                End If
            End If

            ' This runs after display so PageCount and CurrentPage describe the loaded document; a
            ' one-page document is marked read here.
            HandleControl()
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub
End Class
