' Shows a guest question's choices as a one-column list view, records the chosen option in the
' shared guest answer table, and moves the guest on. The Load handler sets up the layout and
' starts a background worker. The worker's DoWork runs LoadOptionsList, which fills the shared
' options list with custom column options. On completion, the list is built and a stored answer or
' default is restored. Only then is bFormLoaded set, so later selections save the answer and may
' auto-advance. Next checks required questions, saves, and navigates. Overridable members let
' derived forms change the option source, the labels and how an answer maps onto the DataRow.
Imports System.Windows.Forms.ListView
Imports DAEIOBoard
Imports HelperLibrary

Public Class frmGuestQuestionOptionList
    Inherits frmGuestBase
    ''' <summary>
    ''' Filled on the worker thread by LoadOptionsList and read on the UI thread by BuildOptionList,
    ''' which only runs from RunWorkerCompleted after DoWork has finished.
    ''' </summary>
    Protected options As New List(Of DAEIOBoard.BasicData.IBasicData)
    ''' <summary>
    ''' Gates ItemSelectionChanged: while false, selections made in code during list building and
    ''' answer restore neither save nor auto-advance.
    ''' </summary>
    Private bFormLoaded As Boolean = False

    Protected Sub cmdBack_Click(sender As Object, e As EventArgs) Handles cmdBack.Click
        Try
            Main.o.LoadForm.GuestBackButton(False, Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Derived forms may override this and the next property to swap the message keys used for the
    ''' validation error and the "none" row.
    ''' </summary>
    Protected Overridable ReadOnly Property OptionRequiredLabelMessage As GlobalMessages.LabelMessages
        Get
            Return GlobalMessages.LabelMessages.SelectOptionBeforeContinuing
        End Get
    End Property

    Protected Overridable ReadOnly Property NoneOptionLabelMessage As GlobalMessages.LabelMessages
        Get
            Return GlobalMessages.LabelMessages.GuestOptionButtonFieldNoneOption
        End Get
    End Property

    Protected Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        Try
            ' The error appears only for a required question with no selected row whose Tag is
            ' IBasicData. An optional question with nothing chosen falls through, saves, and
            ' proceeds.
            If (Not (lstOptions.SelectedItems.Count > 0 AndAlso lstOptions.SelectedItems(0).Tag IsNot Nothing AndAlso TypeOf lstOptions.SelectedItems(0).Tag Is DAEIOBoard.BasicData.IBasicData) AndAlso QuestionRequired) Then
                GlobalMessages.ApplySettings(OptionRequiredLabelMessage, lblError, True)
            Else
                ' Cleared before saving and navigating, so selection events raised after leaving
                ' do not save again or call Next a second time.
                bFormLoaded = False
                SaveAnswer()
                Main.o.LoadForm.GuestNextButton(Me)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Protected Overridable Sub LoadOptionsList()
        Dim colCustomColumnOptions As List(Of DAEIOBoard.BasicData.BDCustomColumnOptions)

        If Main.g_ActiveLocalization IsNot Nothing Then
            ' The filter is a one-element array holding this question's CustomColumnSys. A locale
            ' is passed only when a localization is active. This runs on the background thread, so
            ' it must not touch controls.
            colCustomColumnOptions = DataSetEx.ToList(Of BasicData.BDCustomColumnOptions)(Main.daBoard.GetCustomColumnOptions(Nothing, {CustomColumnSys}, Main.g_ActiveLocalization.LocaleSys, Nothing))
        Else
            colCustomColumnOptions = DataSetEx.ToList(Of BasicData.BDCustomColumnOptions)(Main.daBoard.GetCustomColumnOptions(Nothing, {CustomColumnSys}, Nothing, Nothing))
        End If

        ' Cleared first so that loading again replaces the options rather than adding to them.
        options.Clear()

        For Each bdCustomColumnOption As BasicData.IBasicData In colCustomColumnOptions
            options.Add(bdCustomColumnOption)
        Next
    End Sub

    Public Sub BuildOptionList()
        lstOptions.SuspendLayout()
        ' Clear drops columns as well as items, which is why the single column is created again on
        ' every build.
        lstOptions.Clear()
        lstOptions.View = View.Details
        lstOptions.FullRowSelect = True

        Dim col = New ColumnHeader
        col.Text = QuestionOptionsCaption
        col.TextAlign = HorizontalAlignment.Center
        ' Sizes the column to 96% of the list width, so a 500 px list gives a 480 px column.
        col.Width = lstOptions.Width * 0.96
        lstOptions.Columns.Add(col)
        Try
            If options.Count > 0 Then
                Dim item = New ListViewItem
                ' Only optional questions get this "none" row, and it always sits at index 0 with
                ' blank sys text and an empty-string Tag. SaveAnswer and SelectOption rely on that
                ' position and that blank text.
                If Not QuestionRequired Then
                    item.Text = GlobalMessages.GetText(NoneOptionLabelMessage)
                    item.SubItems.Add("") 'global options sys
                    item.Tag = ""
                    lstOptions.Items.Add(item)
                End If
                For i = 0 To options.Count - 1
                    item = New ListViewItem
                    item.Text = options(i).Name
                    ' The second subitem holds the option's Sys as text. SelectOption and the
                    ' DefaultValue match compare against it.
                    item.SubItems.Add(options(i).Sys.ToString) 'global option sys
                    item.Tag = options(i)
                    lstOptions.Items.Add(item)
                Next
            Else
                ' With no options, any stored SQL load exception is shown once and then cleared so
                ' it is not shown again.
                If Main.o.DataAccess.exFromLoadSQL IsNot Nothing Then
                    AdvMessageBox.Show(Main.o.DataAccess.exFromLoadSQL, "Error", AdvMessageBoxIcon.Error)
                    Main.o.DataAccess.exFromLoadSQL = Nothing
                End If
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
        lstOptions.ResumeLayout()
        lstOptions.Focus()

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    Protected Sub lsvCompany_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstOptions.SelectedIndexChanged

    End Sub

    Protected Overridable Sub SaveAnswer()
        Dim bOptionSelected As Boolean = False
        Dim bdSelectedOption As DAEIOBoard.BasicData.IBasicData = Nothing

        ' Without exactly one selected row, bdSelectedOption stays Nothing and the option fields
        ' are saved as DBNull.
        If lstOptions.SelectedIndices.Count = 1 Then

            If QuestionRequired Then
                bOptionSelected = True
            Else
                ' For an optional question, index 0 is the "none" row, so only a row after it
                ' counts as a real choice.
                If lstOptions.Items(lstOptions.SelectedIndices(0)).Index > 0 OrElse QuestionRequired Then
                    bOptionSelected = True
                End If
            End If
        End If

        If bOptionSelected Then
            bdSelectedOption = CType(lstOptions.Items(lstOptions.SelectedIndices(0)).Tag, BasicData.IBasicData)
        End If

        ' An existing answer row is edited in place. Otherwise a new row is filled by
        ' OnSavingSelectedAnswer first and only then added to the table.
        Dim drAnswer As DataRow = CurrentAnswer

        Dim bEdit As Boolean = (drAnswer IsNot Nothing)
        If Not bEdit Then drAnswer = Main.g_GuestQuestionAnswers.NewRow

        OnSavingSelectedAnswer(drAnswer, bdSelectedOption)

        If Not bEdit Then Main.g_GuestQuestionAnswers.Rows.Add(drAnswer)

    End Sub

    Private Sub lstOptions_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles lstOptions.ItemSelectionChanged
        ' Deselection events are ignored. Timer reset and colour handling still happen during
        ' loading, before the bFormLoaded check.
        If e.IsSelected Then
            Try
                ResetTimer()
                Main.o.Functions.ManageListViewSelectionColors(lstOptions)
                If Not bFormLoaded Then Return
                SaveAnswer()
                ' With auto-proceed, picking a row acts like pressing Next, which saves once more
                ' and navigates.
                If QuestionAutoProceed Then
                    cmdNext_Click(sender, e)
                End If
            Catch ex As Exception
                Main.Log.WriteLine(ex)
            End Try
        End If
    End Sub

    Protected Overridable Sub OnSavingSelectedAnswer(drAnswer As DataRow, bdOption As DAEIOBoard.BasicData.IBasicData)
        drAnswer("QuestionAnswerSys") = 0
        drAnswer("QuestionSys") = QuestionSys
        drAnswer("GuestLogSys") = 0

        drAnswer("QuestionText") = QuestionText
        ' The timestamp is rewritten on every save, including edits of an existing row.
        drAnswer("DateTimeVisitorConfirmed") = Now

        ' The "none" row yields Nothing, and an option with Sys of 0 or less is treated the same
        ' way. In both cases all three option fields become DBNull. A real option writes its name
        ' to both Answer and CustomColumnValueToDBType.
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


    ''' <summary>
    ''' Runs on every activation, so the button captions are re-applied whenever the form regains
    ''' focus.
    ''' </summary>
    Protected Sub frmGuestCompany_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestOptionListFieldBack, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestOptionListFieldNext, cmdNext, True)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing for a missing row or a DBNull value; any other value is converted to Int32.
    ''' </summary>
    Protected Overridable Function GetSysFromDrAnswer(drAnswer As DataRow) As Integer?
        If drAnswer Is Nothing Then Return Nothing
        Dim oCustomColumnOptionSys = drAnswer("CustomColumnOptionSys")
        If IsDBNull(oCustomColumnOptionSys) Then Return Nothing
        Return Convert.ToInt32(oCustomColumnOptionSys)
    End Function

    Protected Overridable Function GetTextFromDrAnswer(drAnswer As DataRow) As String
        If drAnswer Is Nothing Then Return Nothing
        Dim oAnswer = drAnswer("Answer")
        If IsDBNull(oAnswer) Then Return Nothing
        Return Convert.ToString(oAnswer)
    End Function

    ''' <summary>
    ''' Rows with blank sys text, such as the "none" row, are skipped. The first row whose sys
    ''' parses to the given value is selected, focused and scrolled into view. Returns False when no
    ''' row matches.
    ''' </summary>
    Protected Function SelectOption(sys As Integer) As Boolean
        For i = 0 To lstOptions.Items.Count - 1

            If Not String.IsNullOrWhiteSpace(lstOptions.Items(i).SubItems(1).Text) Then
                If CInt(lstOptions.Items(i).SubItems(1).Text) = sys Then

                    lstOptions.Items(i).Selected = True
                    lstOptions.FocusedItem = lstOptions.Items(i)
                    lstOptions.EnsureVisible(i)
                    Return True
                End If

            End If

        Next
        Return False
    End Function

    Protected Overridable Sub OnLoadingInitialAnswer(drAnswer As DataRow)

        Dim oCustomColumnOptionSys As Integer? = GetSysFromDrAnswer(drAnswer)

        Dim oAnswer As String = GetTextFromDrAnswer(drAnswer)

        ' Tries, in order: the stored option sys, then for patient guests a match on the display
        ' text, and otherwise DefaultValue. If a stored sys matches no row, nothing else is tried.
        If drAnswer IsNot Nothing AndAlso oCustomColumnOptionSys.HasValue Then

            SelectOption(oCustomColumnOptionSys.Value)

        ElseIf (Main.g_GuestUserTypeOption = UserTypes.Patient) AndAlso drAnswer IsNot Nothing AndAlso oAnswer IsNot Nothing Then
            'patient guest logs do not store the option sys for prodcat custom columns

            For i = 0 To lstOptions.Items.Count - 1

                If lstOptions.Items(i).Text = oAnswer Then

                    lstOptions.Items(i).Selected = True
                    lstOptions.FocusedItem = lstOptions.Items(i)
                    lstOptions.EnsureVisible(i)
                    Exit For

                End If

            Next
        Else
            If Not String.IsNullOrEmpty(DefaultValue) Then
                For i = 0 To lstOptions.Items.Count - 1

                    ' DefaultValue is compared against the sys text, not the display name. For
                    ' example, "12" selects the row whose option Sys is 12.
                    If lstOptions.Items(i).SubItems(1).Text = DefaultValue Then

                        lstOptions.Items(i).Selected = True
                        lstOptions.FocusedItem = lstOptions.Items(i)
                        lstOptions.EnsureVisible(i)
                        Exit For

                    End If

                Next


            End If

        End If
    End Sub

    Private Sub frmGuestQuestionOptionList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Skips all setup when the designer hosts the form.
            If Me.DesignMode Then Return
            Me.DoubleBuffered = True
            Main.Log.WriteLine("Loading Guest Option List Form")
            Main.globalClass.ResizeFormControls(Me, 16)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, lblQuestionText, True)
            lblError.Text = String.Empty

            Dim nVSWidth As Integer = SystemInformation.VerticalScrollBarWidth

            'when there is no scrollbar visible, give padding to the right side thus shifting
            'the question text to the left so that it occupies the screen area left after
            'substracting the padded area from table panel's total width
            tblPanelQuestionText.Padding = New Padding(0, 0, nVSWidth, 0)

            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False

            'Give the MaximumSize to the question text control by substracting the
            'vertical scroll bar width to avoid the horizontal scroll bar while
            'a vertical scroll bar is visible
            lblQuestionText.MaximumSize = New Size(tblPanelQuestionText.Width - nVSWidth, 0)

            ' Makes a single click activate a row.
            lstOptions.Activation = ItemActivation.OneClick

            lblQuestionText.TextAlign = QuestionTextAlignment
            lblQuestionText.Text = InsertNewLine(QuestionText)

            ' The form appears while options load; the list is filled later in RunWorkerCompleted
            ' on the UI thread.
            bwLoadData.RunWorkerAsync()

            Main.o.LoadForm.MainBackground(Me)

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub lstOptions_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstOptions.KeyPress
        Try
            ' The Enter key (character 13) acts as the Next button.
            If e.KeyChar = Chr(13) Then
                cmdNext_Click(sender, e)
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
            ' Does nothing once the form is disposed or the work was cancelled.
            If Me.IsDisposed OrElse e.Cancelled Then Return

            ' If called off the UI thread, it re-enters this same handler through BeginInvoke on
            ' the form's thread.
            If Me.InvokeRequired Then
                Me.BeginInvoke(New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadData_RunWorkerCompleted), sender, e)
                Exit Sub
            End If

            If Me.UseWaitCursor Then
                Me.UseWaitCursor = False
            End If

            If e.Error IsNot Nothing Then
                Main.Log.WriteLine(e.Error)
            Else
                BuildOptionList()
                OnLoadingInitialAnswer(CurrentAnswer)

                ' Applies only when no answer or default was restored. An optional question
                ' selects the "none" row. A required question selects and then deselects row 0,
                ' leaving the list scrolled to the top with nothing chosen. Because bFormLoaded is
                ' still false, neither path saves.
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


                ' From here on, each user selection saves the answer.
                bFormLoaded = True
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

End Class
