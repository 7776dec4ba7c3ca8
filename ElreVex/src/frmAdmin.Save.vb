' Saves the kiosk admin settings and refreshes the admin lists that depend on the server. The Save
' button handler calls Save, which matches the feature checkboxes to the chosen startup screen,
' requires a server address, and tests the connection and login. Only after that does it store
' settings and reload the views list for the server. On success the handler clears question
' caches, passes idle-update and face-sync settings to the main screen and returns to it. The
' guest question loader rebuilds its list from the ordered question collection and keeps the
' selection by QuestionSys.
Option Explicit On

Imports DAEIOBoard
Imports HelperLibrary
Imports Microsoft.Win32
Imports System.Threading
Imports System.Linq
Imports System.Drawing.Printing
Imports HardwareAgentAdmin
Imports System.Timers
Imports Newtonsoft.Json.Linq

Partial Public Class frmAdmin
    Inherits frmBase

#Region "Views Tab..."

#End Region

#Region "Guest Questions..."

    ''' <summary>
    ''' Rebuilds the guest question list and selects the question with the given QuestionSys. If
    ''' none is given, it keeps the row that was selected before the rebuild, and otherwise falls
    ''' back to the first row.
    ''' </summary>
    Private Sub LoadQuestionProfile(Optional ByVal questionSys As Integer? = Nothing, Optional ByVal reloadData As Boolean = True)
        Try
            ' With no organization there are no questions to load, so the list is left untouched.
            If Main.g_OrganizationSys = 0 Then Return

            ' Passing reloadData as False reuses the cached Questions, but an empty or missing
            ' cache still forces a database load.
            If reloadData OrElse Questions Is Nothing OrElse Questions.Count = 0 Then LoadQuestionsFromDBAndOrderThem()

            ' The If operator treats a missing value like a non-positive one, so the current
            ' selection is captured before Items.Clear wipes it.
            If If(questionSys Is Nothing, True, questionSys <= 0) Then
                If lstGuestQuestions.SelectedItems.Count > 0 Then questionSys = CType(lstGuestQuestions.SelectedItems(0).Tag, BasicData.BDQuestion).QuestionSys
            End If

            ' Suspending layout during the bulk clear and add avoids a relayout for every row.
            lstGuestQuestions.SuspendLayout()
            lstGuestQuestions.Items.Clear()

            For Each q As BasicData.BDQuestion In Questions
                Dim lsti As New ListViewItem
                lsti.Text = q.QuestionText
                lsti.SubItems.Add(IIf(q.IsSystem, "Yes", "No"))
                lsti.SubItems.Add(IIf(q.DisplayQuestion, "Yes", "No"))
                lsti.SubItems.Add(IIf(q.Required, "Yes", "No"))
                lsti.Tag = q

                lstGuestQuestions.Items.Add(lsti)
            Next
            lstGuestQuestions.ResumeLayout()

            ' Signals that guest questions must be refetched, since this list may now differ from
            ' what other screens hold.
            g_GuestQuestionsNeedReload = True

            ' When questionSys is still Nothing, the comparison yields Nothing, which If treats as
            ' False, so the reselect step is skipped.
            If questionSys > 0 Then
                For i As Integer = 0 To lstGuestQuestions.Items.Count - 1
                    Dim useControlQuestionSys As Integer = DirectCast(lstGuestQuestions.Items(i).Tag, BasicData.BDQuestion).QuestionSys
                    If useControlQuestionSys = questionSys Then
                        lstGuestQuestions.Items(i).Selected = True
                        lstGuestQuestions.EnsureVisible(i)
                        lstGuestQuestions.FocusedItem = lstGuestQuestions.Items(i)
                        Exit For
                    End If
                Next
                lstGuestQuestions.Focus()
            End If

            ' Makes sure a non-empty list always ends with a focused selection, for example when
            ' the remembered question no longer exists.
            If lstGuestQuestions.Items.Count > 0 AndAlso lstGuestQuestions.SelectedItems.Count = 0 Then
                lstGuestQuestions.Items(0).Selected = True
                lstGuestQuestions.FocusedItem = lstGuestQuestions.Items(0)
                lstGuestQuestions.EnsureVisible(0)
                lstGuestQuestions.Focus()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

#Region "Events..."

    ''' <summary>
    ''' Sets the width as a percentage of the list's current width, minus one pixel. For example, 25
    ''' percent of a 400-pixel list gives CInt(100) - 1 = 99.
    ''' </summary>
    Public Sub AddColumn(ByVal lst As ListView, ByVal title As String, ByVal widthPercentage As Integer, Optional ByVal horAlign As HorizontalAlignment = HorizontalAlignment.Left)
        Dim c As New ColumnHeader
        c.Text = title
        c.TextAlign = horAlign
        c.Width = CInt(widthPercentage / 100 * lst.Width) - 1
        lst.Columns.Add(c)
    End Sub

    Private Function Save() As Boolean

        ' A startup screen is only useful if its feature is on. Status Board enables the status
        ' view, and the three login or check-in screens enable guest login.
        Dim stringselectedValue As String = cboStartupScreen.SelectedItem.ToString()
        Dim arrayOptions() As String = {"Guest Login", "Visitor Login", "Patient Check In"}
        If stringselectedValue = "Status Board" Then
            chkEnableStatusView.Checked = True
        ElseIf Array.IndexOf(arrayOptions, stringselectedValue) >= 0 Then
            chkGuestLoginEnabled.Checked = True
        End If

        ' A blank server address sends the user to the General tab with focus on the field, before
        ' any network test runs.
        If txtServer.Text = "" Then
            tabAdmin.SelectedIndex = tabAdmin.TabPages.IndexOf(tabGeneral)
            txtServer.Focus()
            AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.ServerAddressRequired), "Error", AdvMessageBoxIcon.Error)
            Return False
        End If

        If Not testServerConnection() Then
            Return False
        End If

        ' The flag is cleared before the test handler runs and is read right after it. That way
        ' only a result from this test can allow the save.
        testLoginBeforeSaveSuccess = False
        tabAdmin.Enabled = False
        cmdTest_Click(Nothing, EventArgs.Empty)

        If testLoginBeforeSaveSuccess Then
            ' This path returns with the tabs still disabled. The caller's Finally block
            ' re-enables them.
            If g_OrganizationSys = 0 Then
                Return False
            Else
                If Not SaveSettings() Then
                    If Not tabAdmin Is Nothing Then
                        tabAdmin.Enabled = True
                        lblMessage.Visible = False
                    End If
                    Return False
                End If
            End If
            ' The views reload and the web service URL update run only after SaveSettings
            ' succeeds, so they use the newly saved server and organization.
            LoadViewsTabForServerChange()
            o.DataAccess.SetWebServiceURL()
            adminChanged = False
            Return True
        Else
            If Not tabAdmin Is Nothing Then
                tabAdmin.Enabled = True
                lblMessage.Visible = False
            End If
            Return False
        End If

    End Function

    ''' <summary>
    ''' Shows a wait cursor and a message and disables the tabs while saving. After a successful
    ''' Save it applies the new settings to the main screen.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            lblMessage.Visible = True
            lblMessage.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.GuestSignInLoading)
            lblMessage.Update()
            If Not tabAdmin Is Nothing Then
                tabAdmin.Enabled = False
            End If

            Try
                If Save() Then
                    ' Clearing both question caches makes the login screens refetch questions
                    ' under the saved settings.
                    g_BDGuestLoginQuestionsCache.Clear()
                    g_BDStaffLoginQuestionsCache = Nothing
                    AdminForm = Nothing
                    g_blnAppLoaded = True

                    If g_ShowOpenAppButton Then MainScreenForm.ResetServiceConnection = True
                    If g_ShowOpenMusteringButton Then MainScreenForm.ResetServiceConnectionForMustering = True

                    ResetLocalization()
                    ' Copies the idle window and wait settings before the timer is started or
                    ' stopped below, so a running updater uses the new values.
                    If MainScreenForm.IdleUpdater IsNot Nothing Then
                        MainScreenForm.IdleUpdater.IdleWaitPeriod = g_IdleWaitPeriod
                        MainScreenForm.IdleUpdater.IdleWindowStart = g_IdleWindowStart
                        MainScreenForm.IdleUpdater.IdleWindowEnd = g_IdleWindowEnd
                    End If
                    If g_EnableAutoUpdates Then
                        MainScreenForm.IdleUpdater?.StartTimer()
                    Else
                        MainScreenForm.IdleUpdater?.StopTimer()
                    End If
                    ' The 60000 ms (one minute) timer is created and wired to its handler only
                    ' once. Later saves just start or stop the same instance, so the Elapsed
                    ' handler is never attached twice.
                    If g_EnableAutoFaceSync Then
                        If g_FaceSyncTimer Is Nothing Then
                            g_FaceSyncTimer = New System.Timers.Timer(60000)
                            AddHandler g_FaceSyncTimer.Elapsed, AddressOf MainScreenForm.g_FaceSyncTimer_Elapsed
                        End If
                        g_FaceSyncTimer.Start()
                    ElseIf Not g_FaceSyncTimer Is Nothing Then
                        g_FaceSyncTimer.Stop()
                    End If
                    ShowDefaultMainScreen(False, False, Me, False)
                End If
            Finally
                ' Runs whether Save succeeded, failed or threw, so the cursor and tabs are always
                ' restored.
                Cursor.Current = Cursors.Default
                If Not tabAdmin Is Nothing Then
                    tabAdmin.Enabled = True
                    lblMessage.Visible = False
                End If
            End Try
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the views list with a Default checkbox column and a name column, then loads the
    ''' organization's views. The checked item marks the default view, and if that view is missing
    ''' the first view becomes the default.
    ''' </summary>
    Public Sub LoadViewsTabForServerChange()
        Cursor.Current = Cursors.WaitCursor
        cmdEditView.Enabled = False
        cmdDeleteView.Enabled = False
        lstViews.Clear()
        lstViews.View = View.Details
        lstViews.CheckBoxes = True
        lstViews.FullRowSelect = True
        ' Column widths follow the tab width. A 520-pixel tab gives a 500-pixel list, a 100-pixel
        ' Default column and a 500 - 100 - 20 = 380-pixel name column.
        lstViews.Width = tabViews.Width - 20
        lstViews.Location = New System.Drawing.Point(0, lstViews.Location.Y)
        ViewsColumnHeader = New ColumnHeader()
        ViewsColumnHeader.Text = "Default"
        ViewsColumnHeader.TextAlign = HorizontalAlignment.Center
        ViewsColumnHeader.Width = Int(lstViews.Width / 5)
        lstViews.Columns.Add(ViewsColumnHeader)
        ViewsColumnHeader = New ColumnHeader()
        ViewsColumnHeader.Text = "View Name"
        ViewsColumnHeader.TextAlign = HorizontalAlignment.Center
        ViewsColumnHeader.Width = lstViews.Width - Int(lstViews.Width / 5) - 20
        lstViews.Columns.Add(ViewsColumnHeader)
        Try
            ' Views are only queried when the Views tab is enabled. Otherwise blnTabViewsLoaded
            ' stays unchanged.
            If tabAdmin.TabPages(tabAdmin.TabPages.IndexOf(tabViews)).Enabled Then
                ViewsDS = New DataSet
                ' The organization number is added to the stored procedure call through DBInNum
                ' before the SQL is sent to the web data service.
                Dim sql As String = "EXEC eb_Views_GetByOrganizationSys @OrganizationSys = "
                sql = sql & o.DataAccess.DBInNum(g_OrganizationSys, False)
                ViewsDS = o.DataAccess.LoadSQLFromWeb(sql)
                Dim NewDefaultViewApplied As Boolean = False
                If (Not ViewsDS Is Nothing AndAlso ViewsDS.Tables.Count > 0) Then

                    For intLoop As Integer = 0 To ViewsDS.Tables(0).Rows.Count - 1

                        LstiViews = New ListViewItem

                        LstiViews.Text = Nothing
                        CellText = ViewsDS.Tables(0).Rows(intLoop).Item("ViewName").ToString
                        LstiViews.SubItems.Add(CellText)

                        lstViews.Items.Add(LstiViews)
                        ' Each item's Tag holds the ViewSys as a string, so the default view match
                        ' below compares strings.
                        lstViews.Items(intLoop).Tag = (ViewsDS.Tables(0).Rows(intLoop).Item("ViewSys").ToString)

                        If lstViews.Items(intLoop).Tag.ToString = g_DefaultView.ToString Then
                            lstViews.Items(intLoop).Checked = True
                            NewDefaultViewApplied = True
                        End If

                    Next intLoop

                End If
                ' If no loaded view matched the stored default, the first view becomes the
                ' default, is checked and is saved to the current user's registry key.
                If lstViews.Items.Count >= 1 AndAlso NewDefaultViewApplied = False Then
                    If lstViews.Items(0).Tag <> g_DefaultView.ToString Then
                        'default program to first view if not seen
                        g_DefaultView = Integer.Parse(lstViews.Items(0).Tag.ToString)
                        Try
                            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DefaultView", g_DefaultView)
                            lstViews.Items(0).Checked = True
                        Catch ex As Exception
                            Log.WriteLine(ex)
                        End Try
                    End If
                End If

                ' Marks the views tab as loaded, even when the query returned no rows.
                blnTabViewsLoaded = True
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

#End Region

End Class
