''' <summary>
''' A form that ends the guest flow. On load it fits a web browser between a text panel and the
''' finish button, shows the guest summary page, and sends a label print to the main screen's
''' background worker. Mouse activity in the page and any navigation reset the shared inactivity
''' timer. Finishing stops the timer, checks door access and closes the form. Every close, whatever
''' the cause, logs off, closes all forms and brings back the default main screen.
''' </summary>
Public Class frmGuestSummary

    Private Sub frmGuestSummary_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try
            Me.DoubleBuffered = True
            Main.globalClass.ResizeFormControls(Me, 16)

            ' Adjust padding with vertical scroll bar width
            Dim scrollBarWidth As Integer = SystemInformation.VerticalScrollBarWidth()

            ' Right padding the width of a vertical scroll bar keeps text clear of the bar, and
            ' horizontal scrolling is switched off.
            tblPanelQuestionText.Padding = New Padding(0, 0, scrollBarWidth, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False

            lblError.Text = String.Empty

            webBrowserBox.Navigate(g_GuestSummaryPageLocation)

            ' The browser starts 5 pixels below the panel, with 10-pixel side margins, and ends 5
            ' pixels above the button's current top. The button then moves to 20 pixels below the
            ' browser.
            webBrowserBox.Location = New Point(10, tblPanelQuestionText.Location.Y + tblPanelQuestionText.Height + 5)
            webBrowserBox.Size = New Size(Me.Width - 20, cmdFinish.Location.Y - (tblPanelQuestionText.Location.Y + tblPanelQuestionText.Height + 10))

            cmdFinish.Top = webBrowserBox.Top + webBrowserBox.Height + 20

            ' The panel is then stretched to fill from the form's top down to the browser.
            tblPanelQuestionText.Top = 0
            tblPanelQuestionText.Height = webBrowserBox.Top

            Call ApplySettings(ButtonMessages.GuestSummaryDisplayText, cmdFinish, True)
            Call ApplySettings(LabelMessages.GuestSummaryDisplayText, lblDisplayText, True)

            If MainScreenForm.bwPrintLabel.IsBusy Then
                ' The wait runs off the UI thread. With the counter at 30 and the loop stopping at
                ' 1, it checks at most 29 times, one second apart.
                Task.Run(Sub()
                             Try
                                 Dim printLabelCounter As UShort = 30
                                 Do While MainScreenForm.bwPrintLabel.IsBusy AndAlso printLabelCounter > 1
                                     Threading.Thread.Sleep(1000)
                                     printLabelCounter -= 1
                                 Loop
                                 MainScreenForm.bwPrintLabel.RunWorkerAsync("Print,False") 'only tries to print the label once at the end
                             Catch ex As Exception
                                 Log.WriteLine(ex, True)
                             End Try
                         End Sub)
            Else
                MainScreenForm.bwPrintLabel.RunWorkerAsync("Print,False") 'False= dont add time under the image
            End If

            Main.o.LoadForm.MainBackground(Me)

        Catch ex As Exception

            Main.Log.WriteLine(ex)

        End Try

    End Sub

    Private Sub cmdFinish_Click(sender As Object, e As EventArgs) Handles cmdFinish.Click

        Try

            StopTimer()
            MainScreenForm.CheckDoorAccess(False)
            Me.Close()

        Catch ex As Exception

            Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", HelperLibrary.AdvMessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub webBrowserBox_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles webBrowserBox.DocumentCompleted

        Try
            Me.Refresh()

            ' Handlers go on each new Document after it completes, because every navigation
            ' replaces the Document object.
            AddHandler webBrowserBox.Document.MouseOver, AddressOf resetTimerLocal
            AddHandler webBrowserBox.Document.MouseMove, AddressOf resetTimerLocal
            AddHandler webBrowserBox.Document.Click, AddressOf resetTimerLocal

        Catch ex As Exception

            Log.WriteLine(ex)

        End Try

    End Sub

    Private Sub webBrowserBox_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles webBrowserBox.Navigating

        ResetTimer()

    End Sub

    Private Sub resetTimerLocal(sender As Object, e As Object)

        ResetTimer()

    End Sub

    Private Sub frmGuestSummary_Closing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' This also runs when the finish button calls Close.
        Call LogOff(True)
        Call CloseAllForms()
        Call ShowDefaultMainScreen(False, False, Me, False)

    End Sub

End Class
