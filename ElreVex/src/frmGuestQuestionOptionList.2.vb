' Asks a guest one question by showing its answer options in a list and storing the choice in the
' shared g_GuestQuestionAnswers table. Loading starts a background worker that fetches the options
' into the options list; once it completes, the list view is built on the UI thread and a saved
' answer or default is preselected. Only after that does bFormLoaded turn True, so selection
' changes start saving the answer and may auto-proceed. Next, Enter and auto-proceed all go
' through cmdNext_Click, which checks required questions, saves, and navigates forward.
Imports HelperLibrary

Public Class frmGuestQuestionOptionList

    ''' <summary>
    ''' Filled by LoadOptionsList on the worker thread and read only after the worker completes, by
    ''' BuildOptionList on the UI thread.
    ''' </summary>
    Protected options As New List(Of DAEIOBoard.BasicData.IBasicData)
    ''' <summary>
    ''' Gates the selection handler so that selections made while the list is being built and
    ''' preselected do not save or auto-proceed.
    ''' </summary>
    Private bFormLoaded As Boolean = False

    Protected Sub cmdBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            Main.o.LoadForm.GuestBackButton(False, Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Protected Overridable ReadOnly Property OptionRequiredLabelMessage() As GlobalMessages.LabelMessages
        Get
            Return GlobalMessages.LabelMessages.SelectOptionBeforeContinuing
        End Get
    End Property

    Protected Overridable ReadOnly Property NoneOptionLabelMessage() As GlobalMessages.LabelMessages
        Get
            Return GlobalMessages.LabelMessages.GuestOptionButtonFieldNoneOption
        End Get
    End Property

    Protected Sub cmdNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            ' The "none" row's Tag is an empty string, not IBasicData, so choosing it counts as no
            ' selection here; that only blocks a required question, which never has a "none" row
            ' anyway.
            If Not (lstOptions.SelectedItems.Count > 0 AndAlso lstOptions.SelectedItems(0).Tag IsNot Nothing AndAlso TypeOf (lstOptions.SelectedItems(0).Tag) Is DAEIOBoard.BasicData.IBasicData) AndAlso
                    QuestionRequired Then
                GlobalMessages.ApplySettings(OptionRequiredLabelMessage, lblError, True)
                Return
            End If

            ' Clearing the flag before saving and navigating stops later selection changes on this
            ' form from saving again or re-entering this handler through auto-proceed.
            bFormLoaded = False
            SaveAnswer()

            Main.o.LoadForm.GuestNextButton(Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the background worker, so it only fills options and touches no controls; the locale
    ''' is passed only when a localization is active, otherwise Nothing.
    ''' </summary>
    Protected Overridable Sub LoadOptionsList()
        Dim aryNative As List(Of DAEIOBoard.BasicData.BDCustomColumnOptions)
        If g_ActiveLocalization IsNot Nothing Then
            aryNative = DataSetEx.ToList(Of DAEIOBoard.BasicData.BDCustomColumnOptions)(daBoard.GetCustomColumnOptions(Nothing, {CustomColumnSys}, g_ActiveLocalization.LocaleSys, Nothing))
        Else
            aryNative = DataSetEx.ToList(Of DAEIOBoard.BasicData.BDCustomColumnOptions)(daBoard.GetCustomColumnOptions(Nothing, {CustomColumnSys}, Nothing, Nothing))
        End If

        ' Cleared before refilling so a repeated load does not duplicate options.
        options.Clear()
        For Each bd As DAEIOBoard.BasicData.IBasicData In aryNative
            options.Add(bd)
        Next
    End Sub

    Public Sub BuildOptionList()
        lstOptions.SuspendLayout()
        ' ListView.Clear removes columns as well as items, so the single column is recreated on
        ' every build.
        lstOptions.Clear()
        lstOptions.View = View.Details
        lstOptions.FullRowSelect = True

        Dim chName As New ColumnHeader

        chName.Text = QuestionOptionsCaption
        chName.TextAlign = HorizontalAlignment.Center
        ' The column takes 96% of the list width, e.g. a 500-pixel list gives a 480-pixel column.
        chName.Width = lstOptions.Width * 0.96


        lstOptions.Columns.Add(chName)

        Try
            If options.Count > 0 Then
                Dim item As New ListViewItem
                ' Optional questions get a leading "none" row at index 0, with an empty second
                ' column and an empty-string Tag, which SelectOption, SaveAnswer and cmdNext_Click
                ' all treat as no option.
                If Not QuestionRequired Then
                    item.Text = GlobalMessages.GetText(NoneOptionLabelMessage)
                    item.SubItems.Add("")
                    item.Tag = ""
                    lstOptions.Items.Add(item)
                End If
                For i As Integer = 0 To options.Count - 1
                    item = New ListViewItem
                    item.Text = options(i).Name
                    ' The option's Sys is kept as text in the second column; SelectOption and the
                    ' DefaultValue match in OnLoadingInitialAnswer both compare against it.
                    item.SubItems.Add(options(i).Sys.ToString)
                    item.Tag = options(i)
                    lstOptions.Items.Add(item)
                Next
            ElseIf Main.o.DataAccess.exFromLoadSQL IsNot Nothing Then
                AdvMessageBox.Show(Main.o.DataAccess.exFromLoadSQL, "Error", AdvMessageBoxIcon.Error)
                Main.o.DataAccess.exFromLoadSQL = Nothing
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
        lstOptions.ResumeLayout()
        'fix for the incorrect focus of Asynchronous issue
        Me.lstOptions.Focus()
        Cursor.Current = Cursors.Default

    End Sub

    Protected Sub lsvCompany_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstOptions.SelectedIndexChanged
    End Sub

    Protected Overridable Sub SaveAnswer()
        Dim bProceedWithDR As Boolean = False
        Dim bdSelectedOption As DAEIOBoard.BasicData.IBasicData = Nothing

        ' An option is taken only when exactly one row is selected and it is not the "none" row at
        ' index 0 of an optional question; otherwise bdSelectedOption stays Nothing and the answer
        ' is saved with null option fields.
        If lstOptions.SelectedIndices.Count = 1 Then
            If QuestionRequired Then
                bProceedWithDR = True
            ElseIf lstOptions.Items(lstOptions.SelectedIndices(0)).Index > 0 _
                OrElse QuestionRequired Then
                bProceedWithDR = True
            End If
        End If

        If bProceedWithDR Then
            bdSelectedOption = DirectCast(lstOptions.Items(lstOptions.SelectedIndices(0)).Tag, DAEIOBoard.BasicData.IBasicData)
        End If

        ' An existing answer row for this question is updated in place; otherwise a new row is
        ' filled first and only then added to the table, so the table never holds a half-filled
        ' row.
        Dim drAnswer As DataRow = CurrentAnswer
        Dim bAlreadyLoaded As Boolean = (drAnswer IsNot Nothing)
        If drAnswer Is Nothing Then
            drAnswer = g_GuestQuestionAnswers.NewRow()
        End If

        ' Overridable so derived forms can write different columns for the same row.
        Me.OnSavingSelectedAnswer(drAnswer, bdSelectedOption)

        If Not bAlreadyLoaded Then
            g_GuestQuestionAnswers.Rows.Add(drAnswer)
        End If

    End Sub

    Private Sub lstOptions_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lstOptions.ItemSelectionChanged
        If e.IsSelected Then
            Try
                MyBase.ResetTimer()
                Main.o.Functions.ManageListViewSelectionColors(lstOptions)

                ' Before loading finishes, a selection only resets the timer and recolors the
                ' list.
                If Not bFormLoaded Then Return

                SaveAnswer()

                If QuestionAutoProceed Then
                    cmdNext_Click(sender, e)
                End If
            Catch ex As Exception
                Main.Log.WriteLine(ex)
            End Try
        End If
    End Sub

    Protected Overridable Sub OnSavingSelectedAnswer(drAnswer As DataRow, bdOption As DAEIOBoard.BasicData.IBasicData)
        ' Sys values of 0 for the answer and guest log are placeholders written into every saved
        ' row.
        drAnswer("QuestionAnswerSys") = 0
        drAnswer("QuestionSys") = QuestionSys
        drAnswer("GuestLogSys") = 0
        drAnswer("QuestionText") = lblQuestionText.Text

        ' Only an option with a positive Sys is stored; a Nothing option writes DBNull into all
        ' three answer columns.
        If bdOption IsNot Nothing AndAlso bdOption.Sys > 0 Then
            drAnswer("CustomColumnOptionSys") = bdOption.Sys
            drAnswer("Answer") = bdOption.Name
            drAnswer("CustomColumnValueToDBType") = bdOption.Name
        Else
            drAnswer("CustomColumnOptionSys") = DBNull.Value
            drAnswer("Answer") = DBNull.Value
            drAnswer("CustomColumnValueToDBType") = DBNull.Value
        End If

        drAnswer("IsSystem") = IsSystemQuestion
        drAnswer("CustomColumnSys") = CustomColumnSys

        drAnswer("MappedColumnName") = MappedColumnName
    End Sub

    Protected Sub frmGuestCompany_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestOptionListFieldBack, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestOptionListFieldNext, cmdNext, True)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing both when there is no saved row and when the saved option column is DBNull.
    ''' </summary>
    Protected Overridable Function GetSysFromDrAnswer(drAnswer As DataRow) As Integer?
        If drAnswer Is Nothing Then
            Return Nothing
        Else
            Dim oVal = drAnswer("CustomColumnOptionSys")
            If IsDBNull(oVal) Then
                Return Nothing
            Else
                Return Convert.ToInt32(oVal)
            End If
        End If
    End Function

    Protected Overridable Function GetTextFromDrAnswer(drAnswer As DataRow) As String
        If drAnswer Is Nothing Then
            Return Nothing
        Else
            Dim oVal = drAnswer("Answer")
            If IsDBNull(oVal) Then
                Return Nothing
            Else
                Return Convert.ToString(oVal)
            End If
        End If
    End Function

    Protected Function SelectOption(sys As Integer) As Boolean
        For i As Integer = 0 To lstOptions.Items.Count - 1
            ' Rows with a blank second column, such as the "none" row, are skipped so CInt never
            ' sees empty text.
            If Not String.IsNullOrWhiteSpace(lstOptions.Items(i).SubItems(1).Text) AndAlso CInt(lstOptions.Items(i).SubItems(1).Text) = sys Then
                lstOptions.Items(i).Selected = True
                lstOptions.FocusedItem = lstOptions.Items(i)
                lstOptions.EnsureVisible(i)
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Preselection order: the saved option Sys for any guest; else, for patients, a row whose
    ''' display text equals the saved answer; else the row whose Sys text equals DefaultValue. Only
    ''' the first match is selected.
    ''' </summary>
    Protected Overridable Sub OnLoadingInitialAnswer(drAnswer As DataRow)
        Dim sys As Integer? = GetSysFromDrAnswer(drAnswer)
        Dim txt As String = GetTextFromDrAnswer(drAnswer)

        If drAnswer IsNot Nothing AndAlso sys.HasValue Then 'Regardless of the Guest type
            SelectOption(sys.Value)
        ElseIf (g_GuestUserTypeOption = UserTypes.Patient) AndAlso drAnswer IsNot Nothing AndAlso txt IsNot Nothing Then 'If it is a patient profile
            For i As Integer = 0 To lstOptions.Items.Count - 1
                If lstOptions.Items(i).Text = txt Then
                    lstOptions.Items(i).Selected = True
                    lstOptions.FocusedItem = lstOptions.Items(i)
                    lstOptions.EnsureVisible(i)
                    Exit For
                End If
            Next
        ElseIf Not String.IsNullOrEmpty(DefaultValue) Then
            'Default answer from Options table if it is not in DB (Visitor log list)
            For i As Integer = 0 To lstOptions.Items.Count - 1
                If lstOptions.Items(i).SubItems(1).Text = DefaultValue Then
                    lstOptions.Items(i).Selected = True
                    lstOptions.FocusedItem = lstOptions.Items(i)
                    lstOptions.EnsureVisible(i)
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub frmGuestQuestionOptionList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Skips runtime setup when the form is opened in the designer.
            If Me.DesignMode Then Exit Sub
            Main.Log.WriteLine("Loading GuestCompany Form")
            Main.globalClass.ResizeFormControls(Me, 16)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, lblQuestionText, True)
            lblError.Text = String.Empty

            Dim verticalScrollBarWidth As Integer = SystemInformation.VerticalScrollBarWidth
            ' Right padding equal to the scroll bar width keeps the question text from sitting
            ' under a vertical scroll bar.
            Me.tblPanelQuestionText.Padding = New Padding(0, 0, verticalScrollBarWidth, 0)

            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False

            ' A maximum height of 0 leaves height unlimited while capping width, so long question
            ' text wraps inside the panel.
            lblQuestionText.MaximumSize = New Size(tblPanelQuestionText.Width - verticalScrollBarWidth, 0)

            lstOptions.Activation = ItemActivation.OneClick

            lblQuestionText.TextAlign = Me.QuestionTextAlignment
            lblQuestionText.Text = Me.QuestionText

            ' Options are fetched off the UI thread; the list is built in
            ' bwLoadData_RunWorkerCompleted.
            bwLoadData.RunWorkerAsync()

            Main.o.LoadForm.MainBackground(Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub lstOptions_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstOptions.KeyPress
        Try
            ' Enter (character 13) acts like the Next button, including the required-question
            ' check.
            If e.KeyChar = Chr(13) Then
                Me.cmdNext_Click(sender, e)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub bwLoadData_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadData.DoWork
        LoadOptionsList()
    End Sub

    Private Sub bwLoadData_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadData.RunWorkerCompleted
        Try
            If Me.IsDisposed Then Return
            If e.Cancelled Then Return
            ' Re-posts itself to the UI thread if raised elsewhere, since everything after this
            ' touches controls.
            If InvokeRequired Then
                BeginInvoke(New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadData_RunWorkerCompleted), sender, e)
                Return
            End If

            If UseWaitCursor Then
                UseWaitCursor = False
            End If

            ' A failed load is logged and the list is not built, so bFormLoaded stays False and
            ' selections never save.
            If e.[Error] IsNot Nothing Then
                Main.Log.WriteLine(e.[Error])
                Return
            End If

            BuildOptionList()
            OnLoadingInitialAnswer(CurrentAnswer)
            ' When nothing was preselected, an optional question selects the "none" row at index
            ' 0, while a required question selects row 0 only to scroll it into view and then
            ' deselects it, leaving the question unanswered. Because bFormLoaded is still False,
            ' neither selection saves.
            If lstOptions.Items.Count > 0 AndAlso lstOptions.SelectedIndices.Count = 0 Then
                If Not QuestionRequired Then
                    lstOptions.Items(0).Selected = True
                    lstOptions.EnsureVisible(0)
                Else
                    lstOptions.Items(0).Selected = True
                    lstOptions.EnsureVisible(0)
                    lstOptions.Items(0).Selected = False
                End If
            End If

            bFormLoaded = True
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

End Class
