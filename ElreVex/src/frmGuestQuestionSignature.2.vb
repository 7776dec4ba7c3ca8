Imports DAEIOBoard.BasicData

Public Class frmGuestQuestionSignature


    Private BWidth = 100
    Private BHeight = 50
    Private optionsDT As DataTable = Nothing
    Private blnSelected As Boolean = False
    Private NoneButton As Button = Nothing

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            Main.o.LoadForm.GuestBackButton(False, Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try

            ' Blocks navigation only when the question is required and the signature control
            ' reports it incomplete; an optional question with no signature continues and is saved
            ' as an empty answer.
            If Not inkSignatureUC.SignatureComplete AndAlso QuestionRequired Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseSign, lblError, True)
                Exit Sub
            End If
            ' The answer must be written before navigating, since GuestNextButton receives this
            ' form and the row and image must already reflect the current signature.
            SaveAnswerInMemory()
            Main.o.LoadForm.GuestNextButton(Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub SaveAnswerInMemory()
        'save answer in memory
        Dim BDI As DAEIOBoard.BasicData.BDImage = Nothing
        ' A Nothing result means no signature image, so the stored image for this question is
        ' removed instead of kept.
        Dim SigImageByte() As Byte = inkSignatureUC.SignatureImage
        If SigImageByte IsNot Nothing Then
            ' Object.Equals on two arrays compares references, not contents, so the entry is
            ' replaced unless the stored image holds the very same array instance.
            If Not Main.o.CurrentUser.GuestImages.TryGetValue(Question.QuestionSys, BDI) OrElse Not Object.Equals(BDI.ImageData, SigImageByte) Then
                HelperLibrary.DictionaryEx.AddOrUpdate(Main.o.CurrentUser.GuestImages, Question.QuestionSys, New DAEIOBoard.BasicData.BDImage With {.ImageData = SigImageByte})
            End If
        Else
            HelperLibrary.DictionaryEx.RemoveIfExist(Main.o.CurrentUser.GuestImages, Question.QuestionSys)
        End If

        ' An existing answer row is edited in place; only a newly created row is added to the
        ' table at the end, which avoids duplicate rows for the same question.
        Dim DR As DataRow = CurrentAnswer
        Dim EditAnswer = DR IsNot Nothing
        If Not DR Is Nothing Then
        Else
            DR = Main.g_GuestQuestionAnswers.NewRow
        End If
        ' Looked up again after the update or removal above, so BDI is the image now stored or
        ' Nothing when the signature was cleared.
        Main.o.CurrentUser.GuestImages.TryGetValue(Question.QuestionSys, BDI)
        DR.Item("QuestionAnswerSys") = 0
        DR.Item("QuestionSys") = QuestionSys
        DR.Item("GuestLogSys") = 0
        DR.Item("QuestionText") = lblQuestionText.Text
        If BDI IsNot Nothing Then
            ' The answer holds the image's ImageSys value rather than the bytes; the bytes stay in
            ' GuestImages under the question key.
            DR.Item("Answer") = BDI.ImageSys
            Dim Value = BDI.ImageSys
            DR.Item("CustomColumnValueToDBType") = Value
        Else
            DR.Item("Answer") = Nothing
            DR.Item("CustomColumnValueToDBType") = Nothing
        End If

        DR.Item("IsSystem") = IsSystemQuestion
        DR.Item("CustomColumnSys") = CustomColumnSys
        DR.Item("MappedColumnName") = MappedColumnName

        If Not EditAnswer Then
            Main.g_GuestQuestionAnswers.Rows.Add(DR)
        End If
    End Sub
    Private Sub frmGuestQuestionSignature_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            cmdNext.Focus()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the question text, then decides whether a previously stored signature is shown
    ''' again or discarded before the guest signs.
    ''' </summary>
    Private Sub frmGuestQuestionSignature_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            lblError.Text = String.Empty
            Main.globalClass.ResizeFormControls(Me, 16.0F)

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, lblQuestionText, True)

            Dim ScrollBarWidth As Integer = SystemInformation.VerticalScrollBarWidth
            ' Right padding the width of a vertical scroll bar, together with the label's maximum
            ' width, keeps long question text from being covered by the scroll bar.
            tblPanelQuestionText.Padding = New Padding(0, 0, ScrollBarWidth, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False
            ' A maximum height of 0 leaves height unconstrained, so the label wraps at the panel
            ' width and grows downward.
            lblQuestionText.MaximumSize = New Size(tblPanelQuestionText.Width - ScrollBarWidth, 0)
            lblQuestionText.TextAlign = QuestionTextAlignment
            lblQuestionText.Text = QuestionText

            Dim CurrImage As DAEIOBoard.BasicData.BDImage = Nothing
            Main.o.CurrentUser.GuestImages.TryGetValue(Question.QuestionSys, CurrImage)


            ' With any option other than RequireEachTime, a stored image with data is shown again
            ' in the control; otherwise this question's entry in GuestImages ends up removed and
            ' the guest starts from a blank signature.
            Dim ExistOption As SignatureExistOptions = Question.ExtendedProperties.GetValue(Of SignatureExistOptions)(DAEIOBoard.ExtendedProperties.SignatureExist)
            If CurrImage IsNot Nothing AndAlso CurrImage.ImageData IsNot Nothing AndAlso ExistOption <> SignatureExistOptions.RequireEachTime Then
                inkSignatureUC.SetSignature(CurrImage.ImageData)
            Else
                Dim CurrentImage As DAEIOBoard.BasicData.BDImage = Nothing
                If Main.o.CurrentUser.GuestImages.TryGetValue(Question.QuestionSys, CurrentImage) Then
                    HelperLibrary.DictionaryEx.AddOrUpdate(Main.o.CurrentUser.GuestImages, Question.QuestionSys, CurrentImage)
                End If
                HelperLibrary.DictionaryEx.RemoveIfExist(Main.o.CurrentUser.GuestImages, Question.QuestionSys)
            End If

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestSignatureFieldBack, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestSignatureFieldNext, cmdNext, True)

            ' Gives the signature control's buttons the same font and colors as the Next button.
            inkSignatureUC.SetButtonStyle(cmdNext.Font, cmdNext.BackColor, cmdNext.ForeColor)
            Main.o.LoadForm.MainBackground(Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' When the guest resets the signature, the stored image for this question is dropped, so a
    ''' later save or reload does not bring back the old signature.
    ''' </summary>
    Private Sub inkSignatureUC_ResetSignature(ByVal sender As Object, ByVal e As System.EventArgs) Handles inkSignatureUC.ResetSignature
        Dim CurrentImage As DAEIOBoard.BasicData.BDImage = Nothing
        If Main.o.CurrentUser.GuestImages.TryGetValue(Question.QuestionSys, CurrentImage) Then
            HelperLibrary.DictionaryEx.AddOrUpdate(Main.o.CurrentUser.GuestImages, Question.QuestionSys, CurrentImage)
        End If
        HelperLibrary.DictionaryEx.RemoveIfExist(Main.o.CurrentUser.GuestImages, Question.QuestionSys)
    End Sub
End Class
