' A guest-facing question screen that shows one button per answer choice, loads the choices for
' the current custom column and writes the chosen one into the shared guest answers table. On load
' it builds the buttons, restores an earlier answer if one exists, and otherwise falls back to the
' None button when the question is optional. Every button click restyles all buttons, highlights
' the clicked one and saves the answer row at once; auto-proceed fires only after loading has
' finished. Next blocks when a required question has no real choice, then saves again and hands
' control to the navigation helper.
Imports HelperLibrary

Public Class frmGuestQuestionOptionButton
    Inherits frmGuestBase

    Private BWidth = 100
    Private BHeight = 50
    ''' <summary>
    ''' Gates auto-proceed: it stays False while Load restores an earlier answer through simulated
    ''' clicks, so that restoring never navigates away.
    ''' </summary>
    Private bFormLoaded As Boolean = False
    ''' <summary>
    ''' Only set when the question is optional; its Name "0" marks "no option chosen" for cmdNext
    ''' and SaveAnswer.
    ''' </summary>
    Private NoneButton As Button = Nothing
    ''' <summary>
    ''' Currently highlighted button; Nothing or a Name of "0" both count as having no real option
    ''' chosen.
    ''' </summary>
    Private SelectedButton As Button = Nothing
    ''' <summary>
    ''' Choices for the current custom column; SaveAnswer maps a button back to its entry by
    ''' matching Sys against the button Name.
    ''' </summary>
    Protected options As New List(Of DAEIOBoard.BasicData.IBasicData)

    Protected Sub cmdBack_Click(sender As Object, e As EventArgs) Handles cmdBack.Click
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

    Protected Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        Try
            If QuestionRequired Then
                ' Both an empty selection and the None button's "0" name block a required
                ' question, leaving the form in place with the error label shown.
                If SelectedButton Is Nothing OrElse SelectedButton.Name = "0" Then
                    GlobalMessages.ApplySettings(OptionRequiredLabelMessage, lblError, True)
                    Exit Sub
                End If
            End If
            SaveAnswer()
            ' Cleared before navigating so that a later click on this form instance cannot
            ' auto-proceed a second time.
            bFormLoaded = False
            Main.o.LoadForm.GuestNextButton(Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Protected Overridable Sub LoadOptionsList()

        Dim bdCustomColumnOptions As List(Of DAEIOBoard.BasicData.BDCustomColumnOptions)

        ' The active locale's key is passed only when a localization is set; otherwise Nothing
        ' goes in that position.
        If (Main.g_ActiveLocalization IsNot Nothing) Then
            bdCustomColumnOptions = Main.daBoard.GetCustomColumnOptions(Nothing, {CustomColumnSys}, Main.g_ActiveLocalization.LocaleSys, Nothing).ToList
        Else
            bdCustomColumnOptions = Main.daBoard.GetCustomColumnOptions(Nothing, {CustomColumnSys}, Nothing, Nothing).ToList
        End If

        ' Cleared first so that repeated loads replace the choices rather than append duplicates.
        options.Clear()

        For Each opt As DAEIOBoard.BasicData.IBasicData In bdCustomColumnOptions
            options.Add(opt)
        Next

    End Sub

    Sub BuildOptionList()

        Try
            'build the option buttons and push them to the controls collection

            LoadOptionsList()

            ' Layout is suspended so that the panel arranges itself once, after every button has
            ' been added.
            tableLayoutPanelOptionButtons.SuspendLayout()
            Dim buttonList As New List(Of Button)

            'Initialize the buttons
            Dim b As Button
            Dim strText As String = GlobalMessages.GetText(NoneOptionLabelMessage)
            Dim strTextLongestFound As String = strText
            ' "0" is the name reserved for the None button; SaveAnswer and cmdNext treat it as no
            ' option.
            Dim buttonName = "0"

            'add none button only when not 'required' option
            If Me.QuestionRequired = False Then
                b = New Button
                b.Text = strText
                b.Name = buttonName
                b.Dock = DockStyle.Fill
                ToolTipButton.SetToolTip(b, strText)
                AddHandler b.Click, AddressOf OptionButton_Click
                NoneButton = b
                buttonList.Add(b)
                ' Each generated button is registered in the form's components container, so it is
                ' disposed together with the form.
                Me.components.Add(b)
            End If

            If options IsNot Nothing Then
                For Each bd In options
                    strText = bd.Name
                    ' The option's Sys becomes the button Name, which lets SelectOption and
                    ' OnLoadingInitialAnswer find the button with Controls.Find(sys.ToString).
                    buttonName = bd.Sys
                    If strText.Length > strTextLongestFound.Length Then strTextLongestFound = strText
                    b = New Button
                    ' Only the caption gets line breaks; the tooltip keeps the raw option name.
                    b.Text = InsertNewLine(strText)
                    b.Name = buttonName
                    b.Tag = bd
                    b.Dock = DockStyle.Fill
                    ToolTipButton.SetToolTip(b, strText)
                    AddHandler b.Click, AddressOf OptionButton_Click
                    buttonList.Add(b)
                    Me.components.Add(b)
                Next
            End If

            FillTableLayoutPanelButtons(tableLayoutPanelOptionButtons, buttonList, cmdBack.Height, cmdBack.Width, 0)

            tableLayoutPanelOptionButtons.ResumeLayout()

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
        ' Placed outside the Try so that the cursor is reset even when building the buttons
        ' failed.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Protected Function InsertNewLine(ByRef inputString As String)
        ' In VB "\r\n" is a literal four-character sequence, not a line break, so the split is on
        ' that text; for example "Red\r\n Blue" becomes "Red", a new line, then "Blue". A single
        ' piece is returned unchanged and untrimmed, and because the parameter is ByRef the
        ' caller's variable is rewritten as well.
        Dim arrStringArray As [String]() = inputString.Split(New [String]() {"\r\n"}, StringSplitOptions.RemoveEmptyEntries)
        If (arrStringArray.Length > 1) Then

            For index As Integer = 0 To arrStringArray.Length - 1
                If index = 0 Then
                    inputString = arrStringArray(index).Trim()
                Else
                    inputString += Environment.NewLine + arrStringArray(index).Trim()

                End If
            Next

        End If
        Return inputString
    End Function

    Protected Function CleanNewLines(ByRef input As String) As String
        ' Same split as InsertNewLine, but the pieces are joined with spaces so that the stored
        ' answer stays on one line; for example "Dark \r\nBlue" becomes "Dark Blue".
        Dim arrStringArray As [String]() = input.Split(New [String]() {"\r\n"}, StringSplitOptions.RemoveEmptyEntries)
        If (arrStringArray.Length > 1) Then

            For index As Integer = 0 To arrStringArray.Length - 1
                If index = 0 Then
                    input = arrStringArray(index).Trim()
                Else
                    input += " " + arrStringArray(index).Trim()

                End If
            Next

        End If
        Return input
    End Function

    Protected Sub OptionButton_Click(sender As Object, e As EventArgs)
        Try

            MyBase.ResetTimer()

            ' Every panel control is first reset to the plain option style, so only one button
            ' stays highlighted; the cast expects the panel to contain nothing but buttons.
            For Each ctrl As Control In tableLayoutPanelOptionButtons.Controls
                GlobalMessages.ApplySettings(GlobalMessages.CustomControls.OptionButton, CType(ctrl, Button))
            Next

            Dim b As Button = DirectCast(sender, Button)
            SelectedButton = b
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.VisitorSectionSelectedButton, b, False)

            ' The answer is saved on every click, so the answer row always matches the highlight
            ' even if Next is never pressed.
            SaveAnswer()
            If bFormLoaded AndAlso Me.QuestionAutoProceed Then
                cmdNext_Click(sender, e)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Protected Overridable Sub SaveAnswer()

        Dim sys As DAEIOBoard.BasicData.IBasicData = Nothing

        If SelectedButton IsNot Nothing AndAlso SelectedButton.Name <> "0" Then
            ' Resolves the button back to its option by numeric Sys; for the None button, sys
            ' stays Nothing and the row is blanked.
            sys = options.Where(Function(x) x.Sys = Convert.ToInt32(SelectedButton.Name)).FirstOrDefault
        End If

        Dim drAnswer = CurrentAnswer
        ' Despite its name, Inserting is True when a row already exists; a new row is added to the
        ' table only after OnSavingSelectedAnswer has filled it.
        Dim Inserting = drAnswer IsNot Nothing
        If drAnswer Is Nothing Then
            drAnswer = Main.g_GuestQuestionAnswers.NewRow()
        End If

        OnSavingSelectedAnswer(drAnswer, sys)

        If Not Inserting Then
            Main.g_GuestQuestionAnswers.Rows.Add(drAnswer)
        End If
    End Sub

    Protected Overridable Sub OnSavingSelectedAnswer(drAnswer As DataRow, bdOption As DAEIOBoard.BasicData.IBasicData)

        ' QuestionAnswerSys and GuestLogSys are both written as 0 here.
        drAnswer("QuestionAnswerSys") = 0
        drAnswer("QuestionSys") = Me.QuestionSys
        drAnswer("GuestLogSys") = 0
        drAnswer("QuestionText") = Me.lblQuestionText.Text

        ' Only an option with a positive Sys fills the answer columns; otherwise all three columns
        ' are set to DBNull, so choosing None clears an earlier answer.
        If bdOption IsNot Nothing AndAlso bdOption.Sys > 0 Then
            drAnswer("CustomColumnOptionSys") = bdOption.Sys
            drAnswer("Answer") = CleanNewLines(bdOption.Name)
            drAnswer("CustomColumnValueToDBType") = CleanNewLines(bdOption.Name)
        Else
            drAnswer("CustomColumnOptionSys") = DBNull.Value
            drAnswer("Answer") = DBNull.Value
            drAnswer("CustomColumnValueToDBType") = DBNull.Value
        End If
        drAnswer("IsSystem") = Me.IsSystemQuestion
        drAnswer("CustomColumnSys") = CustomColumnSys
        drAnswer("MappedColumnName") = MappedColumnName

    End Sub

    Protected Sub frmGuestCompany_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Try

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestOptionButtonFieldBack, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestOptionButtonFieldNext, cmdNext, True)
            cmdNext.Focus()

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Protected Overridable Function GetSysFromDrAnswer(drAnswer As DataRow) As Integer?
        ' A missing row and a DBNull value both yield Nothing, which tells OnLoadingInitialAnswer
        ' that no option is stored.
        If drAnswer Is Nothing Then Return Nothing
        Dim val = drAnswer("CustomColumnOptionSys")
        If IsDBNull(val) Then Return Nothing
        Return Convert.ToInt32(val)
    End Function

    Protected Overridable Function GetTextFromDrAnswer(drAnswer As DataRow) As String
        If drAnswer Is Nothing Then Return Nothing
        Dim val = drAnswer("Answer")
        If IsDBNull(val) Then Return Nothing
        Return Convert.ToString(val)
    End Function

    Protected Function SelectOption(sys As Integer) As Boolean
        ' Find searches nested controls by Name. When no button matches, SelectedButton becomes
        ' Nothing and the following SaveAnswer writes an empty answer; the return value reports
        ' whether a match was found.
        Dim btn = DirectCast(tableLayoutPanelOptionButtons.Controls.Find(sys.ToString, True).FirstOrDefault, Button)
        SelectedButton = btn
        If btn IsNot Nothing Then
            OptionButton_Click(btn, EventArgs.Empty)
            Return True
        End If
        SaveAnswer()
        Return False
    End Function

    Protected Overridable Sub OnLoadingInitialAnswer(drAnswer As DataRow)

        Dim sys = GetSysFromDrAnswer(drAnswer)
        Dim txt = GetTextFromDrAnswer(drAnswer)

        ' Restore order: first the stored option key, then, for patient guests only, a match on
        ' the button caption, and last the configured DefaultValue when a button has that name.
        If drAnswer IsNot Nothing AndAlso sys.HasValue Then
            Dim bt As Button = DirectCast(tableLayoutPanelOptionButtons.Controls.Find(sys.Value.ToString, True).FirstOrDefault(), Button)
            If bt IsNot Nothing Then OptionButton_Click(bt, EventArgs.Empty)
        ElseIf Main.g_GuestUserTypeOption = ElreVex.UserTypes.Patient AndAlso drAnswer IsNot Nothing AndAlso txt IsNot Nothing Then
            ' Starts at index 1 when a None button exists, since that button is added first and
            ' must not match a stored answer text.
            For i As Integer = If(NoneButton Is Nothing, 0, 1) To tableLayoutPanelOptionButtons.Controls.Count - 1
                If tableLayoutPanelOptionButtons.Controls.Item(i).Text = txt Then
                    OptionButton_Click(DirectCast(tableLayoutPanelOptionButtons.Controls.Item(i), Button), EventArgs.Empty)
                    Return
                End If
            Next
        ElseIf Not String.IsNullOrEmpty(Me.DefaultValue) AndAlso tableLayoutPanelOptionButtons.Controls.ContainsKey(Me.DefaultValue) Then
            ' ContainsKey has already confirmed a direct child with this name, so index 0 of the
            ' Find result exists.
            Dim b As Button = DirectCast(tableLayoutPanelOptionButtons.Controls.Find(Me.DefaultValue, True)(0), Button)
            OptionButton_Click(b, EventArgs.Empty)
        End If

    End Sub

    Protected Sub frmGuestQuestionOptionList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            If Me.DesignMode Then Exit Sub

            Dim scrollBarWidth = SystemInformation.VerticalScrollBarWidth

            ' Right padding equal to the scrollbar width keeps a vertical scrollbar from covering
            ' the buttons.
            tableLayoutPanelOptionButtons.Padding = New Padding(0, 0, scrollBarWidth, 0)

            lblError.Text = String.Empty

            Main.globalClass.ResizeFormControls(Me, 16)

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, lblQuestionText, True)

            BuildOptionList()

            tblPanelQuestionText.Padding = New Padding(0, 0, scrollBarWidth, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False
            ' A height of 0 in MaximumSize leaves the height unlimited, while the width cap makes
            ' the label wrap inside the panel.
            lblQuestionText.MaximumSize = New Size(tblPanelQuestionText.Width - scrollBarWidth, 0)
            lblQuestionText.TextAlign = Me.QuestionTextAlignment
            lblQuestionText.Text = QuestionText


            ' Has to run after BuildOptionList, because it locates buttons by name in the panel.
            OnLoadingInitialAnswer(CurrentAnswer)

            ' With nothing restored, an optional question preselects None, which also saves an
            ' empty answer; a required question only gets the plain style on every button.
            If SelectedButton Is Nothing AndAlso NoneButton IsNot Nothing Then
                OptionButton_Click(NoneButton, EventArgs.Empty)
            ElseIf SelectedButton Is Nothing Then
                For Each ctrl As Control In tableLayoutPanelOptionButtons.Controls
                    GlobalMessages.ApplySettings(GlobalMessages.CustomControls.OptionButton, CType(ctrl, Button))
                Next
            End If


            ' Set last, so that the simulated clicks above could save answers but could not
            ' trigger auto-proceed.
            bFormLoaded = True
            Main.o.LoadForm.MainBackground(Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub
End Class
