Imports HelperLibrary
Imports DAEIOBoard.BasicData

''' <summary>
''' The tab pages other forms open the admin screen on, the loaders of the status button,
''' returning button and visitor question lists, and the handlers of the list tabs, the text boxes'
''' on-screen keyboard and the Cancel, Exit and Admin PIN buttons.
''' </summary>
Partial Public Class frmAdmin
    Inherits frmBase

    Public Enum AdminTabPages
        General = 0
        Options
        Status
        VisitorManagement
        CustomTexts
        Comms
        FaceScanner
        Camera
        Views
        StatusButtons
        ReturningButtons
        DoorControl
        ScreenLocking
        AutoUpdate
        Logs
        GuestQuestions
    End Enum

    Public Enum QuestionProfileMode
        NORMAL
        NEW_
        EDIT
        CLONE
    End Enum

    ''' <summary>
    ''' Shows the page; the visitor questions page lies inside the Visitor Management tab.
    ''' </summary>
    Public Sub SelectTabPage(ByVal page As AdminTabPages)
        Dim pages() As TabPage = {tabGeneral, tabOptions, tabStatus, TabVisitorManagement, TabCustomTexts, tabComms, TabFaceScanner,
                                  tabCamera, tabViews, tabStatusButtons, tabReturningButtons, tabDoorControl, TabScreenLocking, tabAutoUpdate, tabLogs}
        If page = AdminTabPages.GuestQuestions Then
            tabAdmin.SelectedTab = TabVisitorManagement
            TabControlVisitor.SelectedTab = tabGuestQuestions
        ElseIf tabAdmin.TabPages.Contains(pages(page)) Then
            tabAdmin.SelectedTab = pages(page)
        End If
        currentTab = page
    End Sub

    Public Sub LoadGuestQuestionsTab(Optional ByVal questionSys As Integer? = Nothing, Optional ByVal reloadData As Boolean = True)
        LoadQuestionProfile(questionSys, reloadData)
    End Sub

    ''' <summary>
    ''' Fills lstStatusButtons in display order; the row of each button is kept in its Tag, and the
    ''' button whose StatusButtonSys is given is selected.
    ''' </summary>
    Public Sub LoadStatusButtonsTab(ByVal statusButtonSys As Integer?)
        FillButtonList(lstStatusButtons, "EXEC eb_StatusButtons_GetByOrganizationSys @OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False), "StatusButtonSys", "Status", statusButtonSys)
    End Sub

    Public Sub LoadReturningButtonsTab(ByVal returningButtonSys As Integer?)
        FillButtonList(lstReturningButtons, "EXEC eb_ReturningButtons_GetByOrganizationSys @OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False), "ReturningButtonSys", Nothing, returningButtonSys)
    End Sub

    Private Sub FillButtonList(ByVal lst As ListView, ByVal sql As String, ByVal keyColumn As String, ByVal secondColumn As String, ByVal selectSys As Integer?)
        Try
            If lst.Columns.Count = 0 Then
                AddColumn(lst, "Caption", If(secondColumn Is Nothing, 100, 60))
                If secondColumn IsNot Nothing Then AddColumn(lst, "Mapping Status", 40)
            End If
            lst.Items.Clear()
            Dim ds As DataSet = o.DataAccess.LoadSQLFromWeb(sql)
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return
            For Each row As DataRow In ds.Tables(0).Rows
                Dim lsti As New ListViewItem(row("ButtonCaption").ToString)
                If secondColumn IsNot Nothing Then lsti.SubItems.Add(If(ds.Tables(0).Columns.Contains(secondColumn), row(secondColumn).ToString, ""))
                lsti.Tag = row
                lst.Items.Add(lsti)
                If selectSys.HasValue AndAlso row(keyColumn).ToString = selectSys.Value.ToString Then lsti.Selected = True
            Next
            If lst.Items.Count > 0 AndAlso lst.SelectedItems.Count = 0 Then lst.Items(0).Selected = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Function SelectedSys(ByVal lst As ListView, ByVal keyColumn As String) As Integer
        If lst.SelectedItems.Count = 0 Then Return -1
        Return Convert.ToInt32(CType(lst.SelectedItems(0).Tag, DataRow)(keyColumn))
    End Function

    Private Sub tabAdmin_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabAdmin.SelectedIndexChanged
        Try
            If tabAdmin.SelectedTab Is tabStatusButtons Then
                LoadStatusButtonsTab(Nothing)
            ElseIf tabAdmin.SelectedTab Is tabReturningButtons Then
                LoadReturningButtonsTab(Nothing)
            ElseIf tabAdmin.SelectedTab Is tabViews Then
                LoadViewsTabForServerChange()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdNewStatusButton_Click(sender As Object, e As EventArgs) Handles cmdNewStatusButton.Click, cmdEditStatusButton.Click
        Dim buttonSys As Integer = If(sender Is cmdEditStatusButton, SelectedSys(lstStatusButtons, "StatusButtonSys"), -1)
        If sender Is cmdEditStatusButton AndAlso buttonSys = -1 Then Return
        DefineStatusButtonForm = New frmDefineStatusesButtons
        DefineStatusButtonForm.StatutsButtonSys = buttonSys
        DefineStatusButtonForm.Show()
        Me.Hide()
    End Sub

    Private Sub cmdNewReturningButton_Click(sender As Object, e As EventArgs) Handles cmdNewReturningButton.Click, cmdEditReturningButton.Click
        Dim buttonSys As Integer = If(sender Is cmdEditReturningButton, SelectedSys(lstReturningButtons, "ReturningButtonSys"), -1)
        If sender Is cmdEditReturningButton AndAlso buttonSys = -1 Then Return
        DefineReturningButtonForm = New frmDefineReturningButtons
        DefineReturningButtonForm.ReturningButtonSys = buttonSys
        DefineReturningButtonForm.Show()
        Me.Hide()
    End Sub

    Private Sub cmdNewView_Click(sender As Object, e As EventArgs) Handles cmdNewView.Click, cmdEditView.Click, lstViews.MouseDoubleClick
        Dim viewSys As Integer = -1
        If sender IsNot cmdNewView Then
            If lstViews.SelectedItems.Count = 0 Then Return
            viewSys = Convert.ToInt32(lstViews.SelectedItems(0).Tag)
        End If
        AddEditView = New frmAddEditView
        AddEditView.ViewId = viewSys
        AddEditView.Show()
        Me.Hide()
    End Sub

    Private Sub btnNewQuestion_Click(sender As Object, e As EventArgs) Handles btnNewQuestion.Click, btnEditQuestion.Click, lstGuestQuestions.MouseDoubleClick
        If sender IsNot btnNewQuestion AndAlso lstGuestQuestions.SelectedItems.Count = 0 Then Return
        AddEditGuestQuestion = New frmAddEditGuestQuestion
        ' The question belongs to the profile the list shows.
        AddEditGuestQuestion.CurrentQuestionProfileSys = If(TryCast(cmbQuestionProfiles.SelectedItem, BDQuestionProfile)?.QuestionProfileSys, g_ActiveQuestionProfile)
        If sender IsNot btnNewQuestion Then AddEditGuestQuestion.CurrentQuestionSys = CType(lstGuestQuestions.SelectedItems(0).Tag, BDQuestion).QuestionSys
        AddEditGuestQuestion.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' "View Email Alerts": the email alerts queued on the server from the start date to the end
    ''' date (that whole day), listed in dgvLog.
    ''' </summary>
    Private Sub btnDispatchQueue_Click(sender As Object, e As EventArgs) Handles btnDispatchQueue.Click
        Try
            lblSlowLogsQuery.Visible = True
            lblSlowLogsQuery.Update()
            Dim ds As DataSet = o.DataAccess.LoadSQLFromWeb("EXEC eb_GetDispatchQueue @StartDateTime = " & o.DataAccess.DBInDate(dtpDispatchStart.Value.Date) &
                                                            ", @EndDateTime = " & o.DataAccess.DBInDate(dtpDispatchEnd.Value.Date.AddDays(1)))
            dgvLog.DataSource = If(ds Is Nothing OrElse ds.Tables.Count = 0, Nothing, ds.Tables(0))
        Catch ex As Exception
            Log.WriteLine(ex)
        Finally
            lblSlowLogsQuery.Visible = False
        End Try
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
            ' A save refused while closing keeps the screen open.
            If Visible Then Return
            AdminForm = Nothing
            ShowDefaultMainScreen()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdExitApplication_Click(sender As Object, e As EventArgs) Handles cmdExitApplication.Click
        ApplicationExit()
    End Sub

    Private Sub btnAdminPassword_Click(sender As Object, e As EventArgs) Handles btnAdminPassword.Click
        Using adminPassword As New frmAdminPassword
            adminPassword.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Opens the on-screen keyboard for the clicked text box; only one keyboard is open at a time.
    ''' </summary>
    Private Sub txt_MouseClick(sender As Object, e As MouseEventArgs) Handles txtAnonymousVisitorName.MouseClick, txtAutoLogOff.MouseClick,
            txtComment.MouseClick, txtDoorOpenTime.MouseClick, txtGuestQuestionTimeout.MouseClick, txtGuestSummaryPageLocation.MouseClick,
            txtPassword.MouseClick, txtProfileName.MouseClick, txtResourceScheduleDays.MouseClick, txtRoomViewRefreshInterval.MouseClick,
            txtScreenLockingTimeout.MouseClick, txtSearchBackgrounds.MouseClick, txtSearchButtons.MouseClick, txtSearchCustomControls.MouseClick,
            txtSearchLabels.MouseClick, txtSearchPopups.MouseClick, txtSearchTextBoxes.MouseClick, txtServer.MouseClick, txtUserName.MouseClick,
            txtValue.MouseClick, txtWatchlistEmail.MouseClick
        Try
            If KeyboardForm Is Nothing Then
                KeyboardForm = New frmKeyBoard()
                KeyboardForm.ShowKeyboard(CType(sender, TextBox), CType(sender, TextBox).MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Standard, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub lst_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lstGuestQuestions.DrawColumnHeader,
            lstReturningButtons.DrawColumnHeader, lstStatusButtons.DrawColumnHeader, lstViews.DrawColumnHeader
        e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(8, 65, 120)), e.Bounds)
        e.Graphics.DrawString(e.Header.Text, e.Font, Brushes.White, e.Bounds)
    End Sub

    Private Sub lst_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lstGuestQuestions.DrawItem,
            lstReturningButtons.DrawItem, lstStatusButtons.DrawItem, lstViews.DrawItem
        e.DrawDefault = True
        ' Setting a colour repaints the item, so it is set only once (else the list repaints for ever).
        If e.ItemIndex Mod 2 = 1 AndAlso e.Item.BackColor <> Color.FromArgb(247, 249, 252) Then
            e.Item.BackColor = Color.FromArgb(247, 249, 252)
            e.Item.ForeColor = Color.Black
            e.Item.UseItemStyleForSubItems = True
        End If
    End Sub

    ''' <summary>
    ''' Points the data access at the address in txtServer and checks that the server answers.
    ''' </summary>
    Private Function testServerConnection() As Boolean
        Try
            txtServer.Text = o.DataAccess.FormatServerAddress(txtServer.Text)
            g_strEIOBoardServer = txtServer.Text
            o.DataAccess.SetWebServiceURL()
            Dim failure As Object = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
            If failure Is Nothing Then Return True
            Log.WriteLine(failure)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
        AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.TestConnectionFailed), "Error", AdvMessageBoxIcon.Error)
        Return False
    End Function

    ''' <summary>
    ''' Logs in with the user name and password of the General tab. On success the organization
    ''' of that user becomes the kiosk's and testLoginBeforeSaveSuccess is set; Save calls this
    ''' with no sender and then shows no success message.
    ''' </summary>
    Private Sub cmdTest_Click(sender As Object, e As EventArgs) Handles cmdTest.Click
        testLoginBeforeSaveSuccess = False
        Try
            If txtUserName.Text.Trim = "" Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.UsernameRequired), "Error", AdvMessageBoxIcon.Error)
                Return
            End If
            If sender IsNot Nothing AndAlso Not testServerConnection() Then Return
            Dim login As BDLoginCheck = DataSetEx.ToList(Of BDLoginCheck)(daBoard.LoginCheck(txtUserName.Text, txtPassword.Text, 0)).FirstOrDefault()
            If login Is Nothing OrElse login.OrganizationSys <= 0 Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.InvalidUsernamePassword), "Error", AdvMessageBoxIcon.Error)
                Return
            End If
            g_OrganizationSys = login.OrganizationSys
            testLoginBeforeSaveSuccess = True
            If sender IsNot Nothing Then AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.TestConnectionSucceeded), "Test", AdvMessageBoxIcon.Information)
        Catch ex As Exception
            Log.WriteLine(ex)
            AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.TestConnectionFailed), "Error", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Questions of the profile chosen in cmbQuestionProfiles (else the active one), in display
    ''' order.
    ''' </summary>
    Private Sub LoadQuestionsFromDBAndOrderThem()
        Dim profileSys As Integer? = If(g_ActiveQuestionProfile > 0, g_ActiveQuestionProfile, CType(Nothing, Integer?))
        If cmbQuestionProfiles.SelectedItem IsNot Nothing Then profileSys = CType(cmbQuestionProfiles.SelectedItem, BDQuestionProfile).QuestionProfileSys
        Questions = daBoard.GetQuestionsEx(g_OrganizationSys, Nothing, True, Nothing, Nothing, Nothing, profileSys).OrderBy(Function(q) q.DisplayOrder).ToList()
    End Sub

    Private Sub btnUpQuestion_Click(sender As Object, e As EventArgs) Handles btnUpQuestion.Click, btnDownQuestion.Click
        If lstGuestQuestions.SelectedItems.Count = 0 Then Return
        Dim question As BDQuestion = CType(lstGuestQuestions.SelectedItems(0).Tag, BDQuestion)
        Dim index As Integer = Questions.IndexOf(question)
        Dim target As Integer = If(sender Is btnUpQuestion, index - 1, index + 1)
        If index < 0 OrElse target < 0 OrElse target >= Questions.Count Then Return
        Questions.RemoveAt(index)
        Questions.Insert(target, question)
        For i As Integer = 0 To Questions.Count - 1
            Questions(i).DisplayOrder = i + 1
        Next
        saveGuestQuestionsOrder = True
        LoadQuestionProfile(question.QuestionSys, False)
    End Sub

    ''' <summary>
    ''' Restarts a running CR5400 reader with the settings of the ID scanner tab when they differ
    ''' from the saved ones, and stops it when it is switched off.
    ''' </summary>
    Private Sub CheckCR5400SettingsForUpdates()
        If GemaltoScannerCR5400 Is Nothing OrElse Not GemaltoScannerCR5400.IsRunning Then Return
        If Not chkEnableCR5400.Checked Then
            StopGemaltoCR5400()
        ElseIf chkEnableCR5400Logging.Checked <> g_enableCR5400Logging OrElse chkCR5400SendImage.Checked <> g_enableCR5400SendImage Then
            StopGemaltoCR5400()
            g_enableCR5400Logging = chkEnableCR5400Logging.Checked
            g_enableCR5400SendImage = chkCR5400SendImage.Checked
            StartGemaltoCR5400()
        End If
    End Sub

    ''' <summary>
    ''' Links each field of the label template to the user field chosen for it in
    ''' dgvTemplateFields (Main.SetLabelTemplateUserField), as label printing reads them back.
    ''' </summary>
    Private Sub SaveLabelPrintingTemplate()
        For Each row As DataGridViewRow In dgvTemplateFields.Rows
            Dim fieldName As String = Convert.ToString(row.Cells(ColumnFieldName.Index).Value)
            If String.IsNullOrEmpty(fieldName) Then Continue For
            SetLabelTemplateUserField(g_LabelPrintingTemplatePath, fieldName, Convert.ToInt32(If(row.Cells(ColumnUserField.Index).Value, 0)))
        Next
    End Sub

    ''' <summary>
    ''' Saves what the admin screen keeps on the server: the visitor question order changed with
    ''' the up and down buttons. False when the server refuses it.
    ''' </summary>
    Private Function SaveDBSettings() As Boolean
        Try
            If saveGuestQuestionsOrder AndAlso Questions IsNot Nothing AndAlso Questions.Count > 0 Then
                If daBoard.InsertUpdateQuestions(Questions.ToArray()) Is Nothing Then Return False
                saveGuestQuestionsOrder = False
            End If
            Return True
        Catch ex As Exception
            Log.WriteLine(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the kiosk's registry key to disk at once.
    ''' </summary>
    Private Sub FlushRegistry()
        Try
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Sytaria\EIOBoardKiosk", True)
                If key IsNot Nothing Then key.Flush()
            End Using
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the customization grids' edits: each table's changed rows were already written to the
    ''' registry by their cells, so only the tables' change state is committed here.
    ''' </summary>
    Private Sub SaveCustomizationsTabGrids()
        For Each table As DataTable In {tableBackgrounds, tableLabels, tableButtons, tableTextBoxes, tableCustomControls, tablePopups}
            If table IsNot Nothing Then table.AcceptChanges()
        Next
        saveCustomizationSettings = False
    End Sub

    ''' <summary>
    ''' The unique-visitor filter needs its question answered: with Name and Company, Date of Birth
    ''' or Government ID, that question of the active profile is shown and required, as the
    ''' question profile migration does.
    ''' </summary>
    Private Sub ModifyQuestionsBasedOnCurrentSettings()
        Dim mapped As DAEIOBoard.CustomColumnMappedColumn
        Select Case g_GuestUniqueVisitorFilter
            Case UniqueVisitorFilters.NameAndCompany : mapped = DAEIOBoard.CustomColumnMappedColumn.CompanyName
            Case UniqueVisitorFilters.NameAndDOB : mapped = DAEIOBoard.CustomColumnMappedColumn.DOB
            Case UniqueVisitorFilters.NameAndGovernmentID : mapped = DAEIOBoard.CustomColumnMappedColumn.VisitorID
            Case Else : Return
        End Select
        If g_OrganizationSys <= 0 Then Return
        Dim profileQuestions As List(Of BDQuestion) = daBoard.GetQuestionsEx(g_OrganizationSys, Nothing, True, Nothing, Nothing, Nothing, If(g_ActiveQuestionProfile > 0, g_ActiveQuestionProfile, CType(Nothing, Integer?)))
        Dim question As BDQuestion = profileQuestions.FirstOrDefault(Function(x) x.CustomColumn IsNot Nothing AndAlso x.CustomColumn.MappedColumn = mapped)
        If question Is Nothing OrElse (question.DisplayQuestion AndAlso question.Required) Then Return
        question.DisplayQuestion = True
        question.Required = True
        daBoard.InsertUpdateQuestions({question})
    End Sub

End Class
