' Provides a base screen for the guest sign-in flow: it wraps a question object, exposes that
' question's settings with fallbacks when none is set, and runs an idle countdown shown in
' lblTimer. On load it checks the network; if the check passes it styles the form, hooks clicks on
' every nested control to restart the countdown, and starts it, and otherwise it logs off and
' returns to the main screen. When the countdown reaches zero, confirmation and cancel screens
' raise TimeOut for their owner, while other screens close the open guest forms and log off.
' Derived screens call FillTableLayoutPanelButtons to lay out answer buttons in a centred grid,
' and private fields keep the panel's first size and position so that later calls start from the
' same geometry.
Imports System.Data.SqlClient
Imports ElreVex.Framework.Helpers
Imports DAEIOBoard.Visitors
Imports System.String
Imports DAEIOBoard.BasicData

Public Class frmGuestBase

    ''' <summary>
    ''' Source of every value in the Question Properties region; each of those properties falls back
    ''' to a fixed value while this is Nothing.
    ''' </summary>
    Public Property Question As BDQuestion
    Public SettingValueType As DAEIOBoard.SettingValueTypes
    ''' <summary>
    ''' Read by timer_Tick: when set and the matching auto-confirm setting is on, a timeout raises
    ''' TimeOut instead of logging off.
    ''' </summary>
    Public IsSignInConfirmationForm As Boolean = False
    Public IsSignOutConfirmationForm As Boolean = False


    ''' <summary>
    ''' Raised only from timer_Tick, so the owner of a confirmation or cancel screen decides what a
    ''' timeout does there.
    ''' </summary>
    Public Event TimeOut()


#Region "Question Properties"

    Public ReadOnly Property QuestionSys() As Int32
        Get
            If Question IsNot Nothing Then
                Return Question.QuestionSys
            Else
                ' Nothing converts to 0 for Int32, so callers get 0 when no question is set.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property MappedColumnName() As String
        Get
            If Question IsNot Nothing AndAlso Not (String.IsNullOrWhiteSpace(Question.CustomColumn.MappedColumnName)) Then
                Return Question.CustomColumn.MappedColumnName
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property CustomColumnSys() As Int32
        Get
            If Question IsNot Nothing Then
                Return Question.CustomColumnSys
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property SettingValueTypeSys() As Int32
        Get
            If Question IsNot Nothing Then
                Return Question.CustomColumn.SettingValueTypeSys
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property QuestionText() As String
        Get
            If Question IsNot Nothing AndAlso Not (String.IsNullOrWhiteSpace(Question.QuestionText)) Then
                Return Question.QuestionText
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Format() As String
        Get
            If Question IsNot Nothing AndAlso Question.CustomColumn.DataTypeFormat IsNot Nothing AndAlso Not (String.IsNullOrWhiteSpace(Question.CustomColumn.DataTypeFormat.Format)) Then
                Return Question.CustomColumn.DataTypeFormat.Format
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property DefaultValue() As String
        Get
            ' The GovernmentID mapping wins over any configured default, using a case-sensitive
            ' String.Compare. Otherwise the question's own default comes before the custom
            ' column's default.
            If Question IsNot Nothing AndAlso Compare(Question.CustomColumn.MappedColumnName, "GovernmentID") = 0 Then
                Return Main.o.CurrentUser.GuestGovernmentID
            ElseIf Question IsNot Nothing AndAlso Not (String.IsNullOrWhiteSpace(Question.DefaultValue)) Then
                Return Question.DefaultValue
            ElseIf Question IsNot Nothing AndAlso Not (String.IsNullOrWhiteSpace(Question.CustomColumn.DefaultValue)) Then
                Return Question.CustomColumn.DefaultValue
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public Property MappedData() As String

    Public Overridable ReadOnly Property QuestionOptionsCaption() As String
        Get
            If Question IsNot Nothing AndAlso Not (String.IsNullOrWhiteSpace(Question.OptionsCaption)) Then
                Return Question.OptionsCaption
            Else
                Return "Option Name"
            End If
        End Get
    End Property

    Public Overridable ReadOnly Property QuestionRequired() As Boolean
        Get
            If Question IsNot Nothing Then
                Return Question.Required
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property IsSystemQuestion() As Boolean
        Get
            If Question IsNot Nothing Then
                Return Question.IsSystem
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property AutoAccountForTimezone() As Boolean
        Get
            If Question IsNot Nothing Then
                Return Question.CustomColumn.AutoAccountForTimezone
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property QuestionAutoProceed() As Boolean
        Get
            If Question IsNot Nothing Then
                Return Question.AutoProceed
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property QuestionTextAlignment() As ContentAlignment
        Get
            If Question IsNot Nothing Then
                Return Question.TextContentAlignment
            Else
                Return ContentAlignment.TopLeft
            End If
        End Get
    End Property

    Public ReadOnly Property CanAutoPopulate() As Boolean
        Get
            ' Unlike the other flags, this defaults to True when no question is set.
            If Question IsNot Nothing Then
                Return Question.AutoPopulate
            Else
                Return True
            End If
        End Get
    End Property

#End Region
    Private Sub frmGuestBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Design mode takes the styling path directly and skips the network check.
            If Question IsNot Nothing Then
                Log.WriteLine(Question.ToString())
            End If
            Me.DoubleBuffered = True
            If Me.DesignMode Then
                Globals.LoadCustomLogos()
                Me.BackColor = Color.White
                Me.ForeColor = Color.Black
                InitControlsRecursive(Me.Controls)
                StartTimer()
            Else
                Dim checkConResult = False
                'check network if staff or background form
                If Not g_ConnectionInteruption Then
                    Dim CheckNetError As Object = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
                    ' The call returns an error object, and Nothing means the check passed.
                    checkConResult = (CheckNetError Is Nothing)
                    If Not checkConResult Then
                        If Not (MainScreenForm Is Nothing) Then
                            ' A dueTime with a period of -1 makes the offline cache check run once
                            ' after the interval instead of repeating.
                            MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
                        End If
                        g_ConnectionInteruption = True
                        Log.WriteLine(String.Format("[{0}]Connection error: Failed Netcheck in GuestBase Load", DateTime.Now.ToString))
                        Log.WriteLine(CheckNetError)
                    End If
                End If
                If checkConResult Then
                    Globals.LoadCustomLogos()
                    Me.BackColor = Color.White
                    Me.ForeColor = Color.Black
                    InitControlsRecursive(Me.Controls)
                    StartTimer()
                ElseIf Not (Me Is WebcamInBackgroundForm) Then
                    LogOff(True)
                    ShowDefaultMainScreen(False, False, Me, False)
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes every nested control transparent and gives it the form's ForeColor, recursing through
    ''' containers of any depth.
    ''' </summary>
    Public Sub FindAllChildren(ByRef StartingContainer As Control)

        Dim fnd As Control
        For Each fnd In StartingContainer.Controls

            fnd.BackColor = Color.Transparent

            fnd.ForeColor = Me.ForeColor
            If fnd.HasChildren Then
                FindAllChildren(fnd)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clicks on child controls do not raise the form's own MouseClick, so each nested control gets
    ''' the handler and any click restarts the countdown. Load calls this once, on the styling path.
    ''' </summary>
    Private Sub InitControlsRecursive(ByVal ctrls As Control.ControlCollection)
        For Each ctrl As Control In ctrls
            AddHandler ctrl.MouseClick, AddressOf frmGuestBase_MouseClick
            InitControlsRecursive(ctrl.Controls)
        Next
    End Sub

    Private Sub frmGuestBase_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        ResetTimer()
    End Sub

    Protected Overridable Sub timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer.Tick
        ' lblTimer.Text is the countdown state itself. For example, "1" becomes 0 here, and that
        ' stops the timer and triggers the timeout handling below.
        Dim secondsRemaining As Int16 = CInt(lblTimer.Text) - 1
        lblTimer.Text = secondsRemaining.ToString

        If secondsRemaining <= 0 Then
            StopTimer()
            If Not (FaceSignInForm Is Nothing) Then
                If Not (FaceSignInForm.viewModel Is Nothing) Then
                    ' A face enrollment made during this visit is removed on timeout. Users who
                    ' were already enrolled keep theirs.
                    If Not FaceSignInForm.viewModel.PreviouslyEnrolled Then
                        Log.WriteLine("Face Sign In Form Timed out.")
                        FaceSignInForm.delete_user(o.CurrentUser.BiometricID)
                    End If
                End If
            End If
            ' Order matters: an enabled auto-confirm of sign-in or sign-out, or the cancel form
            ' itself, hands the timeout to the TimeOut handler; only otherwise does this screen
            ' end the session itself.
            If IsSignInConfirmationForm AndAlso ((g_GuestSignInAutoConfirmEnabled AndAlso o.CurrentUser.Guest) OrElse (g_StaffSignInAutoConfirmEnabled AndAlso Not o.CurrentUser.Guest)) Then
                RaiseEvent TimeOut()
            ElseIf IsSignOutConfirmationForm AndAlso g_GuestSignOutAutoConfirmEnabled Then
                RaiseEvent TimeOut()
            ElseIf Me Is GuestCancelSignInForm Then
                RaiseEvent TimeOut()
            Else
                ResetLocalization()
                GuestBaseLogOff()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes each open guest flow form and clears its global reference so the next visit builds a
    ''' fresh one. Each close is wrapped so that one failure does not stop the rest.
    ''' </summary>
    Private Sub GuestBaseLogOff()
        If Not AssignIDForm Is Nothing Then
            Try
                AssignIDForm.Close()
                AssignIDForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        If Not GuestToSeeForm Is Nothing Then
            Try
                GuestToSeeForm.Close()
                GuestToSeeForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        If Not GuestCompanyForm Is Nothing Then
            Try
                GuestCompanyForm.Close()
                GuestCompanyForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        If Not GuestSignInForm Is Nothing Then
            Try
                GuestSignInForm.Close()
                GuestSignInForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        If Not GuestSignOutForm Is Nothing Then
            Try
                GuestSignOutForm.Close()
                GuestSignOutForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        ' The login form is kept when it is the configured startup screen, because the main screen
        ' returns to it.
        If Not GuestLoginForm Is Nothing AndAlso g_StartUpForm <> "Guest Login" AndAlso g_StartUpForm <> "Visitor Login" Then
            Try
                GuestLoginForm.Close()
                GuestLoginForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        If Not EmployeeLoginForm Is Nothing Then
            EmployeeLoginForm.Close()
            EmployeeLoginForm = Nothing
        End If
        If Not GuestQuestionTemperatureForm Is Nothing Then
            Try
                GuestQuestionTemperatureForm.Close()
                GuestQuestionTemperatureForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        ' Logging off and showing the main screen run only after the forms above are closed.
        LogOff(True)
        ShowDefaultMainScreen(False, False, Me, False)
    End Sub

    Public Overrides Function ShowLockedScreen() As System.Windows.Forms.DialogResult
        Dim res As DialogResult
        ' The countdown is paused while the locked screen is shown. The Finally block restarts it
        ' only if it was running before, even when the base call throws.
        Dim wasEnabled As Boolean = timer.Enabled
        Try
            If wasEnabled Then
                timer.Enabled = False
            End If
            res = MyBase.ShowLockedScreen()
        Finally
            If wasEnabled Then
                timer.Enabled = True
            End If
        End Try
        Return res
    End Function

    Protected Overridable Sub ResetTimer()
        Dim vs As Double = 60
        ' If the setting does not parse, TryParse sets vs to 0, so the 60 above does not survive
        ' and the label shows 0.
        Double.TryParse(g_GuestQuestionTimeout, vs)
        lblTimer.Text = CInt(vs).ToString()
    End Sub

    Protected Overridable Sub StartTimer()
        Dim vs As Double = 60
        ' An unparsable or non-positive timeout leaves vs at 0 or below, so the countdown is
        ' hidden and disabled. The background webcam form never counts down.
        Double.TryParse(g_GuestQuestionTimeout, vs)
        If vs > 0 AndAlso Not (Me Is WebcamInBackgroundForm) Then
            lblTimer.Text = CInt(vs).ToString()
            lblTimer.Visible = True
            timer.Enabled = True
        Else
            lblTimer.Visible = False
            timer.Enabled = False
        End If
    End Sub

    Protected Overridable Sub StopTimer()
        lblTimer.Visible = False
        timer.Enabled = False
    End Sub

    Private Sub frmGuestBase_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Reapplies the counter label message settings to lblTimer each time the form is
        ' activated.
        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.CounterLabel, lblTimer, False)
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Ctrl+F4, when the setting enables it, logs off and closes this form. Returning True
        ' marks the key as handled so the base class does not process it.
        If g_GuestKeyStroketoOpenMainScreen AndAlso keyData = (Keys.Control Or Keys.F4) Then
            LogOff(True)
            Me.Close()
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

    End Function

    Protected ReadOnly Property CurrentAnswer() As DataRow
        Get
            ' Filters the shared answers table on this screen's QuestionSys and returns the first
            ' match, or Nothing. Without a question the filter value is 0.
            Return (From dr As DataRow In g_GuestQuestionAnswers.Select(String.Format("QuestionSys='{0}'", Me.QuestionSys)) Select dr).FirstOrDefault
        End Get
    End Property

    Protected Overridable Sub FillTableLayoutPanelButtons(ByVal tlpOptions As TableLayoutPanel, ByVal list As System.Collections.Generic.List(Of Button), Optional ByVal maxBtnHeight As Integer = 0, Optional ByVal maxBtnWidth As Integer = 0, Optional ByVal panelAdjust As Integer = 0, Optional ByVal fromBuild As Boolean = False)
        tlpOptions.SuspendLayout()
        tlpOptions.Controls.Clear()
        If tlpOptions IsNot Nothing Then
            If list Is Nothing Then
                list = New List(Of Button)
            End If
            ' A stored value of 0 means the value has not been captured yet. The first call
            ' records the panel's geometry and later calls restore it, so repeated fills do not
            ' keep shrinking the panel. A real value of 0, such as Left at 0, is simply recaptured
            ' each time.
            If _originalHeight = Nothing Then
                _originalHeight = tlpOptions.Height
            Else
                'reset orginal size
                tlpOptions.Height = _originalHeight
            End If

            If _originalWidth = Nothing Then
                _originalWidth = tlpOptions.Width
            Else
                'reset orginal size
                tlpOptions.Width = _originalWidth
            End If

            If _originalTop = Nothing Then
                _originalTop = tlpOptions.Top
            Else
                'reset orginal size
                tlpOptions.Top = _originalTop
            End If

            If _originalLeft = Nothing Then
                _originalLeft = tlpOptions.Left
            Else
                'reset orginal size
                tlpOptions.Left = _originalLeft
            End If

            Dim buttonWidth As Integer = 50
            Dim buttonHeight As Integer = 150
            Dim btnCount As Integer = CInt(list.Count)
            Dim columnCount As Integer = 4
            Dim maxText As String = String.Empty

            ' Up to 6 buttons use 2 columns, 7 to 12 use 3, and more use 4. Up to 4 buttons keep 2
            ' rows; beyond that the rows are the count divided by the columns, rounded up. For
            ' example, 8 buttons give 3 columns and 3 rows.
            If btnCount < 7 Then
                columnCount = 2
            ElseIf btnCount < 13 Then
                columnCount = 3
            End If

            Dim rowCount As Integer = 2
            If btnCount > 4 Then
                rowCount = CInt(Math.Ceiling(CType(btnCount, Double) / CType(columnCount, Double)))
            End If

            ResetTablePanelLayout(tlpOptions)

            'Figure out max height of buttons depending on number of rows.
            buttonHeight = CInt(Math.Floor(CType(tlpOptions.Height, Double) / CType(rowCount, Double)) - 6)

            If buttonHeight < 50 Then
                buttonHeight = 50
            End If
            If maxBtnHeight <> 0 AndAlso buttonHeight > maxBtnHeight Then
                buttonHeight = maxBtnHeight
            End If

            ' Shrinks the panel to fit the rows exactly. Continuing the example, (127 + 6) * 3 =
            ' 399, so the height becomes 399.
            tlpOptions.Height = Math.Min(tlpOptions.Height, (buttonHeight + 6) * rowCount)

            'Figure out width of button depending on the number of columns.
            buttonWidth = CInt(Math.Floor(CType(tlpOptions.Width, Double) / CType(columnCount, Double)) - 6)

            If maxBtnWidth <> 0 AndAlso buttonWidth > maxBtnWidth Then
                buttonWidth = maxBtnWidth

            End If

            tlpOptions.Width = Math.Min(tlpOptions.Width, (buttonWidth + 6) * columnCount)

            'set column and resize button
            If btnCount = 1 Then
                tlpOptions.ColumnCount = 1
                tlpOptions.RowCount = 1
                list(0).Anchor = AnchorStyles.None
            Else
                tlpOptions.ColumnCount = Convert.ToInt32(Math.Ceiling(CType(columnCount, Decimal)))
                tlpOptions.RowCount = rowCount
                For column As Integer = 0 To tlpOptions.ColumnCount - 1
                    tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(SizeType.Percent, CSng(100 / columnCount)))
                Next
                For row As Integer = 0 To tlpOptions.RowCount - 1
                    tlpOptions.RowStyles.Add(New RowStyle(SizeType.Absolute, CSng(buttonHeight + 6)))
                Next
            End If



            For Each btn As Button In list
                btn.Height = buttonHeight
                btn.Width = buttonWidth
                btn.Dock = DockStyle.None
                ' Keeps the longest caption so it can be measured below to decide whether the
                ' buttons need more height.
                If btn.Text.Length > maxText.Length Then maxText = btn.Text
            Next

            ' When called from a build, the buttons are sized but added to the panel only if
            ' g_ShowHereToSeeAfterSearch is set.
            If Not fromBuild OrElse g_ShowHereToSeeAfterSearch Then
                tlpOptions.Controls.AddRange(list.ToArray)
            End If


            Dim tempWidth As Integer = Me.Width
            ' Centres the panel horizontally, shifted by half of panelAdjust. For example, form
            ' 1000 and panel 600 give Left 200. Vertical centring happens only when panelAdjust is
            ' 0.
            tlpOptions.Left = CInt((tempWidth - tlpOptions.Width + panelAdjust) / 2)
            If panelAdjust = Nothing Then
                Dim tempHeight As Integer = Me.Height
                tlpOptions.Top = CInt((tempHeight - tlpOptions.Height) / 2)
            End If


            If list.Count > 0 Then
                Dim sizeMaxText As Size = TextRenderer.MeasureText(maxText, list(0).Font)
                ' Divides the longest caption's width relative to the column width by the number
                ' of text lines that fit in the button height. For example, text 300 wide and 20
                ' high in 200-wide columns with 127-high buttons gives 1.5 / 6.35, about 0.24,
                ' which rounds up to 1 and leaves the height unchanged.
                Dim numobuttonProportion As Integer = CInt(Math.Ceiling((sizeMaxText.Width / ((tlpOptions.Width) / (columnCount))) / (((buttonHeight)) / sizeMaxText.Height)))

                ' When the measured ratio exceeds 1, every button and its row are made that
                ' many times taller.
                If numobuttonProportion > 1 Then
                    buttonHeight = buttonHeight * numobuttonProportion
                    For Each fnd As Control In tlpOptions.Controls
                        fnd.Height = buttonHeight
                    Next
                    For Each row As RowStyle In tlpOptions.RowStyles
                        row.Height = CSng(buttonHeight + 6)
                    Next
                End If
            End If

            ' AutoScroll is turned off and on around setting Maximum so the scroll range follows
            ' the new row heights. Three rows of 127 give 3 * 133 - 6 = 393.
            tlpOptions.AutoScroll = False
            tlpOptions.VerticalScroll.Maximum = tlpOptions.RowCount * (buttonHeight + 6) - 6
            tlpOptions.AutoScroll = True
            tlpOptions.ResumeLayout()
        End If
    End Sub

    Protected Function InsertNewLine(ByRef inputString As String)
        ' VB string literals have no escape sequences, so this splits on the literal
        ' four-character text \r\n. Empty pieces are dropped and each piece is trimmed and joined
        ' with a real line break. For example, "Hi \r\n there" becomes "Hi" and "there" on two
        ' lines. With fewer than two pieces the input comes back unchanged, marker included.
        ' Because the parameter is ByRef, the caller's variable is rewritten too.
        Dim lines() As String = inputString.Split(New String() {"\r\n"}, StringSplitOptions.RemoveEmptyEntries)
        If lines.Length > 1 Then
            For i As Integer = 0 To lines.Length - 1
                If i = 0 Then
                    inputString = lines(i).Trim
                Else
                    inputString += Environment.NewLine & lines(i).Trim
                End If
            Next
        End If
        Return inputString
    End Function

    Protected Function CleanNewLines(ByRef input As String) As String
        ' Works the same way as InsertNewLine but joins the pieces with a single space, so the
        ' literal \r\n markers become one line of text.
        Dim lines() As String = input.Split(New String() {"\r\n"}, StringSplitOptions.RemoveEmptyEntries)
        If lines.Length > 1 Then
            For i As Integer = 0 To lines.Length - 1
                If i = 0 Then
                    input = lines(i).Trim
                Else
                    input += " " & lines(i).Trim
                End If
            Next
        End If
        Return input
    End Function

    ''' <summary>
    ''' Geometry of the options panel captured on the first FillTableLayoutPanelButtons call. A
    ''' value of 0 means not yet captured.
    ''' </summary>
    Private _originalHeight As Integer = 0
    Private _originalWidth As Integer = 0
    Private _originalTop As Integer = 0
    Private _originalLeft As Integer = 0

    Protected Shared Sub ResetTablePanelLayout(ByVal tlpOptions As TableLayoutPanel)
        ' clear controls
        tlpOptions.Controls.Clear()
        ' clear settings
        tlpOptions.RowStyles.Clear()
        tlpOptions.ColumnStyles.Clear()
        tlpOptions.ColumnCount = 0
        tlpOptions.RowCount = 0
        ' force the table layout panel
        ' to recalculate its scroll bar values
        tlpOptions.VerticalScroll.Value = tlpOptions.VerticalScroll.Minimum
        ' Value is reset before Maximum is lowered to the panel height so it never lies outside
        ' the new range, then reset again afterwards.
        tlpOptions.VerticalScroll.Maximum = tlpOptions.Height
        tlpOptions.VerticalScroll.Value = tlpOptions.VerticalScroll.Minimum
        tlpOptions.Invalidate()
        tlpOptions.Refresh()
    End Sub

End Class
