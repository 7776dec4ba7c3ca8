''' <summary>
''' Presents one yes/no guest question, restores a stored answer or default when the form loads, and
''' writes the current choice into the shared `Main.g_GuestQuestionAnswers` table whenever it
''' changes. Load sizes the question panel from stored dimensions or from `CalCulateHeight`,
''' restores the selection, then sets `bFormLoaded` and saves once. Clicking an option restyles both
''' buttons, saves, and can move on by itself, but only after loading has finished. Next blocks
''' required questions until an option is chosen. Highlight colours are copied from a temporary
''' `Button` styled with the selected-button settings.
''' </summary>
Public Class frmGuestQuestionRadioButton
    ''' <summary>
    ''' Set in the `Finally` of `Load`, so auto-proceed stays off until loading has run, even if
    ''' loading failed.
    ''' </summary>
    Dim bFormLoaded As Boolean = False
    Private Sub cmdBack_Click(sender As Object, e As EventArgs) Handles cmdBack.Click
        Try
            Main.o.LoadForm.GuestBackButton(False, Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        Try
            Dim bRadioButtonSelected As Boolean = False
            If rbtnYes.Checked = True OrElse rbtnNo.Checked = True Then
                bRadioButtonSelected = True
            End If
            ' An optional question may continue with neither option chosen, and is saved with an
            ' empty answer.
            If bRadioButtonSelected = False AndAlso QuestionRequired = True Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SelectOptionBeforeContinuing, lblError, True)
                Exit Sub
            End If
            SaveAnswer()
            Main.o.LoadForm.GuestNextButton(Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Private Sub frmGuestQuestionRadioButtons_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ' Reapplying the yes/no styles resets both colours, so the checked option is repainted
            ' with the selected colours just below.
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestRadioButtonFieldBack, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestRadioButtonFieldNext, cmdNext, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestRadioButtonFieldYes, rbtnYes, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestRadioButtonFieldNo, rbtnNo, True)
            Dim rbtnChecked As RadioButton = If(rbtnYes.Checked, rbtnYes, If(rbtnNo.Checked, rbtnNo, Nothing))
            If rbtnChecked IsNot Nothing Then
                ' A throwaway `Button` is styled only so its `BackColor` and `ForeColor` can be
                ' copied onto the radio button, then it is disposed.
                Dim SelectedColor As Button = New Button()
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.VisitorSectionSelectedButton, SelectedColor, False)
                rbtnChecked.BackColor = SelectedColor.BackColor
                rbtnChecked.ForeColor = SelectedColor.ForeColor
                SelectedColor.Dispose()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Derives the panel height from whichever controls lie below it, leaving 150 pixels of space.
    ''' Example: with the panel at Y 100, `rbtnYes` at Top 400 and Height 50, and `rbtnNo` at Top
    ''' 460 and Height 50, the options are not above the panel. 450 is not greater than 510, so the
    ''' last branch gives a height of 400 − 150 = 250.
    ''' </summary>
    Private Sub CalCulateHeight()
        Dim SpacingBetweenTopAndBottomControls As Integer = 150
        ' Both options end above the panel, so the Back or Next button bounds it instead.
        If rbtnYes.Top + rbtnYes.Height <= tblPanelQuestionText.Location.Y AndAlso rbtnNo.Top + rbtnNo.Height <= tblPanelQuestionText.Location.Y Then
            If cmdNext.Location.Y + cmdNext.Height > cmdBack.Location.Y + cmdBack.Height AndAlso tblPanelQuestionText.Location.Y < cmdBack.Location.Y Then
                tblPanelQuestionText.Height = cmdBack.Location.Y - SpacingBetweenTopAndBottomControls
            Else
                tblPanelQuestionText.Height = cmdNext.Location.Y - SpacingBetweenTopAndBottomControls
            End If
        ElseIf rbtnYes.Top + rbtnYes.Height > rbtnNo.Top + rbtnNo.Height AndAlso tblPanelQuestionText.Location.Y < rbtnNo.Top + rbtnNo.Height Then
            tblPanelQuestionText.Height = rbtnNo.Top - SpacingBetweenTopAndBottomControls
        Else
            tblPanelQuestionText.Height = rbtnYes.Top - SpacingBetweenTopAndBottomControls
        End If
    End Sub

    Private Sub frmGuestQuestionRadioButtons_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            lblError.Text = String.Empty
            Log.WriteLine("Loading GuestCompany Form")
            ' Rescales the controls before any sizes are read, so the measurements below use the
            ' resized layout.
            globalClass.ResizeFormControls(Me, 16)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.GuestRadioButtonQuestionLabel, lblQuestionText, True)

            Dim ScrollbarWidth As Integer = SystemInformation.VerticalScrollBarWidth
            ' The right padding reserves room for the vertical scrollbar, and horizontal scrolling
            ' is turned off so long text wraps.
            tblPanelQuestionText.Padding = New Padding(0, 0, ScrollbarWidth, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False


            Dim TextHeight As Integer? = GlobalMessages.GetRegistryHeight(GlobalMessages.LabelMessages.GuestRadioButtonQuestionLabel)
            Dim TextWidth As Integer? = GlobalMessages.GetRegistryWidth(GlobalMessages.LabelMessages.GuestRadioButtonQuestionLabel)
            ' A stored height takes priority over the calculated one, while a stored width simply
            ' replaces the designer width.
            If TextHeight IsNot Nothing Then
                tblPanelQuestionText.Height = TextHeight
            Else
                CalCulateHeight()
            End If
            If TextWidth IsNot Nothing Then
                tblPanelQuestionText.Width = TextWidth
            End If
            ' A maximum height of 0 leaves the height unlimited, so the label grows downward,
            ' wrapping within the panel width minus the scrollbar.
            lblQuestionText.MaximumSize = New Size(tblPanelQuestionText.Width - ScrollbarWidth, 0)
            lblQuestionText.TextAlign = QuestionTextAlignment
            lblQuestionText.Text = QuestionText


            Dim SelectedColor As Button = New Button()
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.VisitorSectionSelectedButton, SelectedColor, False)
            Dim Row As DataRow = CurrentAnswer
            ' A saved answer of "1" selects Yes, a null or empty value selects nothing, and any
            ' other value selects No.
            If Row IsNot Nothing AndAlso Not IsDBNull(Row("CustomColumnValueToDBType")) Then
                If Row("CustomColumnValueToDBType") = "1" Then
                    rbtnYes.Checked = True
                    rbtnYes.BackColor = SelectedColor.BackColor
                    rbtnYes.ForeColor = SelectedColor.ForeColor

                ElseIf Row("CustomColumnValueToDBType") = Nothing OrElse Row("CustomColumnValueToDBType") = "" Then
                    rbtnYes.Checked = False
                    rbtnNo.Checked = False
                Else
                    rbtnNo.Checked = True
                    rbtnNo.BackColor = SelectedColor.BackColor
                    rbtnNo.ForeColor = SelectedColor.ForeColor
                End If
            ElseIf Not String.IsNullOrEmpty(Me.DefaultValue) Then
                If Me.DefaultValue = "1" Then
                    rbtnYes.Checked = True
                    rbtnYes.BackColor = SelectedColor.BackColor
                    rbtnYes.ForeColor = SelectedColor.ForeColor
                ElseIf Me.DefaultValue = "0" Then
                    rbtnNo.Checked = True
                    rbtnNo.BackColor = SelectedColor.BackColor
                    rbtnNo.ForeColor = SelectedColor.ForeColor
                End If
            Else
                rbtnYes.Checked = False
                rbtnNo.Checked = False
            End If

            Main.o.LoadForm.MainBackground(Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        Finally
            bFormLoaded = True
        End Try
        ' Runs outside the first `Try`, so the initial state is written to the answer table even
        ' when loading threw.
        Try
            SaveAnswer()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Private Sub SaveAnswer()
        Try
            ' Each change counts as activity for the base form's timer.
            MyBase.ResetTimer()
            Dim strAnswer As String = String.Empty
            Dim bRadioButtonSelected As Boolean = False
            If rbtnYes.Checked = True OrElse rbtnNo.Checked = True Then
                bRadioButtonSelected = True
            End If
            If bRadioButtonSelected Then
                strAnswer = IIf(rbtnYes.Checked, "Yes", "No")
            Else
                strAnswer = String.Empty
            End If

            ' The text answer is converted according to `SettingValueTypeSys`. `Load` later reads
            ' this converted value back, where "1" means Yes.
            Dim value As Object = Main.ConvertCustomColumnValueToDBType(Me.SettingValueTypeSys, strAnswer, AutoAccountForTimezone)
            Dim Row As DataRow = CurrentAnswer
            ' An existing row is updated in place and a new row is added only once, so repeated
            ' saves never duplicate the question's answer.
            Dim bExists As Boolean = Row IsNot Nothing
            If Not bExists Then
                Row = Main.g_GuestQuestionAnswers.NewRow
            End If
            Row("QuestionAnswerSys") = 0
            Row("QuestionSys") = QuestionSys
            Row("GuestLogSys") = 0
            Row("QuestionText") = lblQuestionText.Text
            Row("Answer") = strAnswer
            Row("CustomColumnValueToDBType") = value
            Row("IsSystem") = IsSystemQuestion
            Row("CustomColumnSys") = CustomColumnSys

            Row("MappedColumnName") = MappedColumnName
            If Not bExists Then
                Main.g_GuestQuestionAnswers.Rows.Add(Row)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub rbtn_Click(sender As Object, e As EventArgs) Handles rbtnYes.Click, rbtnNo.Click
        Try

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestRadioButtonFieldYes, rbtnYes, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestRadioButtonFieldNo, rbtnNo, True)
            ' The sender is whichever option was clicked. Both are first reset to their normal
            ' style, then this one is highlighted.
            Dim rbtn As RadioButton = sender
            Dim SelectedColor As Button = New Button()
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.VisitorSectionSelectedButton, SelectedColor, False)
            rbtn.BackColor = SelectedColor.BackColor
            rbtn.ForeColor = SelectedColor.ForeColor
            SelectedColor.Dispose()
            SaveAnswer()
            ' Auto-proceed reuses the Next handler, so the required-answer check and navigation
            ' run as if Next were pressed.
            If bFormLoaded = True AndAlso QuestionAutoProceed = True Then
                cmdNext_Click(sender, e)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
End Class
