' A guest form asks one yes/no question through two radio-button toggles and keeps the answer as a
' row in the shared g_GuestQuestionAnswers table. Load sizes the question panel from stored
' dimensions or from the control layout. It restores a saved answer or the default, gives the
' checked toggle the selected colours, then saves once so that an answer row exists before any
' click. Each toggle click restyles both toggles, highlights the clicked one and saves again; when
' auto-proceed is set and Load has finished, the click then acts as Next. Back and Next hand
' control to o.LoadForm.
Option Explicit On
Public Class frmGuestQuestionRadioButton

    ''' <summary>
    ''' Stays False until Load ends, and is set in its Finally block even after an error; rbtn_Click
    ''' auto-advances only once it is True.
    ''' </summary>
    Private bFormLoaded As Boolean = False

    Private Sub cmdBack_Click(sender As Object, e As System.EventArgs) Handles cmdBack.Click
        Try
            Call o.LoadForm.GuestBackButton(False, Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdNext_Click(sender As Object, e As System.EventArgs) Handles cmdNext.Click
        Try
            Dim bAnswerSelected As Boolean = False

            If rbtnYes.Checked OrElse rbtnNo.Checked Then
                bAnswerSelected = True
            End If

            ' If the question is optional, an empty choice passes this check and is saved as an
            ' empty answer.
            If Not bAnswerSelected AndAlso QuestionRequired Then
                ApplySettings(LabelMessages.SelectOptionBeforeContinuing, lblError, True)
                Exit Sub
            End If

            ' The answer is written to g_GuestQuestionAnswers before GuestNextButton moves away
            ' from this form.
            SaveAnswer()

            o.LoadForm.GuestNextButton(Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestQuestionRadioButtons_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Try
            ApplySettings(ButtonMessages.GuestRadioButtonFieldBack, cmdBack, True)
            ApplySettings(ButtonMessages.GuestRadioButtonFieldNext, cmdNext, True)
            ' A toggle that already shows the selected colours keeps them after the normal style.
            Dim btnSelected As New Button
            ' The scratch button is never shown; it only carries the selected colours for the
            ' comparisons and restores below.
            ApplySettings(ButtonMessages.VisitorSectionSelectedButton, btnSelected, False)
            ' Both flags must be read before the normal styles below overwrite the colours. A
            ' toggle counts as selected only if it is checked and still has both selected colours.
            Dim bYesSelected As Boolean = rbtnYes.Checked AndAlso rbtnYes.BackColor = btnSelected.BackColor AndAlso rbtnYes.ForeColor = btnSelected.ForeColor
            Dim bNoSelected As Boolean = rbtnNo.Checked AndAlso rbtnNo.BackColor = btnSelected.BackColor AndAlso rbtnNo.ForeColor = btnSelected.ForeColor
            ApplySettings(ButtonMessages.GuestRadioButtonFieldYes, rbtnYes, True)
            ApplySettings(ButtonMessages.GuestRadioButtonFieldNo, rbtnNo, True)
            If bYesSelected Then
                rbtnYes.BackColor = btnSelected.BackColor
                rbtnYes.ForeColor = btnSelected.ForeColor
            End If
            If bNoSelected Then
                rbtnNo.BackColor = btnSelected.BackColor
                rbtnNo.ForeColor = btnSelected.ForeColor
            End If
            btnSelected.Dispose()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ' This function Calcutae the height of label it should not fall in button area
    Private Sub CalCulateHeight()
        ' Leaves a fixed 150-pixel gap above whichever control limits the panel, measured from
        ' that control's top edge.
        Dim TopMargin As Integer = 150
        ' Both toggles end at or above the panel's top, so the Back and Next buttons set the
        ' limit. Example: Back at Y 600 with height 50 and Next at Y 620 with height 50, panel at
        ' Y 100: 670 > 650 and 100 < 600, so the height is 600 - 150 = 450.
        If rbtnYes.Top + rbtnYes.Height <= tblPanelQuestionText.Location.Y AndAlso rbtnNo.Top + rbtnNo.Height <= tblPanelQuestionText.Location.Y Then
            If cmdNext.Location.Y + cmdNext.Height > cmdBack.Location.Y + cmdBack.Height AndAlso tblPanelQuestionText.Location.Y < cmdBack.Location.Y Then
                tblPanelQuestionText.Height = cmdBack.Location.Y - TopMargin
            Else
                tblPanelQuestionText.Height = cmdNext.Location.Y - TopMargin
            End If
        Else
            'check where is yes or no buttons
            If rbtnYes.Top + rbtnYes.Height > rbtnNo.Top + rbtnNo.Height AndAlso tblPanelQuestionText.Location.Y < rbtnNo.Top + rbtnNo.Height Then
                ' Yes ends lower than No, and the panel starts above No's bottom, so No's top is
                ' used. Example: Yes with top 400 and height 60, No with top 300 and height 60,
                ' panel at Y 100: 460 > 360 and 100 < 360, so the height is 300 - 150 = 150.
                tblPanelQuestionText.Height = rbtnNo.Top - TopMargin
            Else
                tblPanelQuestionText.Height = rbtnYes.Top - TopMargin
            End If
        End If
    End Sub

    Private Sub frmGuestQuestionRadioButtons_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try
            Me.DoubleBuffered = True
            lblError.Text = String.Empty

            Log.WriteLine("Loading Guest Radio Button Form")
            globalClass.ResizeFormControls(Me, 16.0F)

            ApplySettings(LabelMessages.GuestRadioButtonQuestionLabel, lblQuestionText, True)

            'padding
            Dim iSysBarWidth As Integer = System.Windows.Forms.SystemInformation.VerticalScrollBarWidth()
            ' Right padding the width of a vertical scrollbar leaves room for the panel's
            ' scrollbar, and the horizontal bar is turned off.
            tblPanelQuestionText.Padding = New Padding(0, 0, iSysBarWidth, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False

            ' A stored height or width for this label takes priority. Without a stored height the
            ' panel is sized by CalCulateHeight; without a stored width it keeps its current
            ' width.
            Dim iHeight As Integer? = GetRegistryHeight(LabelMessages.GuestRadioButtonQuestionLabel)
            Dim iWidth As Integer? = GetRegistryWidth(LabelMessages.GuestRadioButtonQuestionLabel)

            If iHeight IsNot Nothing Then
                'set the height of table
                tblPanelQuestionText.Height = iHeight.Value
            Else
                CalCulateHeight()
            End If
            If iWidth IsNot Nothing Then
                'set the width of table
                tblPanelQuestionText.Width = iWidth.Value
            End If
            ' The label's width is capped at the panel width less the scrollbar, while a height of
            ' 0 leaves its height unlimited.
            lblQuestionText.MaximumSize = New System.Drawing.Size(tblPanelQuestionText.Width - iSysBarWidth, 0S)
            lblQuestionText.TextAlign = QuestionTextAlignment
            lblQuestionText.Text = CStr(InsertNewLine(QuestionText))

            ' Another hidden scratch button, used only for its selected colours.
            Dim btnVisitorSelection As New Button
            ApplySettings(ButtonMessages.VisitorSectionSelectedButton, btnVisitorSelection, False)

            'fill in current answer if it exists
            Dim dr As DataRow = CurrentAnswer

            ' A stored answer may be "1" or "Yes", or "0" or "No". Any other value leaves both
            ' toggles off. A stored answer or default that checks a toggle gives it the selected
            ' colours.
            If Not dr Is Nothing AndAlso Not IsDBNull(dr("CustomColumnValueToDBType")) Then
                If dr("CustomColumnValueToDBType") = "1" OrElse dr("CustomColumnValueToDBType") = "Yes" Then
                    rbtnYes.Checked = True
                    rbtnYes.BackColor = btnVisitorSelection.BackColor
                    rbtnYes.ForeColor = btnVisitorSelection.ForeColor
                ElseIf dr("CustomColumnValueToDBType") = "0" OrElse dr("CustomColumnValueToDBType") = "No" Then
                    rbtnNo.Checked = True
                    rbtnNo.BackColor = btnVisitorSelection.BackColor
                    rbtnNo.ForeColor = btnVisitorSelection.ForeColor
                Else
                    rbtnYes.Checked = False
                    rbtnNo.Checked = False
                End If
            ElseIf Not String.IsNullOrEmpty(DefaultValue) Then
                If DefaultValue = "1" Then
                    rbtnYes.Checked = True
                    rbtnYes.BackColor = btnVisitorSelection.BackColor
                    rbtnYes.ForeColor = btnVisitorSelection.ForeColor
                ElseIf DefaultValue = "0" Then
                    rbtnNo.Checked = True
                    rbtnNo.BackColor = btnVisitorSelection.BackColor
                    rbtnNo.ForeColor = btnVisitorSelection.ForeColor
                End If
            Else
                rbtnYes.Checked = False
                rbtnNo.Checked = False
            End If

            o.LoadForm.MainBackground(Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        Finally
            ' Set here so that a failure during setup still lets later toggle clicks auto-advance.
            bFormLoaded = True
        End Try

        Try
            ' Runs in its own Try after setup, so the answer row is created or updated with the
            ' restored choice even when the setup above threw.
            SaveAnswer()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    'persist answers in memory 
    Private Sub SaveAnswer()
        Try
            ResetTimer()

            '2. Get value selected by user from the form 
            Dim strAnswer As String = String.Empty
            Dim bAnswerSelected As Boolean = False

            If rbtnYes.Checked OrElse rbtnNo.Checked Then
                bAnswerSelected = True
            End If

            'Convert to Yes/No Text
            If bAnswerSelected Then
                ' At least one toggle is checked here, so an unchecked Yes means No.
                strAnswer = IIf(rbtnYes.Checked, "Yes", "No")
            Else
                strAnswer = String.Empty
            End If

            ' The Yes, No or empty text is converted for this question's value type. Load later
            ' reads this converted value back from CustomColumnValueToDBType.
            Dim oValue As Object = ConvertCustomColumnValueToDBType(Me.SettingValueTypeSys, strAnswer, Me.AutoAccountForTimezone)

            '3. Store answers to temp collection (g_GuestQuestionAnswers).
            Dim drAnswer As DataRow = CurrentAnswer
            ' bAdd records whether a new row must be appended; a row returned by CurrentAnswer is
            ' overwritten in place.
            Dim bAdd As Boolean = Not (drAnswer IsNot Nothing)
            If drAnswer Is Nothing Then
                drAnswer = g_GuestQuestionAnswers.NewRow
            End If

            drAnswer("QuestionAnswerSys") = 0 'not in the dB yet
            drAnswer("QuestionSys") = QuestionSys
            drAnswer("GuestLogSys") = 0
            drAnswer("QuestionText") = QuestionText
            drAnswer("Answer") = strAnswer
            drAnswer("CustomColumnValueToDBType") = oValue
            drAnswer("IsSystem") = IsSystemQuestion
            drAnswer("CustomColumnSys") = CustomColumnSys
            drAnswer("MappedColumnName") = MappedColumnName

            ' Only a new row is appended. When CurrentAnswer returns the row, repeated saves from
            ' Load, each click and Next all update that one row.
            If bAdd Then
                g_GuestQuestionAnswers.Rows.Add(drAnswer)
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ' Applies Form Settings
    Private Sub rbtn_Click(sender As Object, e As System.EventArgs) Handles rbtnYes.Click, rbtnNo.Click
        Try
            ' Both toggles return to their normal style first, so the earlier selection loses its
            ' highlight before the clicked toggle gets the selected colours.
            ApplySettings(ButtonMessages.GuestRadioButtonFieldYes, rbtnYes, True)
            ApplySettings(ButtonMessages.GuestRadioButtonFieldNo, rbtnNo, True)
            ' The handler is wired only to rbtnYes and rbtnNo, so the sender is always one of the
            ' two radio buttons.
            Dim rdb As RadioButton = CType(sender, RadioButton)
            Dim btn As New Button
            ApplySettings(ButtonMessages.VisitorSectionSelectedButton, btn, False)
            rdb.BackColor = btn.BackColor
            rdb.ForeColor = btn.ForeColor

            btn.Dispose()

            ' Saved on every click, so the stored answer follows the toggle even if Next is never
            ' pressed.
            SaveAnswer()
            If bFormLoaded Then
                If QuestionAutoProceed Then
                    ' Auto-proceed reuses the Next handler, which repeats the required-answer
                    ' check and saves again before leaving.
                    Call cmdNext_Click(sender, e)
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

End Class
