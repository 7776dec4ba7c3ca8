''' <summary>
''' Base for visitor question screens. lblTimer holds a per-second countdown that signs the visitor
''' out at zero, Load checks the network first, and FillTableLayoutPanelButtons lays answer buttons
''' out in a grid.
''' </summary>
Public Class frmGuestBase

#Region "Class Base Members"

    Public Property Question() As DAEIOBoard.BasicData.BDQuestion
    Public SettingValueType As DAEIOBoard.SettingValueTypes 'Does not appear to be used.
    Public IsSignInConfirmationForm As Boolean = False 'Are we calling this from the SignInConfirmation form
    ''' <summary>
    ''' Raised in place of the logoff when IsSignInConfirmationForm is set and guest auto-confirm is
    ''' enabled; subscribers complete the sign-in.
    ''' </summary>
    Public Event TimeOut()
    ''' <summary>
    '''   Original height of tlpButtons's
    ''' </summary>
    ''' <remarks></remarks>
    Private _originalHeight As Integer = 0
    ''' <summary>
    '''   Original width of tlpButtons's
    ''' </summary>
    ''' <remarks></remarks>
    Private _originalWidth As Integer = 0

#End Region

#Region "Convenience Members for Questions"

    ' Convenience Methods
    Public ReadOnly Property QuestionSys() As Integer
        Get
            If Question IsNot Nothing Then
                Return Question.QuestionSys
            End If
            Return 0
        End Get
    End Property
    Public ReadOnly Property MappedColumnName() As String
        Get
            If Question IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(Question.CustomColumn.MappedColumnName) Then
                Return Question.CustomColumn.MappedColumnName
            End If

            Return String.Empty
        End Get
    End Property
    Public ReadOnly Property CustomColumnSys() As Integer
        Get
            If Question IsNot Nothing Then
                Return Question.CustomColumnSys
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property SettingValueTypeSys() As Integer
        Get
            If Question IsNot Nothing Then
                Return Question.CustomColumn.SettingValueTypeSys
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property QuestionText() As String
        Get
            If Question IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(Question.QuestionText) Then
                Return Question.QuestionText
            End If
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property Format() As String
        Get
            If Question IsNot Nothing AndAlso Question.CustomColumn.DataTypeFormat IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(Question.CustomColumn.DataTypeFormat.Format) Then
                Return Question.CustomColumn.DataTypeFormat.Format
            End If
            Return String.Empty
        End Get
    End Property


    Public ReadOnly Property DefaultValue() As String
        Get
            ' The question's own default wins over the custom column's default; a whitespace-only
            ' value counts as missing.
            If Question IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(Question.DefaultValue) Then
                Return Question.DefaultValue
            ElseIf Question IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(Question.CustomColumn.DefaultValue) Then
                Return Question.CustomColumn.DefaultValue
            End If
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    '''   This should be the data that is used to auto populate this form, or the result of what ever operation we need
    '''   to show the data the form that replaces the question class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property MappedData() As String

    Public Overridable ReadOnly Property QuestionOptionsCaption() As String
        Get
            If Question IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(Question.OptionsCaption) Then
                Return Question.OptionsCaption
            End If
            ' Fallback caption when there is no question or its caption is blank.
            Return "Option Name"
        End Get
    End Property

    Public Overridable ReadOnly Property QuestionRequired() As Boolean
        Get
            If Question IsNot Nothing Then
                Return Question.Required
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property IsSystemQuestion() As Boolean
        Get
            If Question IsNot Nothing Then
                Return Question.IsSystem
            End If
            Return False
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
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property QuestionTextAlignment() As ContentAlignment
        Get
            If Question IsNot Nothing Then
                Return Question.TextContentAlignment
            End If
            Return ContentAlignment.TopLeft
        End Get
    End Property

    Public ReadOnly Property CanAutoPopulate() As Boolean
        Get
            If Question IsNot Nothing Then
                Return Question.AutoPopulate
            End If
            ' Unlike the other flags, this one defaults to True when no question is set.
            Return True
        End Get
    End Property

#End Region

#Region "Set Control Colors"

    ''' <summary>
    '''   This method sets the background and forecolor of all the controls on a form
    '''   to the background of the form.
    '''   Used in the frmGuestBase and the SSO forms because they are logging in with the Guest screen.
    ''' </summary>
    ''' <param name="StartingContainer">Container to search for controls (ie. this from the form)</param>
    ''' <remarks></remarks>
    Public Sub FindAllChildren(ByRef StartingContainer As [Control])
        ' Recurses depth-first, so nested controls also get a transparent background and the
        ' form's ForeColor.
        For Each ctl As [Control] In StartingContainer.Controls
            ctl.BackColor = Color.Transparent
            ctl.ForeColor = Me.ForeColor

            If ctl.HasChildren Then
                FindAllChildren(ctl)
            End If
        Next
    End Sub

#End Region

#Region "Form Load"

    Private Sub frmGuestBase_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' In the designer the network check is skipped and the form is set up as if it were
            ' connected.
            If Me.DesignMode Then
                Globals.LoadCustomLogos()
                BackColor = Color.White
                ForeColor = Color.Black
                InitControlsRecursive(Me.Controls)
                StartTimer()
            Else
                Dim netConnect As Boolean = False
                ' Once an interruption is flagged, the check is not repeated and netConnect stays
                ' False, so every later load takes the logoff path.
                If Not g_ConnectionInteruption Then
                    Dim obj As Object = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
                    ' A Nothing result means the check passed; any other object describes the
                    ' failure and is logged below.
                    netConnect = (obj Is Nothing)
                    If Not netConnect Then
                        If MainScreenForm IsNot Nothing Then
                            ' Reschedules the offline cache check as a single run after
                            ' g_CheckConnectionInterval; an Infinite period means it does not
                            ' repeat.
                            MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, System.Threading.Timeout.Infinite)
                        End If
                        g_ConnectionInteruption = True
                        Log.WriteLine(String.Format("[{0}]Connection error: Failed Netcheck in GuestBase Load", Date.Now.ToString()))
                        Log.WriteLine(obj)
                    End If
                End If

                If netConnect Then ' Can pass as parameter for logging
                    Globals.LoadCustomLogos()
                    BackColor = Color.White
                    ForeColor = Color.Black
                    InitControlsRecursive(Me.Controls)
                    StartTimer()
                Else
                    ' WebcamInBackgroundForm is never logged off here, and StartTimer gives it no
                    ' countdown.
                    If Not Me Is WebcamInBackgroundForm Then
                        LogOff()
                        ShowDefaultMainScreen(False, False, Me, False)
                    End If
                End If
            End If


        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

#Region "Mouse Click - Reset Timer on Form"

    ''' <summary>
    ''' Adds the click handler to every nested control. Only controls present at load get it;
    ''' controls added later do not reset the countdown.
    ''' </summary>
    Private Sub InitControlsRecursive(ctrls As Control.ControlCollection)
        For Each c As Control In ctrls
            AddHandler c.MouseClick, AddressOf frmGuestBase_MouseClick
            InitControlsRecursive(c.Controls)
        Next c
    End Sub

    Private Sub frmGuestBase_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        ResetTimer()
    End Sub

#End Region

#Region "Timer Events"
    ''' <summary>
    '''   Shows the count down timer on the form that counts down to log off the user.
    '''   When it counts down to zero, it logs the user off.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer.Tick
        ' The label text is the countdown state. With a 1000 ms interval a start value of 30 gives
        ' 30 seconds, and any non-numeric text in the label makes Parse throw on the next tick.
        lblTimer.Text = (Integer.Parse(lblTimer.Text) - 1).ToString
        If Integer.Parse(lblTimer.Text) <= 0 Then
            ' Stopped first so no further tick fires while the timeout is handled.
            StopTimer()
            'If form is a SignInConfirmationForm, then we may have auto confirm enabled to do the SignIn.
            If IsSignInConfirmationForm AndAlso g_GuestSignInAutoConfirmEnabled Then
                RaiseEvent TimeOut()
            Else
                'Guest user being logged off after timing out.
                'When a Staff user timesout they return to the Staff screen and this timeout is stopped when leaving the Guest screen.
                'So I don't believe we need to worry about connection problems with this logoff.
                g_ActiveLocalization = Nothing
                LogOff()
                ' When guest sign-out is enabled, the guest login screen is loaded before this
                ' form closes.
                If g_GuestSignOutEnabled Then
                    o.LoadForm.GuestLogin(Nothing)
                End If

                CloseMyself()
            End If
        End If
    End Sub

    ''' <summary>
    '''   Hide or show the form but still stop the timer in the throws exceptions sometimes
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function ShowLockedScreen() As DialogResult
        ' The countdown is paused while the locked screen is up. The Finally block re-enables it
        ' only if it was running, even when the base call throws.
        Dim wasEnabled = timer.Enabled

        Try
            If wasEnabled Then
                Me.timer.Enabled = False
            End If
            Return MyBase.ShowLockedScreen()

        Finally
            If wasEnabled Then
                Me.timer.Enabled = True
            End If
        End Try
    End Function

    Protected Overridable Sub ResetTimer()
        ' Restores only the count; whether the timer is enabled does not change.
        lblTimer.Text = g_GuestQuestionTimeout
    End Sub

    Protected Overridable Sub StartTimer()
        ' A timeout of zero or less hides the counter and disables the countdown.
        If g_GuestQuestionTimeout > 0 AndAlso Not Me Is WebcamInBackgroundForm Then
            lblTimer.Text = g_GuestQuestionTimeout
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
#End Region

    Private Sub frmGuestBase_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.CounterLabel, Me.lblTimer, False)
    End Sub

#Region "Process Alt/Ctrl Keys"
    ''' <summary>
    '''   Insure that the ALT/CTRL keys are paid attention to and processed accordinging as needed.
    ''' </summary>
    ''' <param name="msg"></param>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean

        ' Matches Ctrl+F4 exactly, so extra modifiers do not trigger it. Returning True keeps the
        ' base form from also handling the key.
        If g_GuestKeyStroketoOpenMainScreen AndAlso keyData = (Keys.Control Or Keys.F4) Then
            ' User wants the CTRL/F4 key combination (Main Screen)
            LogOff()
            Close()

            Return True
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

#End Region

#Region "Question Answers"
    Protected ReadOnly Property CurrentAnswer As DataRow
        Get
            ' Returns Nothing when there is no answer row. With no question set, the filter looks
            ' for QuestionSys 0.
            Return g_GuestQuestionAnswers.Select(String.Format("QuestionSys='{0}'", QuestionSys)).FirstOrDefault()
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Lays the buttons out in a grid sized from the panel. A Nothing panel makes this a no-op, and
    ''' a Nothing list is treated as empty.
    ''' </summary>
    Protected Overridable Sub FillTableLayoutPanelButtons(ByVal tlpOptions As TableLayoutPanel, ByVal list As List(Of Button), Optional ByVal maxBtnHeight As Integer = 0, Optional ByVal maxBtnWidth As Integer = 0, Optional panelAdjust As Integer = 0)
        If tlpOptions Is Nothing Then
            Exit Sub
        End If
        If list Is Nothing Then
            list = New List(Of Button)
        End If
        'Reset the TableLayoutPanel's dimensions
        If _originalHeight = 0 Then
            ' The first call captures the size; later calls restore it before the size is
            ' calculated again.
            _originalHeight = tlpOptions.Height
        Else
            tlpOptions.Height = _originalHeight
        End If
        If _originalWidth = 0 Then
            _originalWidth = tlpOptions.Width
        Else
            tlpOptions.Width = _originalWidth
        End If

        'Default to acceptable defaults
        Dim buttonheight As Integer = 50
        Dim buttonWidth As Integer = 150
        Dim buttonCount As Integer = list.Count
        ' The column count depends on the number of buttons. 1 to 3 buttons get one column each, 4
        ' to 6 get 2 columns, 7 to 12 get 3, and 13 or more get 4.
        Dim columns As Integer = 4
        Dim rows As Integer 'Resets before every return and is calculated during sub.
        Dim system_Longest As String = String.Empty

        'Use fewer columns for low number of buttons
        If buttonCount < 4 Then
            columns = Math.Max(buttonCount, 1)
        ElseIf buttonCount < 7 Then
            columns = 2
        ElseIf buttonCount < 13 Then
            columns = 3
        End If

        'Row count is based on the current column count.
        rows = 2
        ' Up to 4 buttons keep 2 rows. Beyond that the count is rounded up, so 10 buttons in 3
        ' columns need 4 rows.
        If buttonCount > 4 Then rows = Math.Ceiling(buttonCount / columns)

        'Clear/reset the table layout panel
        ResetTablePanelLayout(tlpOptions)

        'Style the table layout
        tlpOptions.ColumnCount = Math.Ceiling(columns)
        tlpOptions.ColumnStyles.Clear()
        tlpOptions.RowCount = rows

        'set row style
        '(Height /#OfRows) - 6(Border Offset)
        buttonheight = Math.Floor(tlpOptions.Height / rows) - 6
        'make sure the buttons aren't silly small.
        If buttonheight < 50 Then buttonheight = 50
        'If the desired button height is the max height, set it as max and adjust
        ' the table panel height.
        If maxBtnHeight <> 0 AndAlso buttonheight > maxBtnHeight Then
            ' For example, a 300 px panel with 3 rows gives 94 px buttons. A cap of 60 lowers them
            ' to 60 and shrinks the panel to 66 * 3 = 198 px. The panel never grows here.
            buttonheight = maxBtnHeight
            tlpOptions.Height = Math.Min(tlpOptions.Height, ((buttonheight + 6) * rows))
        End If

        'set column style
        buttonWidth = Math.Floor(tlpOptions.Width / columns) - 6
        'see if the desired width is the max width, if not, set it as max, 
        ' increase the table panel width, and and adjust the column style width.
        If maxBtnWidth <> 0 AndAlso buttonWidth > maxBtnWidth Then
            buttonWidth = maxBtnWidth
            tlpOptions.Width = Math.Min(tlpOptions.Width, ((buttonWidth + 6) * columns))
        Else
            ' Percent columns are added only when the width is not capped. In the capped branch
            ' ColumnStyles stays empty after the Clear above.
            For i As Integer = 0 To tlpOptions.ColumnCount - 1
                tlpOptions.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100 / columns))
            Next
        End If

        'Add the buttons to the table panel.
        For Each btn As Button In list
            btn.Height = buttonheight
            btn.Width = buttonWidth
            If btn.Text.Length > system_Longest.Length Then system_Longest = btn.Text
            tlpOptions.Controls.Add(btn)
        Next

        'Get screen dimensions (Not the instant tlp.Height/Width vlaues)
        Dim screenWidth = Me.Width
        'Set location on screen
        tlpOptions.Left = ((screenWidth - tlpOptions.Width) + panelAdjust) / 2
        ' A nonzero panelAdjust also leaves Top unchanged, and it moves Left by half its value.
        ' For example, a form 320 wide, a panel 200 wide and an adjust of 40 give a Left of 80.
        If panelAdjust = 0 Then
            Dim screenHeight = Me.Height
            tlpOptions.Top = (screenHeight - tlpOptions.Height) / 2
        End If

        'See if we need bigger buttons and how much bigger we need.
        If list.Count > 0 Then
            ' system_Longest holds the longest button caption here, and that text is measured in
            ' the first button's font.
            Dim System_LongestTextArea = TextRenderer.MeasureText(system_Longest, list(0).Font)
            ' For example, text 40x13 in a 100 px column with 50 px buttons gives (40/100)/(50/13)
            ' ≈ 0.10, which rounds up to 1, so the heights stay unchanged.
            Dim widthRatio = (System_LongestTextArea.Width / (tlpOptions.Width / columns)) / (buttonheight / System_LongestTextArea.Height)
            Dim adjustMultiplier As Integer = Math.Ceiling(widthRatio)
            If adjustMultiplier > 1 Then
                For Each ctrl As Control In tlpOptions.Controls
                    ' Only the heights are multiplied; the widths stay as set above.
                    ctrl.Height = buttonheight * adjustMultiplier
                Next
            End If
        End If
    End Sub

    ' This rather important routine allows the table row styles to changes
    ' according to the number of rows (4 or less, 5,6, and the rest 7 and more).
    ' Otherwise, the table row styles are carried over from prior displays of the same panel.
    ' In some cases, they can become very large due to the default auto-sized rows,
    ' causing aspects of the layout to disappear.
    Protected Shared Sub ResetTablePanelLayout(tlpOptions As TableLayoutPanel)
        ' Removes the buttons from the panel without disposing them, so the caller still owns
        ' them. Row and column styles from earlier fills are cleared so they do not carry over.
        tlpOptions.Controls.Clear()
        tlpOptions.RowStyles.Clear()
        tlpOptions.ColumnStyles.Clear()
        tlpOptions.ColumnCount = 0
        tlpOptions.RowCount = 0
        ' The scroll position returns to Minimum both before and after Maximum changes, so the
        ' panel starts scrolled to the top.
        tlpOptions.VerticalScroll.Value = tlpOptions.VerticalScroll.Minimum
        tlpOptions.VerticalScroll.Maximum = tlpOptions.Height
        tlpOptions.VerticalScroll.Value = tlpOptions.VerticalScroll.Minimum
        tlpOptions.Invalidate()
        tlpOptions.Refresh()
    End Sub
End Class
