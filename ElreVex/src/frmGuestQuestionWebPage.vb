Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports CefSharp
Imports HelperLibrary

''' <summary>
''' Web page question: shows the page set on the question's column, either its URL or the static
''' file stored with the column, and moves on with Next.
''' </summary>
Public Class frmGuestQuestionWebPage

    ''' <summary>
    ''' The address shown, which is also stored as the answer.
    ''' </summary>
    Private pageAddress As String = String.Empty

    Public Sub New()
        ' The browser takes the kiosk's scheme as the HTML status board registers it; Cef is initialised once, by whichever opens first.
        Dim settings As New CefSettings
        settings.RegisterScheme(New CefCustomScheme() With {
            .SchemeName = "eioboard",
            .SchemeHandlerFactory = New HTMLBoardSchemeHandlerFactory
        })
        If Not Cef.IsInitialized Then
            Cef.Initialize(settings)
        End If

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

#Region " Button Events "

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            ' Go to the Previous Form
            Main.o.LoadForm.GuestBackButton(False, Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            ' Save the Answer in Memory
            SaveAnswerInMemory()

            ' Go to the Next Form
            Main.o.LoadForm.GuestNextButton(Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", HelperLibrary.AdvMessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SaveAnswerInMemory()
        Dim row As DataRow = CurrentAnswer

        Dim UpdatingAnswer As Boolean = (row IsNot Nothing)

        If row Is Nothing Then
            row = Main.g_GuestQuestionAnswers.NewRow()
        End If

        row("QuestionAnswerSys") = 0
        row("QuestionSys") = QuestionSys
        row("GuestLogSys") = 0
        row("QuestionText") = QuestionText
        row("Answer") = pageAddress
        row("CustomColumnValueToDBType") = pageAddress
        row("IsSystem") = IsSystemQuestion
        row("CustomColumnSys") = CustomColumnSys
        row("MappedColumnName") = MappedColumnName

        If Not UpdatingAnswer Then
            Main.g_GuestQuestionAnswers.Rows.Add(row)
        End If
    End Sub

#End Region

#Region " Form Events "

    Private Sub frmGuestQuestionWebPage_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestWebPageBack, Me.cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestWebPageNext, Me.cmdNext, True)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestQuestionWebPage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.DoubleBuffered = True

            Main.Log.WriteLine("Loading Guest Web Page Form")

            Main.globalClass.ResizeFormControls(Me, 16.0!)

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, Me.lblQuestionText, True)

            Dim calculatedScrollBarWidth = System.Windows.Forms.SystemInformation.VerticalScrollBarWidth
            tblPanelQuestionText.Padding = New Padding(0, 0, calculatedScrollBarWidth, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False
            lblQuestionText.MaximumSize = New Size(tblPanelQuestionText.Width - calculatedScrollBarWidth, Nothing)
            lblQuestionText.TextAlign = QuestionTextAlignment
            lblQuestionText.Text = InsertNewLine(QuestionText)

            lblError.Text = String.Empty

            pageAddress = GetPageAddress()
            If Not String.IsNullOrWhiteSpace(pageAddress) Then
                webBrowserPage.Load(pageAddress)
            End If

            Main.o.LoadForm.MainBackground(Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The URL of the column, or in static-file mode the column's file, saved to the temporary
    ''' folder.
    ''' </summary>
    Private Function GetPageAddress() As String
        If Question Is Nothing OrElse Question.CustomColumn Is Nothing Then Return String.Empty

        Dim urlMode As WebPageViewerUrlMode = BDExtendedPropertyValueEx.GetValue(Of WebPageViewerUrlMode)(Question.CustomColumn.ExtendedProperties, ExtendedProperties.WebPageViewerUrlMode)

        If urlMode = WebPageViewerUrlMode.StaticFileFromQuestion AndAlso Question.CustomColumn.FileSys > 0 Then
            Dim fileData As Byte() = Main.daBoard.DownloadFile(CInt(Main.g_OrganizationSys), Question.CustomColumn.FileSys)
            If fileData Is Nothing Then Return String.Empty

            Dim fileName As String = IO.Path.Combine(IO.Path.GetTempPath(), "WebPage" & Question.CustomColumn.FileSys & ".html")
            IO.File.WriteAllBytes(fileName, fileData)
            Return New Uri(fileName).AbsoluteUri
        End If

        Return BDExtendedPropertyValueEx.GetValue(Of String)(Question.CustomColumn.ExtendedProperties, ExtendedProperties.WebPageViewerUrl)
    End Function

#End Region

End Class
