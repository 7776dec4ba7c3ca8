' A guest question form shows one button for each option loaded for the question's custom column,
' plus a "none" button when the question is optional. It records the chosen option as a row in the
' shared Main.g_GuestQuestionAnswers table. On load it builds the buttons, then restores an
' earlier answer by option key, by matching text for patients, or by DefaultValue, and otherwise
' falls back to the none button. Every click restyles the buttons, marks the clicked one and
' rewrites the answer row, so the row tracks the current selection. Next rejects a required
' question without a real option, saves again and hands off to the next form.
Imports System.Linq
Imports DAEIOBoard.BasicData
Imports System.Collections.Generic
Imports HelperLibrary

Public Class frmGuestQuestionOptionButton
    Inherits frmGuestBase

    Private BWidth = 100
    Private BHeight = 50
    ''' <summary>
    ''' Becomes True only at the end of Load and False just before moving to the next form. While
    ''' False, a click never auto-proceeds.
    ''' </summary>
    Private bFormLoaded As Boolean = False
    ''' <summary>
    ''' Set only when the question is optional. Its Name "0" means "no option", both in
    ''' cmdNext_Click and in SaveAnswer.
    ''' </summary>
    Dim NoneButton As Button = Nothing
    ''' <summary>
    ''' The last button passed to OptionButton_Click or SelectOption. Its Name holds the option's
    ''' Sys as text, or "0" for the none button.
    ''' </summary>
    Dim SelectedButton As Button = Nothing
    ''' <summary>
    ''' Refilled by LoadOptionsList. SaveAnswer looks the selected option up here by Sys, so it must
    ''' match the buttons that were built.
    ''' </summary>
    Protected options As New List(Of IBasicData)()


#Region "Guest Questions"


    Protected Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click

        Try
            Main.o.LoadForm.GuestBackButton(False, Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub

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

    Protected Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click

        Try
            ' A required question stops here with the message if nothing is selected or the none
            ' button is selected. Nothing is saved in that case.
            If (QuestionRequired) Then
                If SelectedButton Is Nothing OrElse SelectedButton.Name = "0" Then
                    GlobalMessages.ApplySettings(OptionRequiredLabelMessage, lblError, True)
                    Return
                End If
            End If

            SaveAnswer()

            ' Cleared before navigating, so a click arriving after this point cannot trigger a
            ' second auto-proceed.
            bFormLoaded = False
            Main.o.LoadForm.GuestNextButton(Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub

    Protected Overridable Sub LoadOptionsList()

        ' Options for CustomColumnSys are requested for the active locale's LocaleSys when a
        ' localization is set, and with no locale otherwise.
        Dim optionList = DataSetEx.ToList(Of BDCustomColumnOptions)(
            If(Main.g_ActiveLocalization IsNot Nothing,
                Main.daBoard.GetCustomColumnOptions(Nothing, {CustomColumnSys}, Main.g_ActiveLocalization.LocaleSys, Nothing),
                Main.daBoard.GetCustomColumnOptions(Nothing, {CustomColumnSys}, Nothing, Nothing)
            )
        )

        ' Cleared first so that calling BuildOptionList again does not duplicate options.
        options.Clear()

        For Each i In optionList
            Me.options.Add(i)
        Next

    End Sub

    Public Sub BuildOptionList()

        Try
            ' Fill List of buttons with the reasons
            LoadOptionsList()

            ' Suspend the layout
            tableLayoutPanelOptionButtons.SuspendLayout()

            Dim btnList As New List(Of Button)()

            Dim btn As Button

            Dim text = GlobalMessages.GetText(NoneOptionLabelMessage)
            Dim ComparisonString As String = text
            Dim Name As String = "0"

            ' The none button is added before any option, so it sits first in the panel.
            ' OnLoadingInitialAnswer relies on that when it skips index 0.
            If QuestionRequired = False Then

                btn = New Button()

                btn.Text = text
                btn.Name = Name

                btn.Dock = DockStyle.Fill

                btn.FlatStyle = FlatStyle.Flat
                ' Making the flat border the same colour as the background hides it.
                btn.FlatAppearance.BorderColor = btn.BackColor
                ToolTipButton.SetToolTip(btn, text)

                AddHandler btn.Click, AddressOf OptionButton_Click
                NoneButton = btn

                btnList.Add(btn)

                ' Registering the button with components ties its disposal to the form's.
                Me.components.Add(btn)

            End If

            If options IsNot Nothing Then
                For Each i In options

                    text = i.Name
                    Name = i.Sys

                    If text.Length() > ComparisonString.Length() Then
                        ComparisonString = text
                    End If

                    btn = New Button()

                    ' The display text goes through InsertNewLine, while the tooltip keeps the raw
                    ' name. Name is the Sys so that Controls.Find(sys.ToString()) can locate the
                    ' button.
                    btn.Text = InsertNewLine(text)
                    btn.Name = Name
                    btn.Tag = i

                    btn.Dock = DockStyle.Fill

                    btn.FlatStyle = FlatStyle.Flat
                    btn.FlatAppearance.BorderColor = btn.BackColor
                    ToolTipButton.SetToolTip(btn, text)

                    AddHandler btn.Click, AddressOf OptionButton_Click

                    btnList.Add(btn)

                    Me.components.Add(btn)
                Next
            End If

            ' Cells are sized from the Back button. For a Back button 60 high and 120 wide, each
            ' option cell is 90 high and 240 wide.
            FillTableLayoutPanelButtons(tableLayoutPanelOptionButtons, btnList, CInt(cmdBack.Height * 1.5), cmdBack.Width * 2, 0, False)

            ' Resume the layout - the control redraws
            tableLayoutPanelOptionButtons.ResumeLayout()

        Catch exception As Exception
            Main.Log.WriteLine(exception)
        End Try

        ' Runs even when building failed, so the cursor is always reset.
        Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Serves both real clicks and programmatic selection during restore, SelectOption and Load.
    ''' </summary>
    Protected Sub OptionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            MyBase.ResetTimer()

            ' Every control in the panel is cast to Button and reset to the plain option style
            ' before the clicked one is highlighted.
            For Each c As Control In tableLayoutPanelOptionButtons.Controls
                GlobalMessages.ApplySettings(GlobalMessages.CustomControls.OptionButton, CType(c, Button))
            Next

            ' Get the button that was clicked
            Dim btn As Button = CType(sender, Button)

            SelectedButton = btn
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.VisitorSectionSelectedButton, btn, False)

            ' Saving on every click keeps the answer row in step with the selection even if the
            ' guest never presses Next.
            SaveAnswer()

            ' Auto-proceed happens only after Load has finished, so restoring an earlier answer
            ' never navigates away by itself.
            If bFormLoaded AndAlso QuestionAutoProceed Then
                cmdNext_Click(sender, e)
            End If

        Catch exception As Exception
            Main.Log.WriteLine(exception)
        End Try
    End Sub

    Protected Overridable Sub SaveAnswer()

        Dim bdSelectedOption As IBasicData = Nothing

        If SelectedButton IsNot Nothing AndAlso SelectedButton.Name <> "0" Then
            ' The button Name is parsed back to the option key. For example, Name "42" finds the
            ' option with Sys 42, and no match leaves bdSelectedOption as Nothing, which produces
            ' null answer fields.
            bdSelectedOption = options.Where(Function(x) x.Sys = Convert.ToInt32(SelectedButton.Name)).FirstOrDefault()
        End If

        Dim drAnswer = CurrentAnswer

        ' The existing CurrentAnswer row is reused. A new row is added to the table only after
        ' OnSavingSelectedAnswer has filled it.
        Dim IsNew = drAnswer Is Nothing

        If drAnswer Is Nothing Then

            drAnswer = Main.g_GuestQuestionAnswers.NewRow()

        End If

        OnSavingSelectedAnswer(drAnswer, bdSelectedOption)

        If IsNew Then
            Main.g_GuestQuestionAnswers.Rows.Add(drAnswer)
        End If

    End Sub

    Protected Overridable Sub OnSavingSelectedAnswer(drAnswer As DataRow, bdOption As IBasicData)

        ' QuestionAnswerSys and GuestLogSys are always written as 0 here.
        drAnswer("QuestionAnswerSys") = 0
        drAnswer("QuestionSys") = QuestionSys
        drAnswer("GuestLogSys") = 0
        drAnswer("QuestionText") = QuestionText

        ' Only an option with a positive Sys counts as an answer. Otherwise the option key, both
        ' answer texts and the confirmation time are all set to DBNull.
        If bdOption IsNot Nothing AndAlso bdOption.Sys > 0 Then
            drAnswer("CustomColumnOptionSys") = bdOption.Sys
            drAnswer("Answer") = CleanNewLines(bdOption.Name)
            drAnswer("CustomColumnValueToDBType") = CleanNewLines(bdOption.Name)
            ' The confirmation time is local time taken at the moment of saving, so it changes
            ' with each click.
            drAnswer("DateTimeVisitorConfirmed") = Now()
        Else
            drAnswer("CustomColumnOptionSys") = DBNull.Value
            drAnswer("Answer") = DBNull.Value
            drAnswer("CustomColumnValueToDBType") = DBNull.Value
            drAnswer("DateTimeVisitorConfirmed") = DBNull.Value
        End If

        drAnswer("IsSystem") = IsSystemQuestion
        drAnswer("CustomColumnSys") = CustomColumnSys
        drAnswer("MappedColumnName") = MappedColumnName

        drAnswer("MappedColumnName") = MappedColumnName
        drAnswer("MappedColumnName") = MappedColumnName
    End Sub

    Protected Sub frmGuestCompany_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated

        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestOptionButtonFieldBack, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestOptionButtonFieldNext, cmdNext, True)
            cmdNext.Focus()

        Catch exception As Exception
            Main.Log.WriteLine(exception)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing when there is no row or the option key is DBNull, so callers can fall
    ''' through to the other restore paths.
    ''' </summary>
    Protected Overridable Function GetSysFromDrAnswer(drAnswer As DataRow) As Integer?

        If drAnswer Is Nothing Then
            Return Nothing
        End If

        Dim val = drAnswer("CustomColumnOptionSys")

        If IsDBNull(val) Then
            Return Nothing
        End If

        Return Convert.ToInt32(val)

    End Function

    Protected Overridable Function GetTextFromDrAnswer(drAnswer As DataRow) As String

        If drAnswer Is Nothing Then
            Return Nothing
        End If

        Dim val = drAnswer("Answer")

        If IsDBNull(val) Then
            Return Nothing
        End If

        Return Convert.ToString(val)

    End Function

    ''' <summary>
    ''' SelectedButton is set before the click. If no button has that Sys, SelectedButton becomes
    ''' Nothing, SaveAnswer writes a null answer, and the function returns False.
    ''' </summary>
    Protected Function SelectOption(sys As Integer) As Boolean
        Dim OptionButton = CType(tableLayoutPanelOptionButtons.Controls.Find(sys.ToString(), True).FirstOrDefault(), Button)
        SelectedButton = OptionButton

        If OptionButton IsNot Nothing Then
            OptionButton_Click(OptionButton, EventArgs.Empty)
            Return True
        Else
            SaveAnswer()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Restores in priority order: stored option key first, then stored answer text for patients,
    ''' then DefaultValue. A stored key with no matching button selects nothing.
    ''' </summary>
    Protected Overridable Sub OnLoadingInitialAnswer(drAnswer As DataRow)

        Dim SysFromDrAnswer = GetSysFromDrAnswer(drAnswer)

        Dim text = GetTextFromDrAnswer(drAnswer)

        If drAnswer IsNot Nothing AndAlso SysFromDrAnswer IsNot Nothing Then

            Dim OptionButton = CType(tableLayoutPanelOptionButtons.Controls.Find(SysFromDrAnswer.Value.ToString(), True).FirstOrDefault(), Button)
            If OptionButton IsNot Nothing Then OptionButton_Click(OptionButton, EventArgs.Empty)

        ElseIf Main.g_GuestUserTypeOption = UserTypes.Patient AndAlso drAnswer IsNot Nothing AndAlso text IsNot Nothing Then
            ' Starts at 1 when a none button exists, to skip it. Text is compared against the
            ' button's InsertNewLine output, so the stored text must match that form to be found.
            For i As Integer = If(NoneButton Is Nothing, 0, 1) To tableLayoutPanelOptionButtons.Controls.Count - 1
                If tableLayoutPanelOptionButtons.Controls(i).Text = text Then
                    OptionButton_Click(CType(tableLayoutPanelOptionButtons.Controls(i), Button), EventArgs.Empty)
                    Exit For
                End If
            Next

        ElseIf Not String.IsNullOrEmpty(DefaultValue) AndAlso tableLayoutPanelOptionButtons.Controls.ContainsKey(DefaultValue) Then
            Dim OptionButton = CType(tableLayoutPanelOptionButtons.Controls.Find(DefaultValue, True)(0), Button)
            OptionButton_Click(OptionButton, EventArgs.Empty)
        End If

    End Sub

    Protected Sub frmGuestQuestionOptionList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            If Me.DesignMode Then
                Exit Sub
            End If

            Me.DoubleBuffered = True
            lblError.Text = String.Empty

            ' Scales the form's controls with 16 as the base font size before the option buttons
            ' are built.
            Main.globalClass.ResizeFormControls(Me, 16.0F)

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, lblQuestionText, True)

            ' Dynamically adds reasons
            BuildOptionList()

            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False

            ' A position stored in the registry for the question label overrides the designer
            ' position.
            If (GlobalMessages.GetRegistryTop(GlobalMessages.LabelMessages.VisitorQuestionLabel)) IsNot Nothing Then
                tblPanelQuestionText.Top = GlobalMessages.GetRegistryTop(GlobalMessages.LabelMessages.VisitorQuestionLabel).Value
            End If

            If (GlobalMessages.GetRegistryLeft(GlobalMessages.LabelMessages.VisitorQuestionLabel)) IsNot Nothing Then
                tblPanelQuestionText.Left = GlobalMessages.GetRegistryLeft(GlobalMessages.LabelMessages.VisitorQuestionLabel).Value
            End If

            ' Makes sure the label is not bigger than the tablelayoutpanel
            tblPanelQuestionText.MaximumSize = New Size(Me.Width - 20, tableLayoutPanelOptionButtons.Location.Y - 85)
            lblQuestionText.Width = tblPanelQuestionText.MaximumSize.Width
            lblQuestionText.TextAlign = QuestionTextAlignment

            lblQuestionText.Text = InsertNewLine(QuestionText)

            ' Runs after BuildOptionList, because restoring looks buttons up in the panel.
            OnLoadingInitialAnswer(CurrentAnswer)

            ' If nothing was restored, an optional question clicks the none button, which also
            ' saves a null answer. A required question only gets the plain style on every button
            ' and leaves no row saved.
            If SelectedButton Is Nothing AndAlso NoneButton IsNot Nothing Then
                OptionButton_Click(NoneButton, EventArgs.Empty)
            ElseIf SelectedButton Is Nothing Then
                For Each c As Control In tableLayoutPanelOptionButtons.Controls
                    GlobalMessages.ApplySettings(GlobalMessages.CustomControls.OptionButton, CType(c, Button))
                Next
            End If

            ' Set only after restoring, so the clicks made above never auto-proceed.
            bFormLoaded = True
            Main.o.LoadForm.MainBackground(Me)
        Catch exception As Exception
            Main.Log.WriteLine(exception)
        End Try
    End Sub

#End Region

End Class
