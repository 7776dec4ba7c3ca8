' Admin form logic for three areas: the guest question list, the fingerprint settings tab and the
' saved-views list, plus the Save path that ties them together. Save checks the startup screen
' choice and the server address, tests the connection, rebuilds the views list for that server and
' then calls SaveSettings. The views list and fingerprint tab each set a loaded flag once they are
' filled. Errors in most handlers are written to the log rather than shown or rethrown.
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports ElreVex.Main
Imports GdPicture
Imports Microsoft.Win32
Imports DAEIOBoard.BasicData

Partial Public Class frmAdmin
    Inherits frmBase
#Region "Views Tab"
#End Region
#Region "tabViews"

    'Minor Version 1.1.1 - START
    Dim blnTabFingerPrintLoaded As Boolean
    'Minor Version 1.1.1 - END

#End Region

    ''' <summary>
    ''' Rebuilds lstGuestQuestions from Questions and restores a selection; each row's Tag holds its
    ''' BDQuestion so the row can be matched back by QuestionSys.
    ''' </summary>
    Private Sub LoadQuestionProfile(Optional questionSys As Integer? = Nothing, Optional reloadData As Boolean = True)
        Try
            If g_OrganizationSys = 0 Then Exit Sub

            ' Questions are refetched when asked for, or when the cached list is Nothing or empty,
            ' even with reloadData False.
            If reloadData OrElse Questions Is Nothing OrElse Questions.Count = 0 Then
                LoadQuestionsFromDBAndOrderThem()
            End If

            ' A missing or non-positive questionSys means "keep whatever is selected now": for
            ' example Nothing or 0 with a row selected takes that row's QuestionSys before the
            ' list is cleared.
            Dim reselect As Boolean? = If(questionSys Is Nothing, True, Not questionSys > 0)
            reselect = reselect AndAlso lstGuestQuestions.SelectedItems.Count > 0
            If reselect Then
                questionSys = lstGuestQuestions.SelectedItems(0).Tag.QuestionSys
            End If

            lstGuestQuestions.SuspendLayout()
            lstGuestQuestions.Items.Clear()
            For Each Question As BDQuestion In Questions
                Dim lsti As Object = New ListViewItem()

                lsti.Text = Question.QuestionText
                ' The three subitems follow the order of the list's columns after the question
                ' text: system, displayed and required, each shown as Yes or No.
                lsti.SubItems.Add(IIf(Question.IsSystem, "Yes", "No"))
                lsti.SubItems.Add(IIf(Question.DisplayQuestion, "Yes", "No"))
                lsti.SubItems.Add(IIf(Question.Required, "Yes", "No"))
                lsti.Tag = Question

                lstGuestQuestions.Items.Add(lsti)
            Next
            lstGuestQuestions.ResumeLayout()
            ' Indicate the available Guest questions should be reloaded
            g_GuestQuestionsNeedReload = True
            ' When questionSys is still Nothing the comparison is Nothing and the block is
            ' skipped.
            If questionSys > 0 Then
                For i As Integer = 0 To lstGuestQuestions.Items.Count - 1
                    If CType(lstGuestQuestions.Items(i).Tag, BDQuestion).QuestionSys = questionSys Then
                        lstGuestQuestions.Items(i).Selected = True
                        lstGuestQuestions.EnsureVisible(i)
                        lstGuestQuestions.FocusedItem = lstGuestQuestions.Items(i)
                        Exit For
                    End If
                Next i
                lstGuestQuestions.Focus()
            End If
            ' If no row matched, or nothing was requested, the first row is selected so the list
            ' always has a selection when it is not empty.
            If lstGuestQuestions.Items.Count > 0 Then
                If lstGuestQuestions.SelectedItems.Count = 0 Then
                    lstGuestQuestions.Items(0).Selected = True
                    lstGuestQuestions.FocusedItem = lstGuestQuestions.Items(0)
                    lstGuestQuestions.EnsureVisible(0)
                    lstGuestQuestions.Focus()
                End If
            End If
        Catch ex As Exception
            ' Any failure is logged and swallowed, so callers cannot tell that the list was not
            ' rebuilt.
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sizes a new column as a share of the list's width, minus one pixel: 25 percent of a
    ''' 400-pixel list gives 100 - 1 = 99.
    ''' </summary>
    Public Sub addColumn(ByVal lst As ListView, ByVal title As String, ByVal widthPercentage As Integer,
                         Optional ByVal horAlign As HorizontalAlignment = HorizontalAlignment.Left)
        Dim CH As New ColumnHeader
        CH.Text = title
        CH.TextAlign = horAlign

        CH.Width = CInt(widthPercentage / 100 * lst.Width) - 1
        lst.Columns.Add(CH)
    End Sub

    ''' <summary>
    ''' Copies the fingerprint globals into the controls; the settings panel is enabled only when
    ''' fingerprinting is on.
    ''' </summary>
    Public Sub LoadFingerPrintTab()
        If g_EnableFingerPrint = False Then
            chkEnableFingerprint.Checked = False
            pnlFingerprintSetting.Enabled = False

        Else
            chkEnableFingerprint.Checked = True
            pnlFingerprintSetting.Enabled = True
            chkAutomaticRegistration.Checked = g_RegisterFingerPrintAutomatically
            ' With no stored threshold the combo shows Normal and the value box shows 50.
            If g_AcceptanceThreshold = String.Empty Then
                cmbAcceptanceThreshold.SelectedItem = "Normal"
                txtValue.Text = "50"
            Else
                cmbAcceptanceThreshold.SelectedItem = g_AcceptanceThreshold
                ' The stored number is shown only for a Custom threshold that is zero or more;
                ' otherwise txtValue keeps its current text.
                If g_AcceptanceThreshold = "Custom" AndAlso g_AcceptanceThresholdValue >= 0 Then
                    txtValue.Text = g_AcceptanceThresholdValue.ToString()
                End If
            End If
            cmboFingerSamples.SelectedItem = g_SamplesPerFinger.ToString()
        End If
        ' Set in both branches, so the tab counts as loaded even when fingerprinting is off.
        blnTabFingerPrintLoaded = True
    End Sub

#Region "Save"

    ''' <summary>
    ''' Returns True only when the server is set and reachable, an organization is known and
    ''' SaveSettings succeeds; each False return leaves adminChanged as it was.
    ''' </summary>
    Private Function Save() As Boolean
        Dim defaultPage As String = cobStartupScreen.SelectedItem.ToString()
        Dim status() As String = {"Guest Login", "Visitor Login", "Patient Check In"}
        ' The startup screen must be usable, so choosing Status Board turns on the status view and
        ' any of the three login/check-in screens turns on guest login before the settings are
        ' saved.
        If defaultPage = "Status Board" Then
            chkEnableStatusView.Checked = True
        ElseIf Array.IndexOf(status, defaultPage) >= 0 Then
            chkGuestLoginEnabled.Checked = True
        End If

        If txtServer.Text = "" Then
            tabAdmin.SelectedIndex = tabAdmin.TabPages.IndexOf(tabGeneral)
            txtServer.Focus()
            AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.ServerAddressRequired), "Error", AdvMessageBoxIcon.WarningIcon)
            Return False
        End If
        ' The connection test comes before the views reload and before the organization check.
        If Not testServerConnection() Then Return False
        cmdTest_Click(Nothing, EventArgs.Empty)

        LoadViewsTabForServerChange()

        ' g_OrganizationSys is checked only after the server steps above, so a server that yields
        ' no organization stops the save here.
        If g_OrganizationSys = 0 Then Return False

        If Not SaveSettings() Then
            Return False
        Else
            ' The web service URL is set again only after the settings have been saved.
            o.DataAccess.SetWebServiceURL()
        End If

        adminChanged = False
        Return True

    End Function

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Try
                If Save() Then
                    ' Indicate we are done with the admin form.
                    AdminForm = Nothing
                    ' Allow the Show Menu Button to be shown
                    g_blnAppLoaded = True
                    If g_ShowOpenAppButton Then
                        MainScreenForm.ResetServiceConnection = True
                    End If


                    ' The main screen is shown only when Save returned True; on False the admin
                    ' form stays open.
                    ShowDefaultMainScreen(False, False, Me, False)

                End If
            Finally
                ' Runs whether Save succeeds, fails or throws, so the cursor is reset and the
                ' active localization cleared in every case.
                System.Windows.Forms.Cursor.Current = Cursors.Default
                g_ActiveLocalization = Nothing
            End Try
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds lstViews with a checkbox column for the default view and a name column, then fills
    ''' it from the server when the Views tab is enabled.
    ''' </summary>
    Public Sub LoadViewsTabForServerChange()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        cmdEditView.Enabled = False
        cmdDeleteView.Enabled = False
        lstViews.Clear()

        lstViews.View = View.Details
        lstViews.CheckBoxes = True
        lstViews.FullRowSelect = True
        lstViews.Width = tabViews.Width - 20
        lstViews.Location = New Point(0, lstViews.Location.Y)
        ViewsColumnHeader = New ColumnHeader()
        ViewsColumnHeader.Text = "Default"
        ViewsColumnHeader.TextAlign = HorizontalAlignment.Center
        ' The Default column takes a fifth of the list's width, rounded down; for a 500-pixel list
        ' that is 100 pixels.
        ViewsColumnHeader.Width = CInt(Int(lstViews.Width / 5))
        lstViews.Columns.Add(ViewsColumnHeader)

        ViewsColumnHeader = New ColumnHeader()
        ViewsColumnHeader.Text = "View Name"
        ViewsColumnHeader.TextAlign = HorizontalAlignment.Center
        ' The name column takes the rest less 20 pixels: 500 - 100 - 20 = 380.
        ViewsColumnHeader.Width = CInt(lstViews.Width - Int(lstViews.Width / 5) - 20)
        lstViews.Columns.Add(ViewsColumnHeader)

        Try
            If tabAdmin.TabPages.Item(tabAdmin.TabPages.IndexOf(tabViews)).Enabled Then
                ViewsDS = New DataSet()
                Dim selectSQL As String = "EXEC eb_Views_GetByOrganizationSys @OrganizationSys = "
                selectSQL = selectSQL & o.DataAccess.DBInNum(CStr(g_OrganizationSys), False)
                ViewsDS = o.DataAccess.LoadSQLFromWeb(selectSQL)
                Dim defaultFound As Boolean = False
                If ViewsDS IsNot Nothing Then
                    If ViewsDS.Tables.Count > 0 Then
                        'load 
                        For i As Integer = 0 To ViewsDS.Tables(0).Rows.Count - 1
                            LstiViews = New ListViewItem
                            ' The first cell stays blank because it only carries the checkbox; the
                            ' view name goes in the subitem.
                            LstiViews.Text = Nothing
                            CellText = ViewsDS.Tables(0).Rows(i)("ViewName").ToString
                            LstiViews.SubItems.Add(CellText)
                            lstViews.Items.Add(LstiViews)
                            ' Tag holds ViewSys as a string, which is compared with g_DefaultView
                            ' as text.
                            lstViews.Items(i).Tag = ViewsDS.Tables(0).Rows(i)("ViewSys").ToString
                            If lstViews.Items(i).Tag.ToString = g_DefaultView.ToString Then
                                lstViews.Items(i).Checked = True
                                defaultFound = True
                            End If
                        Next
                    End If
                End If
                ' When views exist but none matches the stored default, the first view becomes the
                ' default and is written to the per-user registry.
                If lstViews.Items.Count >= 1 AndAlso Not defaultFound AndAlso lstViews.Items(0).Tag <> g_DefaultView.ToString Then

                    g_DefaultView = Integer.Parse(lstViews.Items(0).Tag.ToString)
                    Try
                        Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DefaultView", g_DefaultView)
                        ' The first row is checked only if the registry write succeeds;
                        ' g_DefaultView has already changed either way.
                        lstViews.Items(0).Checked = True
                    Catch ex As Exception
                        Log.WriteLine(ex)
                    End Try
                End If

                ' Set only when the Views tab is enabled and no error occurred before this point.
                blnTabViewsLoaded = True
            End If
        Catch e As Exception
            Log.WriteLine(e)
        End Try

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
End Class
