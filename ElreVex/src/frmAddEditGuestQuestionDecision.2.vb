' Lets the user choose, for each possible answer to the current guest question, which question,
' screen or action comes next, and saves those choices as question decisions. On load,
' SetUpColumns fills the next-question list first, because PopulateGrid looks up each answer's
' saved target in that list. Each grid row keeps its answer key in the choice cell's Tag and its
' target as display text. On save, getNextQuestionSys turns that text back into a key, the rows
' are written in parallel, and CurrentQuestion.Decisions is reloaded.
Option Compare Binary
Option Explicit On

Imports System.Linq
Imports System.Threading.Tasks
Imports System.Collections.Generic
Imports HelperLibrary
Imports DAEIOBoard.BasicData

Public Class frmAddEditGuestQuestionDecision
#Region "Properties"
    ''' <summary>
    ''' Answer keys for Boolean and free answers; Yes and No are negative so they cannot clash with
    ''' drop-down option keys.
    ''' </summary>
    Enum OptionSyses
        NoChoice = 0
        No = -1
        Yes = -2
    End Enum

    Public Property Questions As List(Of BDQuestion)
    Public Property CurrentQuestion As BDQuestion
#End Region

#Region "Events"
    Private Sub frmAddEditGuestQuestionDecision_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call globalClass.ResizeFormControls(Me, 16.0F)
            Call SetUpColumns()
            Call PopulateGrid()
        Catch ex As Exception
            Call AdvMessageBox.Show(ex, "Error Loading Decisions", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Call CloseForm()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Call SaveDecisions()
            Call CloseForm()
        Catch ex As Exception
            Call AdvMessageBox.Show(ex)
        End Try
    End Sub

    Private Sub CloseForm()
        Try
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
            AddEditGuestQuestionDecision = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub dgvDecisions_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDecisions.CellEnter
        ' Entering the second column starts editing and opens the combo list at once, so a single
        ' click picks a target.
        If e.ColumnIndex = 1 Then
            Me.dgvDecisions.BeginEdit(True)
            CType(Me.dgvDecisions.EditingControl, ComboBox).DroppedDown = True
        End If
    End Sub
#End Region

#Region "Methods"
    Private Sub SetUpColumns()
        ' The choice column gets a third of the grid width and the target column two thirds minus
        ' 10; for a width of 600 that is 200 and 390.
        Me.choiceColumn.Width = CInt(Me.dgvDecisions.Width * (1 / 3))
        Me.nextQuestionColumn.Width = CInt(Me.dgvDecisions.Width * (2 / 3)) - 10

        Me.nextQuestionColumn.Items.Add(New Item("<Next Question>", "-1"))
        Me.nextQuestionColumn.Items.Add(New Item("<Cancel SignIn>", "-2"))

        ' Questions with no positive DisplayOrder sort as Integer.MaxValue, so they go last and
        ' are ordered by QuestionSys; orders 2, 0, 1 give 1, 2, then the 0 question.
        Dim displayQuestions As List(Of BDQuestion) = Me.Questions.OrderBy(Function(x) IIf(x.DisplayOrder > 0, x.DisplayOrder, Integer.MaxValue)).ThenBy(Function(x) x.QuestionSys).ToList()
        ' FindIndex plus one starts the list just after the current question; if the current
        ' question is not found, -1 + 1 = 0 and every displayed question is offered.
        Dim currentQuestionDisplayOrder As Integer = displayQuestions.FindIndex(Function(x) x.QuestionSys = Me.CurrentQuestion.QuestionSys) + 1

        For i As Integer = currentQuestionDisplayOrder To displayQuestions.Count - 1
            If displayQuestions(i).DisplayQuestion Then Me.nextQuestionColumn.Items.Add(New Item(displayQuestions(i).QuestionText, displayQuestions(i).QuestionSys))
        Next

        Me.nextQuestionColumn.Items.Add(New Item("<Confirmation Screen>", "0"))
    End Sub

    Private Sub PopulateGrid()
        Select Case Me.CurrentQuestion.CustomColumn.SettingValueType
            Case DAEIOBoard.SettingValueTypes.Boolean
                ' Only a non-required question gets a "<No Choice>" row, keyed 0.
                If Not Me.CurrentQuestion.Required Then addRow("<No Choice>", OptionSyses.NoChoice)
                addRow("Yes", OptionSyses.Yes)
                addRow("No", OptionSyses.No)
            Case DAEIOBoard.SettingValueTypes.DropDown
                If Not Me.CurrentQuestion.Required Then addRow("<No Choice>", OptionSyses.NoChoice)
                For Each customColumn As BDCustomColumnOptions In Me.CurrentQuestion.CustomColumn.CustomColumnOptions
                    addRow(customColumn.OptionName, customColumn.CustomColumnOptionSys)
                Next
            Case Else
                ' Any other answer type has one "<Any>" row, so every answer leads to the same
                ' target.
                addRow("<Any>", OptionSyses.NoChoice)
        End Select

        Me.dgvDecisions.AutoResizeRows()
    End Sub

    Private Sub addRow(ByVal optionName As String, ByVal optionSys As String)
        Dim rowIndex As Integer = Me.dgvDecisions.Rows.Add()
        Dim newRow As DataGridViewRow = Me.dgvDecisions.Rows(rowIndex)
        newRow.Cells(Me.choiceColumn.Name).Value = optionName
        newRow.Cells(Me.choiceColumn.Name).Tag = optionSys
        newRow.Cells(Me.nextQuestionColumn.Name).Value = getNextQuestion(optionSys)
    End Sub

    Private Function getNextQuestion(ByVal optionSys As String) As String
        If Me.CurrentQuestion.Decisions Is Nothing = False Then
            For Each decision In Me.CurrentQuestion.Decisions
                ' Both sides are compared as numbers, so the tag "-2" matches a saved OptionSys of
                ' -2 (Yes).
                If CDbl(optionSys) = decision.OptionSys Then
                    ' A saved target is shown by its text if the list still offers it; otherwise
                    ' -1 and -2 map to the first two fixed items, and any other target is ignored.
                    If Me.nextQuestionColumn.Items.Contains(decision.NextQuestionText) Then
                        Return decision.NextQuestionText
                    ElseIf decision.NextQuestionSys = -1 Then
                        Return Me.nextQuestionColumn.Items(0).ToString
                    ElseIf decision.NextQuestionSys = -2 Then
                        Return Me.nextQuestionColumn.Items(1).ToString
                    End If
                End If
            Next
        End If

        ' With no matching decision, the row defaults to "<Next Question>".
        Return Me.nextQuestionColumn.Items(0).ToString
    End Function

    Private Sub SaveDecisions()
        Dim insertUpdateTasks As New List(Of Task)
        ' This call is made once, with no choice or target and the last flag True, and must finish
        ' before the per-row writes start.
        Main.daBoard.InsertUpdateQuestionDecisions(Me.CurrentQuestion.QuestionSys, Nothing, Nothing, True)

        For Each row As DataGridViewRow In dgvDecisions.Rows
            Dim choiceSys As String = CStr(row.Cells(Me.choiceColumn.Name).Tag)
            Dim nextQuestionSys As String = Me.getNextQuestionSys(CStr(row.Cells(Me.nextQuestionColumn.Name).Value))

            ' choiceSys and nextQuestionSys are declared inside the loop, so each task captures
            ' its own row's values.
            insertUpdateTasks.Add(Task.Factory.StartNew(Function() Main.daBoard.InsertUpdateQuestionDecisions(Me.CurrentQuestion.QuestionSys, CInt(choiceSys), CInt(nextQuestionSys), Nothing)))
        Next

        ' Waiting ensures the reload sees every write; a failed task raises here, so btnSave_Click
        ' shows the error and the form stays open.
        Task.WaitAll(insertUpdateTasks.ToArray)
        Me.CurrentQuestion.Decisions = Main.daBoard.GetQuestionDecisions(Nothing, Me.CurrentQuestion.CustomColumn.OrganizationSys, {Me.CurrentQuestion.QuestionSys}).ToList(Of BDQuestionDecision)()
    End Sub

    Private Function getNextQuestionSys(ByVal nextQuestionText As String) As String
        For Each questionItem As Item(Of Object, Object) In nextQuestionColumn.Items
            If questionItem.Value = nextQuestionText Then
                Return CStr(questionItem.Tag)
            End If
        Next

        ' If no item's text matches, the key is -99.
        Return -99
    End Function
#End Region
End Class
