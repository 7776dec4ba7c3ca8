' Shows one guest question that is answered with a drawn signature, and keeps that answer in
' memory as the guest moves through the question forms. On load, it sizes and centres the
' signature control and shows the question text. It restores an earlier signature for this
' question unless the question's SignatureExist property demands a new one each time. Next checks
' that a required signature is complete, then writes the image into o.CurrentUser.GuestImages and
' an answer row into g_GuestQuestionAnswers before moving on. Resetting the signature drops the
' stored image for this question.
Imports DAEIOBoard

Public Class frmGuestQuestionSignature : Inherits frmGuestBase

#Region "Fields"


    Private BWidth = 100
    Private BHeight = 50
    Dim optionsDT As DataTable = Nothing
    Dim blnSelected As Boolean = False
    Dim NoneButton As Button = Nothing

#End Region


#Region "Controls"

    Private Sub cmdBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBack.Click
        Try

            o.LoadForm.GuestBackButton(False, Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        Try

            ' A required question with an unfinished signature stops here with a message, and
            ' nothing is saved.
            If Not inkSignatureUC.SignatureComplete AndAlso QuestionRequired Then
                ApplySettings(LabelMessages.PleaseSign, lblError, True)
                Exit Sub
            End If
            SaveAnswerInMemory()
            o.LoadForm.GuestNextButton(Me)

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the signature image per question in GuestImages and mirrors it into one answer row, so
    ''' returning to this question edits the same row instead of adding another.
    ''' </summary>
    Private Sub SaveAnswerInMemory()
        Dim BDImage As BasicData.BDImage = Nothing
        Dim ImageData() As Byte = Me.inkSignatureUC.SignatureImage()
        If ImageData IsNot Nothing Then
            ' Write the image only when none is stored for this question or the stored data
            ' differs from the current data.
            If Not o.CurrentUser.GuestImages.TryGetValue(Question.QuestionSys, BDImage) OrElse Not Object.Equals(BDImage.ImageData, ImageData) Then
                HelperLibrary.DictionaryEx.AddOrUpdate(o.CurrentUser.GuestImages, Question.QuestionSys, New BasicData.BDImage With {.ImageData = ImageData})
            End If
        Else
            ' No image means the signature was cleared, so any stored image for this question is
            ' dropped.
            HelperLibrary.DictionaryEx.RemoveIfExist(o.CurrentUser.GuestImages, Question.QuestionSys)
        End If
        Dim NewRow = CurrentAnswer
        ' An existing CurrentAnswer row is updated in place, and only a freshly created row is
        ' added to the table further down.
        Dim EditMode = NewRow IsNot Nothing
        If NewRow Is Nothing Then
            NewRow = g_GuestQuestionAnswers.NewRow
        End If
        ' Read the entry again after the update; if the lookup fails, BDImage becomes Nothing and
        ' the answer columns are set to Nothing.
        o.CurrentUser.GuestImages.TryGetValue(Question.QuestionSys, BDImage)
        NewRow.Item("QuestionAnswerSys") = 0
        NewRow.Item("QuestionSys") = QuestionSys
        NewRow.Item("GuestLogSys") = 0
        NewRow.Item("QuestionText") = QuestionText
        If BDImage IsNot Nothing Then
            NewRow.Item("Answer") = BDImage.ImageSys
            NewRow.Item("CustomColumnValueToDBType") = BDImage.ImageSys
        Else
            NewRow.Item("Answer") = Nothing
            NewRow.Item("CustomColumnValueToDBType") = Nothing
        End If

        NewRow.Item("IsSystem") = IsSystemQuestion
        NewRow.Item("CustomColumnSys") = CustomColumnSys
        NewRow.Item("MappedColumnName") = MappedColumnName
        ' Adding only new rows keeps the table from holding two rows for one question.
        If Not EditMode Then
            g_GuestQuestionAnswers.Rows.Add(NewRow)
        End If
    End Sub

    Private Sub frmGuestQuestionSignature_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Try
            cmdNext.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestQuestionSignature_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try


            Me.DoubleBuffered = True
            lblError.Text = String.Empty

            globalClass.ResizeFormControls(Me, 16)

            ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, lblQuestionText, True)
            Dim ScrollBarWidth As Integer = SystemInformation.VerticalScrollBarWidth
            ' Right padding reserves room for the vertical scroll bar, so the question text never
            ' lies underneath it.
            tblPanelQuestionText.Padding = New Padding(0, 0, ScrollBarWidth, 0)

            ' The signature area may be at most the screen width minus two scroll bar widths and
            ' 60% of the screen height. On a 1920x1080 screen with 17-pixel scroll bars, that is
            ' 1886x648.
            inkSignatureUC.MaximumSize = New System.Drawing.Size(g_ScreenWidth - (2 * ScrollBarWidth), CInt(0.6 * g_ScreenHeight))
            ' Centre horizontally: a width of 1886 on a 1920-pixel screen gives Left = 17.
            inkSignatureUC.Left = CInt((g_ScreenWidth - inkSignatureUC.Size.Width) / 2)

            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False
            ' A height of 0 leaves the height unlimited, so the label wraps within the panel width
            ' and grows downward.
            lblQuestionText.MaximumSize = New Drawing.Size(tblPanelQuestionText.Width - ScrollBarWidth, 0)
            lblQuestionText.TextAlign = QuestionTextAlignment
            lblQuestionText.Text = CStr(InsertNewLine(QuestionText))
            Dim CurrentImage As BasicData.BDImage = Nothing
            o.CurrentUser.GuestImages.TryGetValue(Question.QuestionSys, CurrentImage)
            Dim signatureExistOption = BasicData.BDExtendedPropertyValueEx.GetValue(Of SignatureExistOptions)(Question.ExtendedProperties, DAEIOBoard.ExtendedProperties.SignatureExist)
            ' Show the earlier signature only when one is stored and the question does not require
            ' signing each time.
            If CurrentImage IsNot Nothing AndAlso CurrentImage.ImageData IsNot Nothing AndAlso signatureExistOption <> SignatureExistOptions.RequireEachTime Then
                inkSignatureUC.SetSignature(CurrentImage.ImageData)
            Else
                Dim ExistingImage As BasicData.BDImage = Nothing
                If (o.CurrentUser.GuestImages.TryGetValue(Question.QuestionSys, ExistingImage)) Then
                    HelperLibrary.DictionaryEx.AddOrUpdate(o.CurrentUser.GuestImages, Question.QuestionSys, ExistingImage)
                End If
                ' Otherwise the stored image is removed, so the guest starts from an empty
                ' signature.
                HelperLibrary.DictionaryEx.RemoveIfExist(o.CurrentUser.GuestImages, Question.QuestionSys)
            End If
            ApplySettings(ButtonMessages.GuestSignatureFieldBack, cmdBack, True)
            ApplySettings(ButtonMessages.GuestSignatureFieldNext, cmdNext, True)
            inkSignatureUC.SetButtonStyle(cmdNext.Font, cmdNext.BackColor, cmdNext.ForeColor)


            o.LoadForm.MainBackground(Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    Private Sub inkSignatureUC_ResetSignature(sender As Object, e As EventArgs) Handles inkSignatureUC.ResetSignature
        Dim CurrentImage As BasicData.BDImage = Nothing
        If (o.CurrentUser.GuestImages.TryGetValue(Question.QuestionSys, CurrentImage)) Then
            HelperLibrary.DictionaryEx.AddOrUpdate(o.CurrentUser.GuestImages, Question.QuestionSys, CurrentImage)
        End If
        ' Clearing the pad also removes the stored image, so pressing Next does not bring back the
        ' old signature.
        HelperLibrary.DictionaryEx.RemoveIfExist(o.CurrentUser.GuestImages, Question.QuestionSys)
    End Sub

#End Region


End Class
