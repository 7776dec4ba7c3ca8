' Provides a dialog for choosing, for each possible answer to one guest question, what the sign-in
' flow does next. It can go to the next question, cancel sign-in, go to the confirmation screen,
' or jump to another question. On load, the combo column is filled with the allowed targets first;
' after that the grid gets one row per answer (Yes/No, list options, or a single "<Any>" row),
' each preselected from the question's stored decisions. Targets are kept as (text, tag) items,
' and the tag holds the numeric code or QuestionSys. On save, each row's text is mapped back to
' its tag and written through daBoard, then the question's Decisions are reloaded.
Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports HelperLibrary

Public Class frmAddEditGuestQuestionDecision

    Public Property Questions As List(Of BDQuestion)
    Public Property NextQuestions As List(Of BDQuestion)
    Public Property CurrentQuestion As BDQuestion

    ''' <summary>
    ''' Columns must be set up before the grid is populated, because each new row looks up its
    ''' preselected text among the combo items.
    ''' </summary>
    Private Sub frmAddEditGuestQuestionDecision_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            globalClass.SetControlsTransparent(Me)
            globalClass.ResizeFormControls(Me, 16)
            SetUpColumns()
            PopulateGrid()
        Catch ex As Exception
            AdvMessageBox.Show(ex, "Error Loading Decisions", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SetUpColumns()
        ' Splits the grid width one third to the answer column and two thirds (minus 10) to the
        ' target column. For example, a 600 wide grid gives 200 and 390.
        Me.choiceColumn.Width = Me.dgvDecisions.Width * (4 / 12)
        Me.nextQuestionColumn.Width = Me.dgvDecisions.Width * (8 / 12) - 10

        ' The first two items are fixed sentinels at indexes 0 and 1, and getNextQuestion reads
        ' them back by those positions.
        nextQuestionColumn.Items.Add(New Item("<Next Question>", Integer.Parse(DefaultQuestionDecisions.NextQuestion).ToString))
        nextQuestionColumn.Items.Add(New Item("<Cancel SignIn>", Integer.Parse(DefaultQuestionDecisions.CancelSignIn).ToString))
        ' Questions with no DisplayOrder, or one of 0 or less, sort after every positive order,
        ' and ties are broken by QuestionSys.
        Me.NextQuestions =
            (From q In Questions
             Where q.DisplayQuestion
             Order By IIf(q.DisplayOrder.HasValue AndAlso q.DisplayOrder > 0, q.DisplayOrder, Int32.MaxValue), q.QuestionSys).ToList
        ' The loop starts at 1, so the first question of the ordered list is never offered as a
        ' target.
        For i As Integer = 1 To NextQuestions.Count - 1
            If IsValidQuestion(Me.CurrentQuestion, Me.NextQuestions(i)) Then
                nextQuestionColumn.Items.Add(New Item(NextQuestions(i).QuestionText, NextQuestions(i).QuestionSys.ToString))
            End If
        Next
        ' The confirmation screen is added last, and getNextQuestion reads it back as the final
        ' item.
        nextQuestionColumn.Items.Add(New Item("<Confirmation Screen>", Integer.Parse(DefaultQuestionDecisions.ConfirmationScreen).ToString))
    End Sub

    Private Sub PopulateGrid()
        ' A question that is not required gets an extra "<No Choice>" row stored with option code
        ' 0. Other value types get one "<Any>" row, because the target then does not depend on the
        ' answer.
        Select Case Me.CurrentQuestion.CustomColumn.SettingValueType
            Case SettingValueTypes.YesNo
                If Not Me.CurrentQuestion.Required Then
                    addRow("<No Choice>", Integer.Parse(OptionSyses.NoChoice).ToString)
                End If
                addRow("Yes", Integer.Parse(OptionSyses.Yes).ToString)
                addRow("No", Integer.Parse(OptionSyses.No).ToString)
            Case SettingValueTypes.List
                If Not Me.CurrentQuestion.Required Then
                    addRow("<No Choice>", Integer.Parse(OptionSyses.NoChoice).ToString)
                End If
                ' The tag of each list option row is its CustomColumnOptionSys, and this is what
                ' SaveDecisions writes as the option.
                For Each cco In Me.CurrentQuestion.CustomColumn.CustomColumnOptions
                    addRow(cco.OptionName, cco.CustomColumnOptionSys.ToString)
                Next
            Case Else
                addRow("<Any>", Integer.Parse(OptionSyses.NoChoice).ToString)
        End Select
        ' Rows are resized only after all of them exist, so that wrapped answer text fits.
        Me.dgvDecisions.AutoResizeRows()
    End Sub

    'Add a row to the spreadsheet
    Private Sub addRow(optionName As String, optionSys As String)
        ' The option code is kept in the answer cell's Tag, so the display text can differ from
        ' the stored value.
        Dim newRowIndex As Integer = Me.dgvDecisions.Rows.Add()
        Dim newRow As DataGridViewRow = Me.dgvDecisions.Rows(newRowIndex)
        newRow.Cells(Me.choiceColumn.Name).Value = optionName
        newRow.Cells(Me.choiceColumn.Name).Tag = optionSys
        newRow.Cells(Me.nextQuestionColumn.Name).Value = getNextQuestion(optionSys)
    End Sub

    ''' <summary>
    ''' Builds the combo text to preselect for one answer. It uses the stored target only when that
    ''' target is one of the offered items; otherwise it falls back on the sentinel items.
    ''' </summary>
    Private Function getNextQuestion(optionSys As String) As String
        Dim nextQuestionText As String = ""
        Dim nextQuestionSys As Integer?
        Select Case Me.CurrentQuestion.CustomColumn.SettingValueType
            Case SettingValueTypes.YesNo, SettingValueTypes.List
                If Not Me.CurrentQuestion.Decisions Is Nothing AndAlso
                   Me.CurrentQuestion.Decisions.Count > 0 Then
                    For Each questionDecision In Me.CurrentQuestion.Decisions
                        ' The option code string is converted to a number so it can be compared
                        ' with the stored OptionSys.
                        If CDbl(optionSys) = questionDecision.OptionSys Then
                            If questionDecision.NextQuestionSys IsNot Nothing Then
                                nextQuestionSys = questionDecision.NextQuestionSys
                                If questionDecision.NextQuestionSys > 0 AndAlso
                                   Me.nextQuestionColumn.Items.Contains(questionDecision.NextQuestionText) Then
                                    nextQuestionText = questionDecision.NextQuestionText
                                End If
                            End If
                        End If
                    Next
                End If
            Case Else
                If Me.CurrentQuestion.NextQuestionSys IsNot Nothing Then
                    nextQuestionSys = Me.CurrentQuestion.NextQuestionSys
                    If Me.CurrentQuestion.NextQuestionSys > 0 Then
                        Dim targetQuestion As BDQuestion = (From q In Me.Questions Where q.QuestionSys = Me.CurrentQuestion.NextQuestionSys).SingleOrDefault
                        ' The target's text is accepted only if it maps back to the same
                        ' QuestionSys, that is, if it was offered in the combo list.
                        If targetQuestion IsNot Nothing AndAlso getNextQuestionSys(targetQuestion.QuestionText) = targetQuestion.QuestionSys.ToString Then
                            nextQuestionText = targetQuestion.QuestionText
                        End If
                    End If
                End If
        End Select

        ' Fallback, traced: a stored target of 0 picks the last item (Confirmation Screen), -2
        ' picks item 1 (Cancel SignIn), and any other value, or no value, picks item 0 (Next
        ' Question).
        If String.IsNullOrEmpty(nextQuestionText) Then
            nextQuestionText = Me.nextQuestionColumn.Items(0).ToString
            If nextQuestionSys.HasValue Then
                If nextQuestionSys = 0 Then
                    nextQuestionText = Me.nextQuestionColumn.Items(Me.nextQuestionColumn.Items.Count - 1).ToString
                ElseIf nextQuestionSys = DefaultQuestionDecisions.CancelSignIn Then
                    nextQuestionText = Me.nextQuestionColumn.Items(1).ToString
                End If
            End If
        End If
        Return nextQuestionText
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        CloseForm()
    End Sub

    ''' <summary>
    ''' If saving throws, CloseForm is skipped and the form stays open with the error shown.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            SaveDecisions()
            Me.CloseForm()
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    Private Sub CloseForm()
        Try
            ' DialogResult is set to Cancel on both the save path and the cancel path.
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
            ' Clears Main's reference to this dialog once it is closed.
            Main.AddEditGuestQuestionDecision = Nothing
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub dgvDecisions_CellEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDecisions.CellEnter
        ' Entering the second column starts editing and opens the combo list right away, so one
        ' click picks a target.
        If 1 = e.ColumnIndex Then
            Me.dgvDecisions.BeginEdit(True)
            Dim cell As ComboBox = Me.dgvDecisions.EditingControl
            cell.DroppedDown = True
        End If
    End Sub

    Private Sub SaveDecisions()
        ' Writes are run as parallel tasks and waited on together. A failure in any task surfaces
        ' from WaitAll and reaches the Save handler.
        Dim laTask As New List(Of System.Threading.Tasks.Task)
        'put question decision in database and its next question if not stay question
        Select Case Me.CurrentQuestion.CustomColumn.SettingValueType
            Case SettingValueTypes.YesNo, SettingValueTypes.List
                'to remove all decisions
                daBoard.InsertUpdateQuestionDecisions(CurrentQuestion.QuestionSys, Nothing, Nothing, True)

                ' The clearing call above runs synchronously, so it finishes before any insert
                ' task starts.
                For Each row As DataGridViewRow In Me.dgvDecisions.Rows
                    ' Each iteration declares its own variables, so every task captures its own
                    ' row's option and target.
                    Dim optionSys As String = row.Cells(Me.choiceColumn.Name).Tag
                    Dim nextQuestionsys As String = getNextQuestionSys(row.Cells(Me.nextQuestionColumn.Name).Value)
                    laTask.Add(System.Threading.Tasks.Task.Factory.StartNew(Function() daBoard.InsertUpdateQuestionDecisions(Me.CurrentQuestion.QuestionSys, optionSys, nextQuestionsys)))
                Next
            Case Else
                Dim row As DataGridViewRow = Me.dgvDecisions.Rows(0)
                Dim nextQuestionSys As String = getNextQuestionSys(row.Cells(Me.nextQuestionColumn.Name).Value)
                laTask.Add(System.Threading.Tasks.Task.Factory.StartNew(Function() daBoard.UpdateQuestionDecision(Me.CurrentQuestion.QuestionSys, nextQuestionSys)))
        End Select
        System.Threading.Tasks.Task.WaitAll(laTask.ToArray)

        ' The decisions are reloaded from the database so that CurrentQuestion reflects what was
        ' actually stored.
        Me.CurrentQuestion.Decisions = daBoard.GetQuestionDecisions(Nothing, Me.CurrentQuestion.CustomColumn.OrganizationSys, Me.CurrentQuestion.QuestionSys).ToList(Of BDQuestionDecision)()
    End Sub

    ''' <summary>
    ''' Maps combo text back to its tag by matching the item's Value. Text with no matching item
    ''' gives "-99".
    ''' </summary>
    Private Function getNextQuestionSys(nextQuestionText As String) As String
        For Each listItem As Item In Me.nextQuestionColumn.Items
            If listItem.Value = nextQuestionText Then
                Return listItem.Tag
            End If
        Next
        Return -99
    End Function

    ''' <summary>
    ''' A candidate target is rejected if it is hidden, if it is the current question, or if
    ''' following its positive decision targets through NextQuestions reaches the current question.
    ''' For example, with current Q5, a candidate Q7 whose Yes goes to Q5 recurses on Q5, which
    ''' returns False, so Q7 is left out.
    ''' </summary>
    Private Function IsValidQuestion(currentQuestion As BDQuestion, question As BDQuestion) As Boolean
        'does not have decision to go back
        Dim bResult As Boolean = False
        If question.DisplayQuestion AndAlso
           (Not question.Equals(currentQuestion)) Then
            bResult = True
            Select Case question.CustomColumn.SettingValueType
                Case SettingValueTypes.YesNo, SettingValueTypes.List
                    If Not question.Decisions Is Nothing AndAlso
                       question.Decisions.Count > 0 Then
                        For Each questionDecision In question.Decisions
                            ' Zero and negative targets are sentinels, not questions, so they end
                            ' the chain. Targets outside NextQuestions are also ignored.
                            If questionDecision.NextQuestionSys IsNot Nothing AndAlso
                               questionDecision.NextQuestionSys > 0 Then
                                Dim nextQuestionSys As Integer? = questionDecision.NextQuestionSys
                                Dim nextQuestion As BDQuestion = (From q In Me.NextQuestions Where q.QuestionSys = nextQuestionSys).FirstOrDefault
                                If Not nextQuestion Is Nothing Then
                                    bResult = IsValidQuestion(currentQuestion, nextQuestion)
                                    ' One decision leading back is enough to reject the candidate,
                                    ' so the remaining decisions are not checked.
                                    If Not bResult Then
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If
                Case Else
                    If question.NextQuestionSys IsNot Nothing AndAlso
                           question.NextQuestionSys > 0 Then
                        Dim nextQuestionSys As Integer? = question.NextQuestionSys
                        Dim nextQuestion As BDQuestion = (From q In Me.NextQuestions Where q.QuestionSys = nextQuestionSys).FirstOrDefault
                        If Not nextQuestion Is Nothing Then
                            bResult = IsValidQuestion(currentQuestion, nextQuestion)
                        End If
                    End If
            End Select
        End If
        Return bResult
    End Function

    Private Sub dgvDecisions_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvDecisions.DataError
        Dim dgv As DataGridView = CType(sender, DataGridView)
        ' Marks the row and cell with the error and suppresses the exception, so a bad combo value
        ' does not raise a dialog from the grid.
        dgv.Rows(e.RowIndex).ErrorText = "Error!"
        dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = String.Format("An error occured: {0}", e.Exception.ToStringRecursive)
        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' Option codes stored for Yes/No answers and for "&lt;No Choice&gt;".
    ''' </summary>
    Enum OptionSyses
        NoChoice = 0
        No = -1
        Yes = -2
    End Enum

    ''' <summary>
    ''' Target codes at zero or below are sentinels; positive targets are QuestionSys values of real
    ''' questions.
    ''' </summary>
    Enum DefaultQuestionDecisions
        NextQuestion = -1
        CancelSignIn = -2
        ConfirmationScreen = 0
    End Enum

End Class
