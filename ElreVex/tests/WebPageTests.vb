Imports System.IO
Imports System.Windows.Forms
Imports ElreVex

''' <summary>
''' A web page question after the visitor's reason: the page at the address the admin set shows on the screen
''' (through the browser control) and Next keeps the address as the answer.
''' </summary>
Public Class WebPageTests
    Implements IDisposable

    Private ReadOnly localPage As String = Path.Combine(Path.GetTempPath(), "elrevex-policy.html")
    ' The kiosk's BoardResources folder: its assembly names no company or product, so Application takes the outer and inner namespace of its entry point.
    Private Shared ReadOnly entry As String() = GetType(frmMainScreen).Assembly.EntryPoint.DeclaringType.Namespace.Split("."c)
    Private ReadOnly boardPage As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                                                        entry.First(), entry.Last(), "BoardResources", "welcome.html")

    Public Sub New()
        ' The kiosk starts and question 2 is stored on the UI thread, with DisplayOrder 2 placing
        ' it after the reason question; the page files are written afterwards on the calling
        ' thread.
        OnUIThread(Sub()
                       StartVisitorKiosk()
                       Store("INSERT INTO CustomColumns (CustomColumnSys, OrganizationSys, ColumnName, SettingValueTypeSys) VALUES (2, 1, 'Policy', 37);" &
                             "INSERT INTO Questions (QuestionSys, CustomColumnSys, QuestionProfileSys, QuestionText, DisplayOrder) VALUES (2, 2, 1, 'Please read our policy', 2);")
                   End Sub)
        File.WriteAllText(localPage, "<html><body>Visitors wear their badge at all times.</body></html>")
        ' BoardResources may not exist yet, and WriteAllText fails on a missing folder.
        Directory.CreateDirectory(Path.GetDirectoryName(boardPage))
        File.WriteAllText(boardPage, "<html><body>Welcome from the front desk.</body></html>")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' File.Delete does not throw when a file is already gone.
        File.Delete(localPage)
        File.Delete(boardPage)
        EndVisitorKiosk()
    End Sub

    <Fact>
    Public Sub WebPageQuestionShowsThePageAndKeepsItsAddress()
        OnUIThread(Sub()
                       ' Each visit holds the guest name, the address stored for the question, and
                       ' text the loaded page must contain.
                       For Each visit In {({"Ann Visitor", New Uri(localPage).AbsoluteUri, "badge at all times"}),
                                          ({"Bob Visitor", "eioboard://eioboardkiosk/welcome.html", "Welcome from the front desk"})}
                           ' INSERT OR REPLACE keeps row ids 1 and 2, so the second visit
                           ' overwrites the first visit's address instead of adding rows.
                           Seed("INSERT OR REPLACE INTO ExtendedPropertyValues (ExtendedPropertyValueSys, CustomColumnSys, ExtendedPropertySys, Value) VALUES (1, 2, 149, '0'), (2, 2, 148, @url)", "@url", visit(1))
                           ' Cleared so the second pass loads the questions again rather than
                           ' reusing the first pass's set.
                           g_BDGuestLoginQuestionsCache.Clear()
                           o.CurrentUser = New User With {.GuestName = visit(0), .Guest = True}
                           o.LoadForm.LoadGuestLoginQuestions()
                           o.LoadForm.GuestNextButton()
                           Dim reason = Showing(Of frmGuestQuestionFreeForm)()
                           Member(Of TextBox)(reason, "txtAnswer").Text = "Meeting"
                           CallPrivate(reason, "cmdNext_Click", reason, EventArgs.Empty)

                           Dim page = Showing(Of frmGuestQuestionWebPage)()
                           Dim browser = Member(Of Control)(page, "webBrowserPage")
                           ' The browser loads asynchronously, so the UI thread is pumped until
                           ' the page text appears.
                           Assert.True(PumpUntil(Function() Member(Of String)(browser, "content").Contains(visit(2))), "the page's text does not show: " & visit(1))
                           CallPrivate(page, "cmdNext_Click", page, EventArgs.Empty)
                           Confirm()

                           Dim answers = Store("SELECT Answer FROM QuestionAnswers WHERE QuestionSys = 2").Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString())
                           ' Contains is used because both visits' answers build up under
                           ' QuestionSys 2.
                           Assert.Contains(visit(1), answers)
                       Next
                       NoDialogs()
                   End Sub)
    End Sub

End Class
