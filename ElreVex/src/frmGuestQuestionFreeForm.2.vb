' Shows one free-text guest question and stores the typed answer in the shared
' g_GuestQuestionAnswers table. On load, the box is pre-filled from an existing answer row, then
' from a default value, then from mapped data. The on-screen keyboard types into the box through
' SendKeys. Next and Back both save the answer before passing navigation to o.LoadForm. Next first
' blocks an empty answer to a required question and marks the box until timerError ticks; pressing
' Enter in the box acts as Next.
Imports DAEIOBoard
Imports HelperLibrary
Imports HelperLibrary.Keyboard
Public Class frmGuestQuestionFreeForm

    Inherits ElreVex.frmGuestBase

    Dim blnShiftOn As Boolean = False

#Region "Buttons"

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        ' The save has its own Try, so a failed save clears the box and is logged but navigation
        ' back still happens; the outer Try only covers the navigation call.
        Try
            Try
                SaveAnswerInMemory()
            Catch ex As Exception
                txtAnswer.Text = String.Empty
                Log.WriteLine(ex)
            End Try
            o.LoadForm.GuestBackButton(False, Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            ' Trim makes whitespace-only text count as empty, while an optional question may be
            ' left blank and is still saved.
            If Trim(txtAnswer.Text) = "" AndAlso QuestionRequired Then
                txtAnswer.Focus()
                GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Error_, txtAnswer)
                ' The error style stays on the box until timerError ticks; its interval is set in
                ' Load from g_TextBoxErrorTimerInterval.
                timerError.Start()
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.EnterAnswerBeforeContinuing, Me.lblError, True)
                Exit Sub
            End If

            ' Saving must come before GuestNextButton so the answer is already in
            ' g_GuestQuestionAnswers when navigation moves on.
            SaveAnswerInMemory()
            o.LoadForm.GuestNextButton(Me)
        Catch ex As Exception
            Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the row returned by CurrentAnswer when there is one; otherwise it builds a new row
    ''' and appends it only after every field is filled, so coming back to this screen updates the
    ''' found row instead of adding another.
    ''' </summary>
    Private Sub SaveAnswerInMemory()
        ' The proper-cased text is written back to the box first, so the displayed text, the
        ' Answer column and the converted value all use the same casing.
        txtAnswer.Text = o.Functions.FormatProperCase(txtAnswer.Text)
        ' The conversion runs before any row is touched, so if it throws the table is left
        ' unchanged.
        Dim value As Object = Main.ConvertCustomColumnValueToDBType(SettingValueTypeSys, txtAnswer.Text, AutoAccountForTimezone)
        Dim row As DataRow = CurrentAnswer
        Dim rowExists As Boolean = row IsNot Nothing
        If row Is Nothing Then
            row = g_GuestQuestionAnswers.NewRow
        End If

        ' Both of these key columns are written as zero on every save, including when the row
        ' already exists.
        row("QuestionAnswerSys") = 0
        row("QuestionSys") = QuestionSys
        row("GuestLogSys") = 0
        row("QuestionText") = lblQuestionText.Text
        row("Answer") = txtAnswer.Text
        row("CustomColumnValueToDBType") = value
        row("IsSystem") = IsSystemQuestion
        row("CustomColumnSys") = CustomColumnSys
        row("MappedColumnName") = MappedColumnName
        ' An existing row already belongs to the table, and DataRowCollection.Add would reject it,
        ' so only a new row is added.
        If Not rowExists Then
            g_GuestQuestionAnswers.Rows.Add(row)
        End If
    End Sub

#End Region

#Region "Form"

    Private Sub frmGuestQuestionFreeForm_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Each activation reapplies the button captions, the keyboard settings and the default
            ' box style, then focuses the box so keyboard clicks land in it.
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestTextFieldBack, Me.cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestTextFieldNext, Me.cmdNext, True)
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, Me.txtAnswer)
            GlobalMessages.ApplySettings(GlobalMessages.CustomControls.Keyboard, Me.keyboardControl)


            txtAnswer.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestQuestionFreeForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Log.WriteLine("Loading GuestCompany Form")
            globalClass.ResizeFormControls(Me, 16.0F)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, Me.lblQuestionText, True)

            'resize labels 
            Dim scrollBarWidth As Integer = SystemInformation.VerticalScrollBarWidth
            ' Right padding of one scroll-bar width, plus a label width capped to the panel width
            ' minus that amount, makes long question text wrap rather than scroll sideways. A
            ' MaximumSize height of 0 leaves the height unlimited. For example, a 400-pixel panel
            ' with a 17-pixel bar gives a 383-pixel label.
            tblPanelQuestionText.Padding = New Windows.Forms.Padding(0, 0, scrollBarWidth, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False
            lblQuestionText.MaximumSize = New Size(tblPanelQuestionText.Width - scrollBarWidth, 0)
            lblQuestionText.TextAlign = QuestionTextAlignment


            lblQuestionText.Text = QuestionText
            timerError.Interval = g_TextBoxErrorTimerInterval
            lblError.Text = String.Empty

            ' Pre-fill order is the saved answer, then DefaultValue, then MappedData, each used
            ' only while the box is still empty. A saved blank answer with DefaultValue "Guest"
            ' therefore shows "Guest".
            Dim row As DataRow = CurrentAnswer
            If row IsNot Nothing AndAlso Not IsDBNull(row("Answer")) Then
                txtAnswer.Text = GetAnswerValueFormatted(Convert.ToString(row("Answer")))
            End If

            If String.IsNullOrEmpty(txtAnswer.Text) AndAlso Not String.IsNullOrEmpty(DefaultValue) Then
                txtAnswer.Text = DefaultValue
            Else
                If String.IsNullOrEmpty(txtAnswer.Text) AndAlso Not String.IsNullOrEmpty(MappedData) Then
                    txtAnswer.Text = MappedData
                End If
            End If

            ' Runs after ResizeFormControls so the panel width comes from the already-resized
            ' form.
            ResizePanel()
            panelKeyBoard.Visible = True
            o.LoadForm.MainBackground(Me)

            txtAnswer.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub ResizePanel()
        ' Keeps 5 pixels on each side; a 1024-wide form gives a 1014-wide panel at left 5.
        Me.panelKeyBoard.Width = Me.Width - 10
        Me.panelKeyBoard.Left = 5
    End Sub

#End Region

    Private Sub txtCompanyName_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Proper-cases the text and moves the caret to the end so further typing appends.
            txtAnswer.Text = o.Functions.FormatProperCase(txtAnswer.Text)
            txtAnswer.Select(txtAnswer.Text.Length, 0)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtAnswer_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAnswer.KeyUp
        ' Each key release restarts the base form's timer through ResetTimer.
        MyBase.ResetTimer()
    End Sub

    ''' <summary>
    ''' With no custom column, the value is returned as a string unchanged. For a DateTime column
    ''' whose format is also DateTime, the value is passed through as a plain string; every other
    ''' case goes through GetColumnValueFormatted. An empty result falls back to the column's
    ''' DefaultText, or String.Empty when that is empty.
    ''' </summary>
    Private Function GetAnswerValueFormatted(ByVal value As Object) As String
        Dim dataTypeFormat As BasicData.BDDataTypeFormats = If(Question.CustomColumn IsNot Nothing, Question.CustomColumn.DataTypeFormat, Nothing)
        Dim answer As BasicData.BDCustomColumns = Question.CustomColumn
        If answer Is Nothing Then
            If value Is Nothing Then
                Return CStr(value)
            Else
                Return Convert.ToString(value)
            End If
        End If

        'If the answer for the column was not given a default value yet, if it was cleared before then use the default value.
        Dim defaultValue As String
        If Not String.IsNullOrEmpty(answer.DefaultText) Then
            defaultValue = answer.DefaultText
        Else
            defaultValue = String.Empty
        End If

        'here is a check for the date special case. In certain languages, ex: English, Spanish, Portuguese, French, then the date values get stored as string in DB. In some others, German, Chinese, others, they get stored as date type. Therefore, the method below, which returns a string to be displayed, does not know the type of the column and tries to apply the string format to it; therefore, it ends up throwing an exception. This way, the format is applied directly and returned directly. This only applies when the column is a system column and not a custom column because system columns can have the same value used in different languages, while custom columns are language dependant and they can contain different values for each language.
        Dim valueFormatted As String
        If answer IsNot Nothing AndAlso answer.SettingValueType = SettingValueTypes.DateTime AndAlso dataTypeFormat IsNot Nothing AndAlso dataTypeFormat.StringDataFormat = StringDataFormats.DateTime Then
            valueFormatted = CType(IIf(value Is Nothing, Nothing, Convert.ToString(value)), String)
        Else
            valueFormatted = BasicData.BDCustomColumns.GetColumnValueFormatted(answer, dataTypeFormat, value)
        End If

        ' For example, a blank stored answer on a column whose DefaultText is "N/A" displays
        ' "N/A".
        If String.IsNullOrEmpty(valueFormatted) Then
            valueFormatted = defaultValue
        End If
        Return valueFormatted
    End Function

    Private Sub txtAnswer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnswer.Enter
        GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Active, Me.txtAnswer)
    End Sub

    Private Sub txtAnswer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnswer.Leave
        GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, Me.txtAnswer)
    End Sub

    Private Sub timerError_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerError.Tick
        ' The timer fires once and stops itself, then restores the Active style if the box still
        ' has focus and the Default style otherwise.
        timerError.Stop()
        If txtAnswer.Focused Then
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Active, Me.txtAnswer)
        Else
            GlobalMessages.ApplySettings(GlobalMessages.TextBoxStates.Default_, Me.txtAnswer)
        End If
    End Sub


    Private Sub keyboardControl_KeyboardKeyClick(sender As Object, e As HelperLibrary.Keyboard.KeyboardEventArgs) Handles keyboardControl.KeyboardKeyClick
        Try
            ' Missing keys, disabled keys and any key whose type is not Standard_Key are ignored.
            If e.KeyboardKey Is Nothing OrElse Not e.KeyboardKey.Enabled OrElse e.KeyboardKey.KeyType <> KeyboardControl.AdvancedKeyType.Standard_Key Then
                Return
            End If

            ' SendKeys delivers to the focused control, so the box must have focus before anything
            ' is sent.
            If Not txtAnswer.Focused Then
                txtAnswer.Focus()
            End If
            ' A key whose Value is "Clear" in any casing empties the box. With Shift or Caps Lock,
            ' UpperValue is preferred over UpperText; otherwise Value is preferred over Text. A
            ' key with neither value sends nothing.
            If String.Compare(e.KeyboardKey.Value, "Clear", True) = 0 Then
                txtAnswer.ResetText()
            ElseIf keyboardControl.IsShiftPressed OrElse keyboardControl.IsCapsLockPressed Then
                If Not String.IsNullOrEmpty(e.KeyboardKey.UpperValue) Then
                    ' SendKeys reads characters such as + ^ % ~ and braces as key codes, so key
                    ' values are interpreted in that syntax.
                    SendKeys.Send(e.KeyboardKey.UpperValue)
                ElseIf Not String.IsNullOrEmpty(e.KeyboardKey.UpperText) Then
                    SendKeys.Send(e.KeyboardKey.UpperText)
                End If
            Else
                If Not String.IsNullOrEmpty(e.KeyboardKey.Value) Then
                    SendKeys.Send(e.KeyboardKey.Value)
                ElseIf Not String.IsNullOrEmpty(e.KeyboardKey.Text) Then
                    SendKeys.Send(e.KeyboardKey.Text)
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    Private Sub txtAnswer_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnswer.KeyPress
        Try
            ' ChrW(Keys.Return) is character 13, so Enter runs the same validation and save as the
            ' Next button.
            If e.KeyChar = ChrW(Keys.Return) Then
                cmdNext_Click(sender, e)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
End Class
