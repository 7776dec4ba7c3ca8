''' <summary>
''' Lets a staff user pick a display language before the staff questions load, with an auto-close
''' countdown. Load resizes and localizes the form and wires every nested control's MouseClick to
''' reset the countdown. It then starts the timer and builds one button per offered locale inside
''' flowLanguageList. Choosing a button applies that locale, clearing the cached staff questions
''' when it changes. The staff questions then reload and the form closes. Cancel, or the countdown
''' reaching zero, closes LoggedInForm's forms and this one. The remaining count lives in lblTimer's
''' text, which the tick handler parses and decrements.
''' </summary>
Public Class frmLanguageSelect

#Region "Private Variables"
    Public Property IsCancelled As Boolean = True
#End Region

    ''' <summary>
    ''' AddButton stores each button's BDLocale in its Tag, and the locale is applied before
    ''' LoadStaffQuestions so the reload uses the new language.
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs)
        ApplyNewLocale(DirectCast(DirectCast(sender, Button).Tag, DAEIOBoard.BasicData.BDLocale))
        LoggedInForm.LoadStaffQuestions()
        CloseMyself(200)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        LoggedInForm.CloseAll()
        CloseMyself(200)
    End Sub

    ''' <summary>
    ''' Recurses depth first because a click on a child control does not raise the form's own Click,
    ''' yet any click should restart the countdown.
    ''' </summary>
    Private Sub InitControlsRecursive(ctrls As Control.ControlCollection)
        For Each c As Control In ctrls
            AddHandler c.MouseClick, AddressOf frmLanguageSelect_Click
            InitControlsRecursive(c.Controls)
        Next
    End Sub

    Private Sub frmLanguageSelect_Click(sender As Object, e As EventArgs) Handles Me.Click
        ResetTimer()
    End Sub

    Private Sub frmLanguageSelect_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        globalClass.ResizeFormControls(Me, 16.0F)

        ApplySettings(GlobalMessages.LabelMessages.SelectLanguage, lblSelectLanguagePreference, True)
        ApplySettings(GlobalMessages.ButtonMessages.StaffLanguageSelectCancel, btnCancel, True)
        ApplySettings(GlobalMessages.LabelMessages.StaffLanguageSelectCounter, lblTimer, False)

        ' The timer must be restarted in the case where the screen times out in a multiscreen workflow
        InitControlsRecursive(Controls)
        ' The countdown starts before the buttons are built, so it runs even if the layout takes
        ' time.
        StartTimer()
        DisplayLocaleButtons()
    End Sub

    Private Sub ApplyNewLocale(selectedLocale As DAEIOBoard.BasicData.BDLocale)
        Try
            ' The basic data (selected form fields) and text (labels) use the localization
            ' setting. If a new locale is selected, clear out those caches. 
            If Not selectedLocale.Equals(g_ActiveLocalization) Then
                If selectedLocale.LocaleSys = 1 Then
                    ' 1 = default, which means no language-specific text is stored.
                    g_ActiveLocalization = Nothing
                Else
                    g_ActiveLocalization = selectedLocale
                End If
                ' Clear out existing questions so they get repopulated with the new language.
                g_BDStaffLoginQuestionsCache = Nothing
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sizes a centred grid for the buttons: with Width 1500, btnWidth is Min(300, 360) = 300 and
    ''' btnHeight is 300 / 4.5 rounded to 67. Two locales then need 2 * 300 + 20 = 620 pixels of
    ''' width.
    ''' </summary>
    Private Sub DisplayLocaleButtons()
        Dim availableCount As Integer = 2
        'two language case
        If g_SecondaryLanguage <= 0 Then
            availableCount = colAvailableLocales.Count
        End If

        Dim btnMaxWidth As Integer = 360
        Dim btnWidth As Integer = Math.Min(Me.Width / 5, btnMaxWidth)
        Dim btnHeight As Integer = btnWidth / 4.5
        Dim cols As Integer = 2
        If availableCount > 2 Then
            cols = 3
        End If

        ' Integer division plus one always leaves at least one spare row, e.g. 3 locales give 3 \
        ' 3 + 1 = 2 rows and 5 give 2 rows.
        Dim rows As Integer = (availableCount \ 3) + 1

        Dim requiredWidth As Integer = (cols * btnWidth) + (cols * 10)
        Dim requiredHeight As Integer = (rows * btnHeight) + (rows * 10)
        flowLanguageList.Height = requiredHeight
        flowLanguageList.Width = requiredWidth
        flowLanguageList.Left = (Me.Width - flowLanguageList.Width) / 2
        flowLanguageList.Top = (Me.Height - flowLanguageList.Height) / 2
        'three language case, or no secondary language: every locale
        If availableCount > 2 OrElse g_SecondaryLanguage <= 0 Then
            For Each localeInfo As DAEIOBoard.BasicData.BDLocale In colAvailableLocales
                AddButton(localeInfo, btnHeight, btnWidth)
            Next
        Else
            ' The collection is looked up by string key, with "1" for the default locale and the
            ' secondary language number for the other.
            AddButton(colAvailableLocales(CStr(1)), btnHeight, btnWidth)
            AddButton(colAvailableLocales(CStr(g_SecondaryLanguage)), btnHeight, btnWidth)
        End If

    End Sub

    ''' <summary>
    ''' All buttons share the btnNext_Click handler, which tells them apart only by the BDLocale in
    ''' Tag.
    ''' </summary>
    Private Sub AddButton(localeInfo As DAEIOBoard.BasicData.BDLocale, height As Integer, width As Integer)
        Dim nextButton As New Button
        ApplySettings(GlobalMessages.ButtonMessages.StaffLanguageSelect, nextButton, True)
        nextButton.Height = height
        nextButton.Width = width
        nextButton.Text = localeInfo.ToString
        nextButton.Tag = localeInfo
        AddHandler nextButton.Click, AddressOf btnNext_Click
        flowLanguageList.Controls.Add(nextButton)
    End Sub

    ''' <summary>
    ''' Returns the first available locale whose localeIdentifier equals the argument, or Nothing
    ''' when none matches or the loop throws.
    ''' </summary>
    Private Function GetLocaleFromIdentifier(identifier As String) As DAEIOBoard.BasicData.BDLocale
        Dim result As DAEIOBoard.BasicData.BDLocale
        Try
            For Each locale As DAEIOBoard.BasicData.BDLocale In colAvailableLocales
                If locale.localeIdentifier.Equals(identifier) Then
                    Return locale
                End If
            Next

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
        result = Nothing
        Return result
    End Function

#Region "Logic to handle login timers and timeouts..."

    ''' <summary>
    ''' The label text itself is the countdown state, so restoring it to g_AutoLogOffAfter restarts
    ''' the count without touching the timer.
    ''' </summary>
    Protected Sub ResetTimer()
        lblTimer.Text = g_AutoLogOffAfter
    End Sub

    Protected Sub StartTimer()
        If g_AutoLogOffAfter > 0 Then
            lblTimer.Text = g_AutoLogOffAfter
            lblTimer.Visible = True
            timerLogOff.Enabled = True
        Else
            lblTimer.Visible = False
            timerLogOff.Enabled = False
        End If
    End Sub

    Protected Sub StopTimer()
        lblTimer.Visible = False
        timerLogOff.Enabled = False
    End Sub

    ''' <summary>
    ''' Each tick subtracts one from the number shown in lblTimer, and reaching zero or below stops
    ''' the timer and closes the same way as Cancel.
    ''' </summary>
    Private Sub timerLogOff_Tick(sender As System.Object, e As System.EventArgs) Handles timerLogOff.Tick
        lblTimer.Text = (Integer.Parse(lblTimer.Text) - 1).ToString

        If Integer.Parse(lblTimer.Text) <= 0 Then
            StopTimer()
            LoggedInForm.CloseAll()
            CloseMyself(200)
        End If
    End Sub
#End Region

End Class
