' Shows the signed-in user's notes eight at a time in lstNotes and lets the user page through
' them, switch between unread and all notes, and open, delete and print them. GetNotes fills the
' list from eb_GetContactNotes using the shared lngCurrentRow. The paging handlers pick the unread
' or all query by comparing lblNowShowing's text with the unread caption, so that label doubles as
' the mode flag. Both print buttons build a report into the strNoteText field, and
' CreateTempFileForPrinting writes it to a file, opens streamToPrint on it and calls Print, which
' raises printNotes_PrintPage once per page to read lines from that stream.
Imports System.IO
Imports System.Text
Imports EioboardAppUtilityService.GlobalMessages
Imports ElreVex.Main

Public Class frmReadNotes

    Inherits frmBase

    ''' <summary>
    ''' 1-based number of the first row on the current page, moved in steps of 8; GetNotes puts this
    ''' field, not its parameter, into the query.
    ''' </summary>
    Private lngCurrentRow As Long
    ''' <summary>
    ''' Report text built by the print handlers and written out by CreateTempFileForPrinting; the
    ''' local variables of the same name in GetNotes and cmdDetails_Click hide this field, so those
    ''' methods never change it.
    ''' </summary>
    Private strNoteText As String
    ''' <summary>
    ''' Open only while Print runs; PrintPage reads on from wherever the previous page stopped, so
    ''' the stream position carries the job across pages.
    ''' </summary>
    Private streamToPrint As StreamReader

    ''' <summary>
    ''' Runs on every activation, including a return from the note window. lblNowShowing, which
    ''' paging reads as the mode, is set in Load and by All and Unread, not here.
    ''' </summary>
    Private Sub frmReadNotes_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ApplySettings(ButtonMessages.PageBackward, cmdPrevPage, True)
            ApplySettings(ButtonMessages.All, cmdAll, True)
            ApplySettings(ButtonMessages.PageForward, cmdNextPage, True)
            ApplySettings(ButtonMessages.Back, cmdBack, True)
            ApplySettings(ButtonMessages.PrintUnread, cmdPrintNotes, True)
            ApplySettings(ButtonMessages.Print, cmdPrint, True)
            ApplySettings(ButtonMessages.Unread, cmdUnread, True)
            ApplySettings(ButtonMessages.Details, cmdDetails, True)
            ApplySettings(ButtonMessages.Delete, cmdDelete, True)

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmReadNotes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Log.WriteLine("Loading Read Notes Form")
            ' The PrintPage handler is bound with Handles, so assigning this field attaches it to
            ' the new document; both print buttons rely on Load having run first.
            printNotes = New Drawing.Printing.PrintDocument()
            printNotes.DocumentName = "Workplace Notes"
            globalClass.ResizeFormControls(Me, 16)

            ApplySettings(LabelMessages.Displaying, lblDisplaying, True)
            ApplySettings(LabelMessages.CounterLabel, lblCounter, False)
            ApplySettings(LabelMessages.ShowingUnreadNotes, lblNowShowing, True)

            ' Designer widths are scaled by the screen ratio once per load, so a column 100 wide
            ' at a ratio of 1.5 becomes 150.
            lstNotes.Columns(0).Width = lstNotes.Columns(0).Width * g_ScreenWidthRatio
            lstNotes.Columns(1).Width = lstNotes.Columns(1).Width * g_ScreenWidthRatio
            lstNotes.Columns(2).Width = lstNotes.Columns(2).Width * g_ScreenWidthRatio

            ' Must be set before GetNotes, which reads the field for its starting row.
            lngCurrentRow = 1
            GetNotes(1, 1)

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            o.LoadForm.LoggedIn(Me)
            ' Clearing the shared reference makes the next opening build a new form instead of
            ' reusing this one.
            ReadNotesForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAll.Click
        Try
            lngCurrentRow = 1
            ' Passing 0 turns the unread filter off; the label change that follows is what later
            ' pages read to stay in all mode.
            GetNotes(0, 1)
            ApplySettings(LabelMessages.ShowingAllNotes, lblNowShowing, True)

            LoggedInForm.logOffCounter = g_AutoLogOffAfter
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one page into lstNotes and updates the range label and the paging buttons.
    ''' intUnreadOnly (1 or 0) goes into the query, while lngStartingRow only drives the label and
    ''' the previous button, so callers set lngCurrentRow to the same value first.
    ''' </summary>
    Private Sub GetNotes(ByVal intUnreadOnly As Integer, ByVal lngStartingRow As Long)

        Dim dsData As DataSet
        Dim i As Long
        Dim strDateSent As String
        Dim strSentBy As String
        Dim lngSentBySys As Long
        Dim lngNoteSys As Long
        Dim strNoteText As String
        Dim lvw As ListViewItem
        Dim counter As Integer

        lstNotes.Items.Clear()
        counter = 0

        ' Arguments are the contact, the first row, a page size of 8, NULL, the unread flag and 1,
        ' joined into the statement text.
        g_strSQL =
            "EXEC eb_GetContactNotes " & o.CurrentUser.ContactSys & "," & lngCurrentRow & ",8,NULL, " & intUnreadOnly & ",1"
        dsData = o.DataAccess.LoadSQLFromWeb(g_strSQL)

        ' With no table returned, the range label is hidden and counter stays 0, which disables
        ' next below.
        If dsData.Tables.Count <> 0 Then
            For i = 0 To dsData.Tables(0).Rows.Count - 1
                strDateSent = FormatDateTime(o.DataAccess.DBOStr(dsData.Tables(0).Rows(i).Item("DateEntered")),
                                             DateFormat.GeneralDate)
                strSentBy = dsData.Tables(0).Rows(i).Item("EnteredByName")
                lngSentBySys = dsData.Tables(0).Rows(i).Item("EnteredBySys")
                strNoteText = dsData.Tables(0).Rows(i).Item("NoteText")
                lngNoteSys = dsData.Tables(0).Rows(i).Item("NoteSys")

                lvw = New ListViewItem()
                lvw.Text = strDateSent
                lvw.SubItems.Add(strSentBy)
                lvw.SubItems.Add(strNoteText)
                ' Subitem 3 holds NoteSys, which delete, details and mark-as-read read back as the
                ' note key; subitem 4 holds EnteredBySys.
                lvw.SubItems.Add(lngNoteSys)
                lvw.SubItems.Add(lngSentBySys)
                lstNotes.Items.Add(lvw)
                counter = counter + 1
            Next

            ' Shows the first and last row numbers of the page: starting at 9 with 5 rows gives "9
            ' - 13".
            lblDisplaying.Text = GetText(LabelMessages.Displaying) & " " & lngStartingRow & " - " & (counter +
                                                                                                     lngStartingRow -
                                                                                                     1)
            lblDisplaying.Visible = True
        Else
            lblDisplaying.Visible = False
        End If

        ' Next is enabled only when a full page came back: 8 rows enables it, 5 rows or none
        ' disables it.
        If counter Mod 8 <> 0 Or counter = 0 Then
            cmdNextPage.Enabled = False
        Else
            cmdNextPage.Enabled = True
        End If

        ' Disabling previous on the first page keeps the button from moving lngCurrentRow below 1.
        If lngStartingRow = 1 Then
            cmdPrevPage.Enabled = False
        Else
            cmdPrevPage.Enabled = True
        End If
    End Sub


    Private Sub cmdUnread_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUnread.Click
        Try
            lngCurrentRow = 1
            ApplySettings(LabelMessages.ShowingUnreadNotes, lblNowShowing, True)
            GetNotes(1, 1)
            LoggedInForm.logOffCounter = g_AutoLogOffAfter
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdNextPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNextPage.Click
        Try
            ' The mode is taken from the label text, so the unread caption must match GetText
            ' exactly for unread paging to continue.
            lngCurrentRow = lngCurrentRow + 8
            If lblNowShowing.Text = GetText(LabelMessages.ShowingUnreadNotes) Then
                GetNotes(1, lngCurrentRow)
            Else
                GetNotes(0, lngCurrentRow)
            End If
            LoggedInForm.logOffCounter = g_AutoLogOffAfter
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdPrevPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrevPage.Click
        Try
            If lngCurrentRow >= 0 Then
                ' Going back from row 17 loads from row 9.
                lngCurrentRow = lngCurrentRow - 8
                If lblNowShowing.Text = GetText(LabelMessages.ShowingUnreadNotes) Then
                    GetNotes(1, lngCurrentRow)
                Else
                    GetNotes(0, lngCurrentRow)
                End If
                LoggedInForm.logOffCounter = g_AutoLogOffAfter
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Try
            Dim i As Integer
            Dim c As Integer = lstNotes.Items.Count
            If c <> 0 Then
                ' i starts at 0; after RemoveAt the later items shift down one place, so i stays
                ' put and c shrinks. With items 0 and 1 selected, both are deleted at i = 0.
                While i <= c - 1
                    If lstNotes.Items(i).Selected = True Then
                        ' Each selected note is deleted on the server, by NoteSys and the current
                        ' user, before it leaves the list; the page is not reloaded, so it stays
                        ' short until the next refresh.
                        g_strSQL = "EXEC eb_DeleteNote " & lstNotes.Items(i).SubItems(3).Text & "," & o.CurrentUser.UserSys
                        o.DataAccess.ExecuteSQLFromWeb(g_strSQL)
                        lstNotes.Items.RemoveAt(i)
                        c -= 1
                    Else
                        i += 1
                    End If
                End While
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDetails.Click
        Try
            'Log user activity (to prevent auto log out)
            Try
                LoggedInForm.logOffCounter = g_AutoLogOffAfter
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
            Dim i As Integer
            Dim c As Integer = lstNotes.Items.Count
            Dim strDateSent As String
            Dim strSentBy As String
            Dim strNoteText As String
            If c <> 0 Then
                ' Only the first selected note opens, because of the Exit For below.
                For i = 0 To c - 1
                    If lstNotes.Items(i).Selected = True Then
                        strDateSent = lstNotes.Items(i).SubItems(0).Text
                        strSentBy = lstNotes.Items(i).SubItems(1).Text
                        strNoteText = lstNotes.Items(i).SubItems(2).Text
                        ' One note window is reused across openings and created only when none
                        ' exists.
                        If NoteForm Is Nothing Then NoteForm = New frmNote()


                        ' The note is stamped read with the current time before it is shown; the
                        ' rows already in the list keep their place until the list is reloaded.
                        g_strSQL = "UPDATE notes set DateRead = " + o.DataAccess.DBIn(Now, False, False, False, False) + " WHERE NoteSys= " +
                                   lstNotes.Items(i).SubItems(3).Text
                        o.DataAccess.ExecuteSQLFromWeb(g_strSQL)
                        NoteForm.FillNoteData(strDateSent, strSentBy, strNoteText)
                        NoteForm.BackgroundImageType = Me.BackgroundImageType
                        NoteForm.UseBackgroundImage = Me.UseBackgroundImage

                        NoteForm.Show()
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    Private Sub CreateTempFileForPrinting()
        Dim fs As FileStream

        ' Keeps everything up to and including the last backslash, so "\Apps\Prog.exe" becomes
        ' "\Apps\Temp Note.txt".
        Dim strPath As String = System.Windows.Forms.Application.ExecutablePath
        strPath = strPath.Remove(strPath.LastIndexOf("\") + 1, strPath.Length - (strPath.LastIndexOf("\") + 1))
        strPath += "Temp Note.txt"
        If File.Exists(strPath) Then
            File.Delete(strPath)
        End If
        fs = File.Create(strPath)
        ' GetBytes returns only the encoded text, with no byte-order mark, even though the
        ' encoding is built to emit one.
        Dim info As Byte() = New UTF8Encoding(True).GetBytes(strNoteText)
        fs.Write(info, 0, info.Length)
        fs.Close()

        ' The reader has to be open before Print, since PrintPage reads each page's lines from it.
        streamToPrint = New StreamReader(strPath)
        Try
            ' Print raises PrintPage repeatedly until HasMorePages is False; the Finally closes
            ' and deletes the file even when printing throws, and the exception then reaches the
            ' calling handler's Try, which logs it.
            printNotes.Print()
        Finally
            streamToPrint.Close()
            File.Delete(strPath)
        End Try
    End Sub

    Private Sub cmdPrintNotes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrintNotes.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                printNotes.DocumentName = "Workplace Notes"

                ' Starting the report afresh stops text from an earlier print job from carrying
                ' over.
                strNoteText = ""
                strNoteText = "Workplace notes for: " & o.CurrentUser.FirstName & " " & o.CurrentUser.LastName &
                              " printed: " & FormatDateTime(Now(), DateFormat.GeneralDate) & "." & vbCrLf & vbCrLf
                Dim i As Long = 1
                ' Starts at row 1, so every unread note is printed whatever page the list is
                ' showing.
                g_strSQL =
                    "EXEC eb_GetContactNotes " & o.CurrentUser.ContactSys & ",1,NULL," &
                    o.CurrentUser.UserSys & ",1"
                Dim dsData As DataSet = o.DataAccess.LoadSQLFromWeb(g_strSQL)

                Dim strDateSent As String
                Dim strSentBy As String
                Dim strText As String

                ' When no table comes back, no file is written and nothing is printed.
                If dsData.Tables.Count <> 0 Then

                    For i = 0 To dsData.Tables(0).Rows.Count - 1
                        ' Date and sender are padded to 24 and 31 characters so they line up as
                        ' columns in the fixed-width font used by PrintPage.
                        strDateSent =
                            FormatDateTime(o.DataAccess.DBOStr(dsData.Tables(0).Rows(CInt(i)).Item("DateEntered")),
                                           DateFormat.GeneralDate).
                                ToString.PadRight(24)
                        strSentBy = dsData.Tables(0).Rows(CInt(i)).Item("EnteredByName").ToString.PadRight(31)
                        strText = dsData.Tables(0).Rows(CInt(i)).Item("NoteText") & vbCrLf & vbCrLf
                        strNoteText = strNoteText & vbCrLf & strDateSent & strSentBy & vbCrLf & strText
                    Next

                    CreateTempFileForPrinting()
                End If
            Finally
                Cursor.Current = Cursors.Default
            End Try
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub printNotes_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) _
        Handles printNotes.PrintPage
        Try
            ' Initialize variables for printing.
            Dim linesPerPage As Single = 0
            Dim yPosition As Single = 0
            Dim count As Integer = 0
            Dim leftMargin As Single = e.MarginBounds.Left
            Dim topMargin As Single = e.MarginBounds.Top
            Dim line As String = Nothing

            ' Set up the font to be used for printing.
            Dim printFont As Font =
                    New Font("Courier New", 12, System.Drawing.FontStyle.Regular)

            ' Calculate the number of lines per page.
            If e.MarginBounds.Height < 0 Then
                ' A negative margin height falls back to g_ScreenHeight for the page height.
                linesPerPage = g_ScreenHeight / printFont.GetHeight(e.Graphics)
            Else
                linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)
            End If

            ' Iterate over the file, printing each line.
            While count < linesPerPage
                line = streamToPrint.ReadLine()
                If line Is Nothing Then Exit While
                yPosition = topMargin + count * printFont.GetHeight(e.Graphics)
                e.Graphics.DrawString(line, printFont,
                             System.Drawing.Brushes.Black, leftMargin, yPosition,
                             New StringFormat())
                count += 1
            End While

            ' If more lines exist, print another page.
            If (Not line Is Nothing) Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Prints only the selected rows, using the text already formatted in the list; when nothing is
    ''' selected, no file is written and nothing prints.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim i As Integer
        Dim c As Integer
        Dim strDateSent As String
        Dim strSentBy As String
        Dim strText As String
        Dim itemSelected As Boolean
        Try

            Cursor.Current = Cursors.WaitCursor
            Try
                c = lstNotes.Items.Count
                printNotes.DocumentName = "Workplace Notes"

                strNoteText = ""
                strNoteText = "Workplace notes for: " & o.CurrentUser.FirstName & " " & o.CurrentUser.LastName &
                              " printed: " & FormatDateTime(Now(), DateFormat.GeneralDate) & "." & vbCrLf & vbCrLf
                If c <> 0 Then
                    For i = 0 To c - 1
                        If lstNotes.Items(i).Selected = True Then
                            strDateSent = lstNotes.Items(i).SubItems(0).Text.PadRight(24)
                            strSentBy = lstNotes.Items(i).SubItems(1).Text.PadRight(31)
                            strText = lstNotes.Items(i).SubItems(2).Text
                            strNoteText = strNoteText & vbCrLf & strDateSent & strSentBy & vbCrLf & strText
                            itemSelected = True
                        End If
                    Next
                    If itemSelected Then
                        CreateTempFileForPrinting()
                    End If
                End If
            Finally
                Cursor.Current = Cursors.Default
            End Try
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lets code outside this form set the counter label's text.
    ''' </summary>
    Public Sub SetCounterLabelText(ByVal value As String)
        lblCounter.Text = value
    End Sub

    ''' <summary>
    ''' Clears the shared reference after closing so the next opening builds a new form.
    ''' </summary>
    Public Sub CloseForm()
        Close()
        ReadNotesForm = Nothing
    End Sub
End Class
