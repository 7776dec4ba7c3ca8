' Drives the screen shown once a user is logged in. It sizes controls to the primary screen, shows
' the user's current status, picture and unread-note count, and builds a paged grid of status
' buttons from cached definitions, or two fixed In/Out buttons for guests. A status click decodes
' the status id and flags packed into the button's Name, then calls UpdateStatus directly or opens
' a detail or selection form. UpdateStatus sends a stored-procedure call and, when the server
' can't be reached and offline caching is on, saves the command and the new status locally. A
' one-second countdown, the quick sign in/out timer and the fingerprint handlers all end in
' cmdLogoff_Click, and through it CloseAll, which stops the timers, logs off, closes child forms
' and shows the default screen.
Imports System.Text
Imports System.Threading
Imports HelperLibrary
Public Class frmLoggedIn
    Inherits ElreVex.frmFingerprint

#Region "Attributes"
    ''' <summary>
    ''' Status button size in pixels. LocateControls multiplies these by the screen ratios, and each
    ''' grid cell is BWidth+5 wide and BHeight+5 high, so the same values decide button size,
    ''' spacing and how many fit per page.
    ''' </summary>
    Private BWidth = 100
    Private BHeight = 30
    ''' <summary>
    ''' Size of the status-button area that LoadStatusButtons divides into columns and rows.
    ''' LocateControls overwrites both with the laid-out panel size, and LoadStatusButtons restores
    ''' the panel to this size before drawing each page, because AdjustButtonsPanelDimentions may
    ''' have shrunk it.
    ''' </summary>
    Private PWidth = 320
    Private PHeight = 70
    ''' <summary>
    ''' Zero-based page of DSButtons on show; only cmdNext_Click and cmdPrevious_Click change it,
    ''' and their buttons are hidden at the ends so it stays within the pages that exist.
    ''' </summary>
    Private CurrentPage = 0
    ''' <summary>
    ''' Seconds left before automatic log-off. tmrAutoLogoff_Tick takes one off each second, and
    ''' LoadForm and the notes and time-record buttons reset it to g_AutoLogOffAfter.
    ''' </summary>
    Public logOffCounter As Integer = 60
    ''' <summary>
    ''' Status button definitions from Caching.GetStatusButtons; LoadStatusButtons reads
    ''' ButtonCaption, MappingStatusSys, UseUnknownReturningTime, IsCustom, UseStatusColor and, when
    ''' present, ColorCode from each row.
    ''' </summary>
    Private DSButtons As DataTable
    ''' <summary>
    ''' Pixel gaps used throughout the layout: verticalSpacing between stacked controls,
    ''' borderOfControls from the form edges.
    ''' </summary>
    Private verticalSpacing As Integer = 2
    Private borderOfControls As Integer = 3

    'Quick Sign In/Out
    Private quickSignInTicks As Integer = 0
    Private oThread As Thread
    Private f As frmUserNamePasswordLogin

    ''' <summary>
    ''' Set by StatusButtonClick from the clicked button: its caption, and its back colour as six
    ''' hex digits in RRGGBB order. UpdateStatus passes both to the local status cache.
    ''' </summary>
    Public strStatusClicked As String = ""
    Public strColorCode As String = ""

    ''' <summary>
    ''' Back colours of the buttons mapped to the In and Out statuses, taken in LoadStatusButtons
    ''' and painted on the form during quick sign in/out.
    ''' </summary>
    Private inColor As Color
    Private outColor As Color

    ''' <summary>
    ''' Labels shown in the quick sign in/out message; LoadStatusButtons replaces them with the
    ''' captions of the coloured In and Out buttons.
    ''' </summary>
    Private inName As String = "In"
    Private outName As String = "Out"
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Builds the designer controls only; data loading and layout wait for the Load event.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Methods - Form"
    ''' <summary>
    ''' Form load code moved to a method, so it can be exacuted from Log On procedure
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadForm(ByVal Resize As Boolean)
        Dim formLoadStart As String = FormatDateTime(Date.Now)

        ' Called with Resize=True from the Load event and with False from UserAuthenticatedAction,
        ' so the one-time scaling in LocateControls isn't applied twice. Order matters:
        ' LoadContactStatus sets g_strComment before LoadContactPicture reads it, and
        ' LoadStatusButtons captures inColor, outColor, inName and outName before the quick sign
        ' in/out block uses them.
        Cursor.Current = Cursors.WaitCursor
        ' With the server unreachable and nothing cached locally, no status change can be
        ' recorded, so the form closes before any timer starts or any layout is done.
        If g_ConnectionInteruption AndAlso Not g_EnableOfflineCaching Then
            Close()
            Exit Sub
        End If

        ' Webcam errors are only logged so they never stop the form from loading.
        Try
            Main.o.LoadForm.WebcamInBackground()
            Main.WebcamInBackgroundForm.takePictureIfApplicable(frmWebcamInBackground.LoginState.LoginBeginning)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try


        Try
            Log.WriteLine("Loading LoggedIn Form")
            ' The form is disabled while loading so clicks can't reach half-built controls. The
            ' Finally block re-enables it on every path, including the early exit when no buttons
            ' exist and any exception.
            Me.Enabled = False

            ' The countdown ticks once a second starting from g_AutoLogOffAfter. The quick sign
            ' timer only gets its 200 ms interval here; UpdateStatus starts it later.
            tmrAutoLogoff.Interval = 1000
            logOffCounter = g_AutoLogOffAfter
            tmrAutoLogoff.Enabled = True
            tmrQuickSignInOut.Interval = 200

            ' Time records and the user picture both need the server, so while the connection is
            ' down they stay hidden whatever the settings say.
            If Not g_ConnectionInteruption Then
                cmdTimeRecords.Visible = g_ShowTimeRecords
                pictureBoxContactImage.Visible = g_ShowUserPicture
            Else
                cmdTimeRecords.Visible = False
                pictureBoxContactImage.Visible = False
            End If

            LoadContactStatus()

            If g_EnableFingerPrint Then
                cmdManageFingerprint.Visible = True
            Else
                cmdManageFingerprint.Visible = False
            End If

            If Resize Then LocateControls()

            lblStatusComment.Visible = g_ShowCommentInLoggedInForm
            lblLastUpdated.Visible = g_ShowLastUpdatedInLoggedInForm

            ' Guests get a fixed In/Out pair from LoadGuestStatusButtons, with no paging, no notes
            ' and no cached definitions.
            If Main.o.CurrentUser.Guest Then

                cmdUnreadNotes.Visible = False
                cmdPrevious.Visible = False
                cmdNext.Visible = False

                LoadGuestStatusButtons()
            Else 'Not Guest

                cmdUnreadNotes.Visible = Not g_ConnectionInteruption
                DSButtons = New DataTable
                ' The cache is checked before the buttons are read. A Nothing result means no
                ' buttons are defined, so the countdown stops, the error is shown, the default
                ' screen returns and the shared LoggedInForm reference is cleared before leaving.
                Caching.CheckCachedData(Nothing)
                DSButtons = Caching.GetStatusButtons()

                If DSButtons Is Nothing Then
                    tmrAutoLogoff.Enabled = False
                    AdvMessageBox.Show(New Exception("No Status Buttons defined yet."))
                    Cursor.Current = Cursors.Default

                    ShowDefaultMainScreen(False, False, Me, False)

                    Main.LoggedInForm = Nothing
                    Exit Sub
                End If

                LoadStatusButtons()
                If Not g_ConnectionInteruption Then
                    GetNewNotes()
                End If

                If Not g_ConnectionInteruption Then
                    LoadContactPicture()
                End If
                ' With no picture, the status panel moves up under the comment label, or onto its
                ' position when the label is hidden. It is then centred on the form only if the
                ' centred spot is lower and still clears cmdNext. Example: form 800 high and panel
                ' 200 high give centre Y 300, so a panel at Y 150 moves there when cmdNext.Top is
                ' above 500.
                If pictureBoxContactImage.Image Is Nothing Then
                    Try
                        pictureBoxContactImage.SendToBack()

                        If lblStatusComment.Visible Then
                            panelStatusButtons.Top = lblStatusComment.Location.Y + lblStatusComment.Height
                        Else
                            panelStatusButtons.Top = lblStatusComment.Location.Y
                        End If

                        Dim pntPanelLocation As Point = New Point(Me.Width / 2 - panelStatusButtons.Width / 2, Me.Height / 2 - panelStatusButtons.Height / 2)

                        If panelStatusButtons.Location.Y < pntPanelLocation.Y AndAlso cmdNext.Top > (panelStatusButtons.Height + pntPanelLocation.Y) Then
                            panelStatusButtons.Location = pntPanelLocation
                        End If

                    Catch exc2 As Exception
                        Log.WriteLine(exc2)
                    End Try
                End If

            End If

            ' While offline the error label stays on screen, and when caching is on it adds that
            ' updates are being saved.
            If g_ConnectionInteruption = True Then
                lblErrorMessage.Text = GetText(LabelMessages.ConnectionInterruptionMessage)
                If g_EnableOfflineCaching Then
                    lblErrorMessage.Text &= ". " & GetText(LabelMessages.StatusUpdatesSaved) & "."
                End If
                lblErrorMessage.Visible = True
            End If


            ' Quick sign in/out after a card swipe: the button panel is hidden and disabled so no
            ' other status can be chosen. No status row, or a status other than the In status,
            ' means the user is currently out and is signed in; otherwise they are signed out. The
            ' message label's {NewStatus} placeholder takes inName or outName, and the form back
            ' colour matches.
            If g_QuickSignInOut AndAlso g_CardSwiped Then

                panelStatusButtons.Enabled = False
                panelStatusButtons.Visible = False

                Dim strNewStatus As String = ""

                If Main.o.CurrentUser.ContactStatus.Rows.Count = 0 OrElse Main.o.DataAccess.DBOLong(Main.o.CurrentUser.ContactStatus.Rows(0).Item("StatusSys")) <> g_lngInStatusSys Then
                    'currently out. update to active 
                    strNewStatus = inName
                    Me.BackColor = inColor
                    ApplySettings(LabelMessages.QuickSignIn, lblQuickSignInOut, True)
                Else
                    strNewStatus = outName
                    Me.BackColor = outColor
                    ApplySettings(LabelMessages.QuickSignOut, lblQuickSignInOut, True)
                End If
                lblQuickSignInOut.Text = lblQuickSignInOut.Text.Replace("{NewStatus}", strNewStatus)
                lblQuickSignInOut.Visible = True

                ' The same test picks the status to submit. Because g_CardSwiped is still set,
                ' UpdateStatus starts tmrQuickSignInOut instead of logging off at once, leaving
                ' the message on screen.
                If Main.o.CurrentUser.ContactStatus.Rows.Count = 0 OrElse Main.o.DataAccess.DBOLong(Main.o.CurrentUser.ContactStatus.Rows(0).Item("StatusSys")) <> g_lngInStatusSys Then 'currently out. update to active 
                    UpdateStatus(g_lngInStatusSys)
                Else
                    UpdateStatus(g_lngOutStatusSys)
                End If

            End If

        Catch ex As Exception
            ' Errors are logged and the form stays open in whatever state loading reached.
            Cursor.Current = Cursors.Default
            Log.WriteLine(ex)
        Finally
            Me.Enabled = True
            Log.WriteLine("Logged In Form Loaded Successfully")
        End Try

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub frmLoggedIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Log.WriteLine("BEGIN frmLoggedIn_Load")

            ' Layout and data come first, then the captions; the welcome text is the localised
            ' prefix, a space, the user's full name and an exclamation mark.
            LoadForm(True)

            ApplySettings(LabelMessages.CounterLabel, lblCounter, False)
            ApplySettings(LabelMessages.StatusLabels, lblCurrentStatus, False)
            ApplySettings(LabelMessages.LastUpdatedOn, lblLastUpdated, False)

            ApplySettings(ButtonMessages.Logoff, cmdLogoff, True)
            ApplySettings(ButtonMessages.PreviousBackward, cmdPrevious, True)
            ApplySettings(ButtonMessages.NextForward, cmdNext, True)
            ApplySettings(ButtonMessages.Timesheet, cmdTimeRecords, True)
            ApplySettings(ButtonMessages.Fingerprint, cmdManageFingerprint, True)

            ApplySettings(LabelMessages.WelcomeFullName, lblWelcome, True)
            lblWelcome.Text = GetText(LabelMessages.WelcomeFullName) & " " & Main.o.CurrentUser.FullName & "!"

            ' The fingerprint picture is shown only when the feature is enabled and a sensor
            ' reports as connected.
            picFingerprint.Visible = g_EnableFingerPrint AndAlso DigitalPersonaSensorConnected

            Log.WriteLine("END frmLoggedIn_Load")
            Exit Sub
        Catch Exc As Exception
            Log.WriteLine(Exc)
        End Try
    End Sub

    Private Sub frmLoggedIn_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try

            ActivateForm()

            Exit Sub
        Catch Exc As Exception
            Log.WriteLine(Exc)
        End Try
    End Sub

    Private Sub ActivateForm()
        Try

            Dim MainScreen As frmMainScreen = MainScreenForm

            ' Runs on every activation, so the notes button follows the current connection state
            ' each time the form regains focus.
            If g_ConnectionInteruption = False Then
                cmdUnreadNotes.Visible = g_ShowNotesButton
            Else 'ConnectionInteruption =True
                cmdUnreadNotes.Visible = False
            End If

            ' When the timesheet button is hidden, the notes button drops into its slot at the
            ' bottom left and is brought to the front so nothing covers it.
            If cmdUnreadNotes.Visible AndAlso Not cmdTimeRecords.Visible Then
                cmdUnreadNotes.BringToFront()
                cmdUnreadNotes.Top = cmdTimeRecords.Top
            End If

            Exit Sub
        Catch Exc As Exception
            Log.WriteLine(Exc)
        End Try
    End Sub

    Private Sub LoadContactPicture()
        Try
            ' Guests have no picture. When pictures are turned off, the box collapses and the
            ' welcome and status labels stretch from the left edge across the top, less the notes
            ' button width.
            If Main.o.CurrentUser.Guest Then Exit Sub

            If Not g_ShowUserPicture Then
                pictureBoxContactImage.Width = 0
                pictureBoxContactImage.Height = 0
                pictureBoxContactImage.Hide()
                lblWelcome.Location = New Point(0, 0)
                lblWelcome.Width = Me.Width - cmdUnreadNotes.Width
                lblCurrentStatus.Location = New Point(0, lblWelcome.Height)
                lblCurrentStatus.Width = lblWelcome.Width
                Exit Sub
            End If

            ' When every defined button fits on the current page (the panel holds at least as many
            ' controls as DSButtons has rows), the panel is pushed down to sit right on cmdNext,
            ' leaving more height above it for the picture.
            If (DSButtons.Rows.Count <= panelStatusButtons.Controls.Count) AndAlso panelStatusButtons.Top < (cmdNext.Top - panelStatusButtons.Height) Then
                panelStatusButtons.Top = cmdNext.Top - panelStatusButtons.Height
            End If

            ' The picture fills the height down to whatever sits below it: the panel when no
            ' comment shows, otherwise the comment label. The label is first moved down to just
            ' above the panel when the gap exceeds verticalSpacing; if the gap is smaller, the
            ' height is left as LocateControls set it.
            If Not g_ShowCommentInLoggedInForm OrElse String.IsNullOrEmpty(g_strComment) Then
                pictureBoxContactImage.Height = panelStatusButtons.Location.Y - verticalSpacing - borderOfControls - 10
            ElseIf ((panelStatusButtons.Top - (lblStatusComment.Top + lblStatusComment.Height)) > verticalSpacing) Then
                lblStatusComment.Top = panelStatusButtons.Top - lblStatusComment.Height - verticalSpacing
                pictureBoxContactImage.Height = lblStatusComment.Location.Y - verticalSpacing - borderOfControls
            End If

            ' Caps the picture at 37.5% of the screen height; a 1080-pixel screen gives at most
            ' 405.
            Dim max = 0.375 * g_ScreenHeight

            If pictureBoxContactImage.Height > max Then
                pictureBoxContactImage.Height = Int(max)
            End If


            Dim img As Bitmap = Nothing

            Dim res As System.Net.WebResponse = Nothing
            Try
                Dim strFileName As String = ""
                ' Employee details are fetched once and kept on CurrentUser. The picture path
                ' comes from the first row and is prefixed with the configured server address to
                ' form the download URL.
                If Main.o.CurrentUser.EmployeeDetail Is Nothing Then
                    Main.o.CurrentUser.EmployeeDetail = Main.o.DataAccess.LoadSQLFromWeb_Async(" EXEC eb_GetEmployeeDetail @ContactSys = " & Main.o.DataAccess.DBInNum(Main.o.CurrentUser.ContactSys, False)).Tables(0)
                End If

                If (Not Main.o.CurrentUser.EmployeeDetail Is Nothing AndAlso Main.o.CurrentUser.EmployeeDetail.Columns.Contains("ContactPictureLocation")) Then
                    strFileName = CType(Main.o.CurrentUser.EmployeeDetail.Rows(0).Item("ContactPictureLocation"), String)
                End If
                If Not String.IsNullOrEmpty(strFileName) Then
                    strFileName = String.Format("{0}{1}", g_strEIOBoardServer, strFileName)
                    Log.WriteLine(String.Format("[ContactPicture]: {0}", strFileName))
                    ' The bitmap is copied out of a temporary one built on the response stream, so
                    ' the displayed image doesn't depend on that stream after it is closed.
                    res = System.Net.WebRequest.Create(strFileName).GetResponse
                    Dim str As IO.StreamReader = New IO.StreamReader(res.GetResponseStream, System.Text.Encoding.UTF8, True)
                    Using tempBitmap As New System.Drawing.Bitmap(str.BaseStream)
                        img = New System.Drawing.Bitmap(tempBitmap)
                    End Using
                    Dim imgWidth As Double = img.Width
                    Dim imgHeight As Double = img.Height
                    Dim initialRatio As Double = imgWidth / imgHeight
                    ' An image that already fits shrinks the box to its exact size; a larger one
                    ' makes AdjustPictureBoxSize fit the box to the image's aspect ratio.
                    If imgWidth <= pictureBoxContactImage.Width AndAlso imgHeight <= pictureBoxContactImage.Height Then
                        pictureBoxContactImage.Width = CInt(imgWidth)
                        pictureBoxContactImage.Height = CInt(imgHeight)
                    Else
                        AdjustPictureBoxSize(initialRatio)
                    End If

                    pictureBoxContactImage.Image = img
                    str.Close()
                    If Not res Is Nothing Then
                        res.Close()
                    End If
                End If

            Catch exc3 As Exception
                ' On failure, any image already decoded is still shown and the response closed,
                ' each inside its own handler so a second error is only logged.
                Log.WriteLine(exc3)
                Try
                    If Not img Is Nothing Then
                        pictureBoxContactImage.Image = img
                    End If
                    If Not res Is Nothing Then
                        res.Close()
                    End If
                Catch exc4 As Exception
                    Log.WriteLine(exc4)
                End Try
            End Try

        Catch Exc As Exception
            Log.WriteLine(Exc)
        End Try
    End Sub
    Private Sub AdjustPictureBoxSize(ByVal ratio As Double)
        ' Fits the picture box to ratio (image width over height) without growing past its
        ' starting size. The height is derived from the width when the image is wide, and the
        ' width from the height when it is tall. Example: a 200x300 box and a 400x300 image (ratio
        ' 1.33) give height 200/1.33 = 150, so the box becomes 200x150.
        Dim initialWidth As Integer = pictureBoxContactImage.Width
        Dim initialHeight As Integer = pictureBoxContactImage.Height

        If (pictureBoxContactImage.Height >= pictureBoxContactImage.Width AndAlso ratio >= 1) Then
            pictureBoxContactImage.Height = CInt((CDbl(pictureBoxContactImage.Width) / ratio))
        ElseIf (pictureBoxContactImage.Height >= pictureBoxContactImage.Width AndAlso ratio < 1) Then
            pictureBoxContactImage.Width = CInt((CDbl(pictureBoxContactImage.Height) * ratio))
        ElseIf (pictureBoxContactImage.Height < pictureBoxContactImage.Width AndAlso ratio <= 1) Then
            pictureBoxContactImage.Width = CInt((CDbl(pictureBoxContactImage.Height) * ratio))
        ElseIf (pictureBoxContactImage.Height < pictureBoxContactImage.Width AndAlso ratio > 1) Then
            pictureBoxContactImage.Height = CInt((CDbl(pictureBoxContactImage.Width) / ratio))
        End If

        ' When the derived side overshoots, both sides shrink by 5% per pass until neither exceeds
        ' the start. Example: a 300x200 box with ratio 1.2 first becomes 300x250, then 285x238,
        ' 271x226, 257x215, 244x204 and finally 232x194.
        While (pictureBoxContactImage.Width > initialWidth OrElse pictureBoxContactImage.Height > initialHeight)
            pictureBoxContactImage.Width = CInt((pictureBoxContactImage.Width * 0.95))
            pictureBoxContactImage.Height = CInt((pictureBoxContactImage.Height * 0.95))
        End While

    End Sub
    Private Sub LocateControls()
        ' Ratios of 2 or more are cut by a quarter, so 2.4 becomes 1.8, keeping controls on very
        ' large screens from growing in full proportion; ratios below 2 are used as they are.
        Dim screenWidthRatio As Double = g_ScreenWidthRatio
        Dim screenHeightRatio As Double = g_ScreenHeightRatio

        If g_ScreenWidthRatio >= 2 Then
            screenWidthRatio *= 0.75
        End If
        If g_ScreenHeightRatio >= 2 Then
            screenHeightRatio *= 0.75
        End If


        Dim BoxSize As Object = New System.Drawing.SizeF(screenWidthRatio, screenHeightRatio)

        ' The form always covers the whole primary screen from its top-left corner.
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Height = Screen.PrimaryScreen.Bounds.Height

        Me.Location = New Point(0, 0)

        Dim intFontSize As Single = 9

        ' Controls are rescaled only when either ratio exceeds 1; otherwise designer sizes stay
        ' and the panel is just widened to the form.
        If screenWidthRatio > 1 OrElse screenHeightRatio > 1 Then
            intFontSize = 9 + 2 * g_ScreenWidthRatio
            If intFontSize >= 18 Then
                intFontSize = Int(intFontSize * 0.8)
            End If

            ' This is the font size the controls get: the smaller ratio times the log-off button's
            ' font size, truncated, plus one. Ratios 1.5 and 1.25 with a 9-point font give
            ' Int(11.25)+1 = 12.
            intFontSize = Int(System.Math.Min(screenWidthRatio, screenHeightRatio) * CType(cmdLogoff.Font.Size, Double)) + 1

            ' Each control is scaled, then placed. Time records sits at the bottom left with notes
            ' above it; welcome, status and last-updated stack down the top centre, the comment
            ' spans the width below them and the counter sits top right. Log-off is bottom right
            ' with fingerprint above it, and the error message is centred at the bottom.
            cmdTimeRecords.Scale(BoxSize)
            cmdTimeRecords.Location = New Point(borderOfControls, Me.Height - cmdTimeRecords.Height - borderOfControls)
            cmdTimeRecords.Font = New Font(Me.Font.Name, intFontSize, FontStyle.Regular)

            cmdUnreadNotes.Scale(BoxSize)
            cmdUnreadNotes.Location = New Point(borderOfControls, cmdTimeRecords.Location.Y - cmdUnreadNotes.Height - borderOfControls)
            cmdUnreadNotes.Font = New Font(Me.Font.Name, intFontSize, FontStyle.Regular)

            lblWelcome.Scale(BoxSize)
            lblWelcome.Location = New Point((Me.Width / 2) - (lblWelcome.Width / 2), borderOfControls)
            lblWelcome.Font = New Font(Me.Font.Name, intFontSize, FontStyle.Regular)

            lblCounter.Scale(BoxSize)
            lblCounter.Location = New Point(Me.Width - lblCounter.Width - borderOfControls, borderOfControls)
            lblCounter.Font = New Font(Me.Font.Name, intFontSize, FontStyle.Bold)

            lblCurrentStatus.Scale(BoxSize)
            lblCurrentStatus.Location = New Point((Me.Width / 2) - (lblCurrentStatus.Width / 2), lblWelcome.Location.Y + lblWelcome.Height)
            lblCurrentStatus.Font = New Font(lblCurrentStatus.Font.Name, intFontSize, lblCurrentStatus.Font.Style)

            lblLastUpdated.Scale(BoxSize)
            lblLastUpdated.Location = New Point((Me.Width / 2) - (lblLastUpdated.Width / 2), lblCurrentStatus.Location.Y + lblCurrentStatus.Height)
            lblLastUpdated.Font = New Font(Me.Font.Name, intFontSize, FontStyle.Regular)

            lblStatusComment.Scale(BoxSize)
            lblStatusComment.Width = Me.Width - (borderOfControls * 2)
            lblStatusComment.Location = New Point(borderOfControls, lblLastUpdated.Location.Y + lblLastUpdated.Height + verticalSpacing)
            lblStatusComment.Font = New Font(Me.Font.Name, intFontSize, FontStyle.Regular)

            cmdLogoff.Scale(BoxSize)
            cmdLogoff.Location = New Point(Me.Width - cmdLogoff.Width - borderOfControls, Me.Height - cmdLogoff.Height - borderOfControls)
            cmdLogoff.Font = New Font(Me.Font.Name, intFontSize, FontStyle.Regular)

            lblErrorMessage.Scale(BoxSize)
            lblErrorMessage.Width = Me.Width - (cmdLogoff.Width * 2)
            lblErrorMessage.Location = New Point(Int(Me.Width / 2 - lblErrorMessage.Width / 2), Me.Height - lblErrorMessage.Height - borderOfControls)
            lblErrorMessage.Font = New Font(Me.Font.Name, intFontSize, FontStyle.Regular)


            ' Next and Previous sit 40 pixels apart about the centre line, just above the notes
            ' button, and mark the bottom of the status panel.
            cmdNext.Scale(BoxSize)
            cmdNext.Location = New Point(Int(Me.Width / 2 + 20), cmdUnreadNotes.Location.Y - (cmdNext.Height + verticalSpacing))
            cmdNext.Font = New Font(Me.Font.Name, intFontSize, FontStyle.Regular)

            cmdPrevious.Scale(BoxSize)
            cmdPrevious.Location = New Point(Int(Me.Width / 2 - 20 - cmdPrevious.Width), cmdNext.Location.Y)
            cmdPrevious.Font = New Font(Me.Font.Name, intFontSize, FontStyle.Regular)

            cmdManageFingerprint.Scale(BoxSize)
            cmdManageFingerprint.Location = New Point(Me.Width - cmdManageFingerprint.Width - borderOfControls, Me.Height - cmdManageFingerprint.Height - cmdLogoff.Height - (2 * borderOfControls))
            cmdManageFingerprint.Font = New Font(Me.Font.Name, intFontSize, FontStyle.Regular)

            ' Button size follows the screen ratios; because the multiplication is cumulative,
            ' this method runs only when LoadForm gets Resize=True.
            BWidth = Int(BWidth * screenWidthRatio)
            BHeight = Int(BHeight * screenHeightRatio)

            ' The panel width is trimmed to whole cells plus the 5-pixel leading gap. Example:
            ' form 1920 and BWidth 150 give (1915 Mod 155) = 55, so the width is 1865, exactly 5 +
            ' 12 x 155.
            panelStatusButtons.Width = Me.Width - ((Me.Width - 5) Mod (BWidth + 5))
            panelStatusButtons.Location = New Point(Me.Width / 2 - panelStatusButtons.Width / 2, lblStatusComment.Location.Y + lblStatusComment.Height)
            ' The panel fills the height between the comment label and the nav buttons, and that
            ' size is recorded as the page capacity in PWidth and PHeight.
            panelStatusButtons.Height = cmdNext.Location.Y - panelStatusButtons.Location.Y

            PWidth = panelStatusButtons.Width
            PHeight = panelStatusButtons.Height
        Else
            ' Without scaling, the panel keeps its designer height and takes the full form width
            ' as page capacity.
            panelStatusButtons.Width = Me.Width
            PWidth = panelStatusButtons.Width
            PHeight = panelStatusButtons.Height
        End If

        ' The picture box takes the top-left corner. Its width is the free space left of the
        ' centred label (last-updated when shown, otherwise welcome), and its height runs down to
        ' the comment label or, when comments are hidden, to the status panel.
        pictureBoxContactImage.Location = New Point(borderOfControls, borderOfControls)
        If g_ShowLastUpdatedInLoggedInForm AndAlso g_ShowCommentInLoggedInForm Then
            pictureBoxContactImage.Height = lblStatusComment.Location.Y - verticalSpacing - borderOfControls
            pictureBoxContactImage.Width = ((Me.Width - lblLastUpdated.Width) / 2) - borderOfControls
        ElseIf g_ShowLastUpdatedInLoggedInForm Then
            pictureBoxContactImage.Height = panelStatusButtons.Location.Y - verticalSpacing - borderOfControls
            pictureBoxContactImage.Width = ((Me.Width - lblLastUpdated.Width) / 2) - borderOfControls
        ElseIf g_ShowCommentInLoggedInForm Then
            pictureBoxContactImage.Height = lblStatusComment.Location.Y - verticalSpacing - borderOfControls
            pictureBoxContactImage.Width = ((Me.Width - lblWelcome.Width) / 2) - borderOfControls
        Else
            pictureBoxContactImage.Height = panelStatusButtons.Location.Y - verticalSpacing - borderOfControls
            pictureBoxContactImage.Width = ((Me.Width - lblWelcome.Width) / 2) - borderOfControls
        End If

        ' The fingerprint picture is scaled by the same ratios, which can shrink it when they are
        ' below 1, and sits at the right edge below the counter.
        picFingerprint.Width = picFingerprint.Width * screenWidthRatio
        picFingerprint.Height = picFingerprint.Height * screenHeightRatio
        picFingerprint.Location = New Point(Me.Width - picFingerprint.Width, lblCounter.Height + verticalSpacing)

        Exit Sub
    End Sub
#End Region

#Region "Methods - Buttons"
    Private Sub LoadGuestStatusButtons()


        ' Guests never see time records or notes, and the panel is emptied first so a repeated
        ' call can't stack a second pair.
        panelStatusButtons.Controls.Clear()

        cmdTimeRecords.Visible = False
        cmdUnreadNotes.Visible = False

        Dim lngStatusSysIn As Long
        Dim lngStatusSysOut As Long
        Dim btnGuestStatusIn As Button = New Button
        Dim btnGuestStatusOut As Button = New Button

        ' Each guest status falls back from the guest-specific setting to the general In or Out
        ' status, then to a fixed id; any value of zero or less counts as not set.
        If g_GuestStatusIn > 0 Then
            lngStatusSysIn = g_GuestStatusIn
        ElseIf g_lngInStatusSys > 0 Then
            lngStatusSysIn = g_lngInStatusSys
        Else
            lngStatusSysIn = 3 'Available
        End If

        ' The label reflects the guest's sign-in flag, not a status fetched from the server.
        If Main.o.CurrentUser.GuestSignedIn Then
            lblCurrentStatus.Text = "In"
        Else
            lblCurrentStatus.Text = "Out"
        End If

        If g_GuestStatusOut > 0 Then
            lngStatusSysOut = g_GuestStatusOut
        ElseIf g_lngOutStatusSys > 0 Then
            lngStatusSysOut = g_lngOutStatusSys
        Else
            lngStatusSysOut = 8 'Out
        End If

        ' The Name packs caption, status id and a True unknown-returning-time flag, as in
        ' In_3_True, so StatusButtonClick can decode it; with no fourth part a comment is never
        ' required. StatusButtonClick sends guests to GuestUpdateStatus.
        ApplySettings(ButtonMessages.StatusButtons, btnGuestStatusIn, True)
        btnGuestStatusIn.Text = "In"
        btnGuestStatusIn.Name = btnGuestStatusIn.Text & "_" & lngStatusSysIn & "_True"
        btnGuestStatusIn.Height = BHeight
        btnGuestStatusIn.Width = BWidth
        AddHandler btnGuestStatusIn.Click, AddressOf StatusButtonClick
        panelStatusButtons.Controls.Add(btnGuestStatusIn)

        ApplySettings(ButtonMessages.StatusButtons, btnGuestStatusOut, True)
        btnGuestStatusOut.Text = "Out"
        btnGuestStatusOut.Name = btnGuestStatusOut.Text & "_" & lngStatusSysOut & "_True"
        btnGuestStatusOut.Height = BHeight
        btnGuestStatusOut.Width = BWidth
        ' The Out button is still built and placed when disabled, only hidden.
        btnGuestStatusOut.Visible = g_GuestSignOutEnabled
        AddHandler btnGuestStatusOut.Click, AddressOf StatusButtonClick
        panelStatusButtons.Controls.Add(btnGuestStatusOut)

        ' The pair is centred in the panel with a 10-pixel gap. Example: panel 320 wide and BWidth
        ' 100 put In at x 55 and Out at x 165, both centred vertically.
        btnGuestStatusIn.Bounds = New Rectangle(panelStatusButtons.Width / 2 - btnGuestStatusIn.Width - 5, panelStatusButtons.Height / 2 - btnGuestStatusIn.Height / 2, btnGuestStatusIn.Width, btnGuestStatusIn.Height)
        btnGuestStatusOut.Bounds = New Rectangle(panelStatusButtons.Width / 2 + 5, btnGuestStatusIn.Top, btnGuestStatusOut.Width, btnGuestStatusOut.Height)

        panelStatusButtons.Visible = True
    End Sub
    Private Sub LoadStatusButtons()

        ' The panel returns to full page size, since AdjustButtonsPanelDimentions may have shrunk
        ' it for the previous page. The quick sign label is laid exactly over the panel, with
        ' twice the welcome font size.
        panelStatusButtons.Height = PHeight
        panelStatusButtons.Width = PWidth

        panelStatusButtons.Top = lblStatusComment.Location.Y + lblStatusComment.Height
        lblQuickSignInOut.Height = panelStatusButtons.Height
        lblQuickSignInOut.Width = panelStatusButtons.Width
        lblQuickSignInOut.Top = panelStatusButtons.Top
        lblQuickSignInOut.Left = panelStatusButtons.Left
        lblQuickSignInOut.Font = New Font(lblWelcome.Font.FontFamily, lblWelcome.Font.Size * 2)


        ' Counts the columns that fit: floor(PWidth / (BWidth+5)), but at least 1. Example: 320 /
        ' 105 steps 215, 110, 5, then -100, giving 3 columns.
        Dim nTempMod As Integer = 1
        Dim nTempVar As Integer = PWidth - (BWidth + 5)
        Do While nTempVar >= 0
            nTempVar = nTempVar - (BWidth + 5)
            If (nTempVar >= 0) Then
                nTempMod = nTempMod + 1
            End If
        Loop

        ' Counts the rows the same way: PHeight 70 with BHeight 30 steps 35, 0, then -35, giving 2
        ' rows, so 6 buttons per page.
        Dim nTempMod2 As Integer = 1
        Dim nTempVar2 As Integer = PHeight - (BHeight + 5)
        Do While nTempVar2 >= 0
            nTempVar2 = nTempVar2 - (BHeight + 5)
            If (nTempVar2 >= 0) Then
                nTempMod2 = nTempMod2 + 1
            End If
        Loop

        If Not DSButtons Is Nothing Then
            ' Previous shows on every page but the first. The test below then fixes Next: it shows
            ' only while buttons remain past this page. Example: 14 buttons at 6 per page show
            ' Next on pages 0 and 1, and page 2 holds the last two.
            If CurrentPage = 0 Then
                cmdPrevious.Visible = False

                If nTempMod * nTempMod2 < DSButtons.Rows.Count Then
                    cmdNext.Visible = True
                Else
                    cmdNext.Visible = False
                End If

            Else
                cmdPrevious.Visible = True
            End If

            If (CurrentPage + 1) * nTempMod * nTempMod2 >= DSButtons.Rows.Count Then
                cmdNext.Visible = False
            Else
                cmdNext.Visible = True
            End If

            If Not DSButtons Is Nothing Then

                Dim xStep = 0
                Dim yStep = 0

                ' The first row on this page is page x columns x rows, so page 1 at 6 per page
                ' starts at index 6.
                Dim intCounter As Integer = CurrentPage * nTempMod * nTempMod2

                panelStatusButtons.Controls.Clear()
                For index = intCounter To DSButtons.Rows.Count - 1
                    If yStep < nTempMod2 Then
                        Dim btnStatus As New Button
                        btnStatus.Width = BWidth
                        btnStatus.Height = BHeight

                        ApplySettings(ButtonMessages.StatusButtons, btnStatus, True)
                        ' Boolean.Parse accepts only True/False text, so an empty or null flag
                        ' cell throws, and the exception reaches the caller's handler.
                        Dim strButtonCaption As String = DSButtons.Rows(index).Item("ButtonCaption").ToString
                        Dim strMappingStatusSys As String = DSButtons.Rows(index).Item("MappingStatusSys").ToString
                        Dim booUseUnknownReturningTime As Boolean = Boolean.Parse(DSButtons.Rows(index).Item("UseUnknownReturningTime").ToString)
                        Dim booIsCustom As Boolean = Boolean.Parse(DSButtons.Rows(index).Item("IsCustom").ToString)

                        btnStatus.Text = strButtonCaption
                        ' The Name is caption_statusId_unknownReturning_requireComment, as in
                        ' Lunch_5_True_0; click handlers cut the caption off by length before
                        ' splitting, so underscores inside a caption are harmless.
                        Dim sbName As New StringBuilder
                        sbName.Append(strButtonCaption)
                        sbName.Append("_")
                        sbName.Append(strMappingStatusSys)
                        sbName.Append("_")
                        sbName.Append(booUseUnknownReturningTime)
                        sbName.Append("_")

                        ' The global comment requirement sets 1 for every button. Otherwise the
                        ' status's own setting is used, and a button with no mapped status gets 0.
                        If g_RequireComment Then
                            sbName.Append("1")
                        ElseIf Not String.IsNullOrEmpty(strMappingStatusSys) Then
                            sbName.Append(GetStatusRequireComment(Integer.Parse(strMappingStatusSys)).ToString())
                        Else
                            sbName.Append("0")
                        End If
                        btnStatus.Name = sbName.ToString()

                        ' A coloured button mapped to the In or Out status also sets the colour
                        ' and caption used by the quick sign in/out screen.
                        If Boolean.Parse(DSButtons.Rows(index).Item("UseStatusColor").ToString()) AndAlso DSButtons.Columns.Contains("ColorCode") Then
                            Dim strColorCode As String = DSButtons.Rows(index).Item("ColorCode").ToString().Trim()
                            If strColorCode IsNot "" Then
                                btnStatus.BackColor = ExtendedGraphics.ParseColor(strColorCode, Color.White)

                                If strMappingStatusSys = g_lngInStatusSys Then
                                    inColor = btnStatus.BackColor
                                    inName = strButtonCaption
                                ElseIf strMappingStatusSys = g_lngOutStatusSys Then
                                    outColor = btnStatus.BackColor
                                    outName = strButtonCaption
                                End If
                            End If
                        End If

                        ' Custom buttons go to cmdCustomStatus_Click, which uses the configured
                        ' custom status; all others go to StatusButtonClick.
                        If booIsCustom Then
                            AddHandler btnStatus.Click, AddressOf cmdCustomStatus_Click
                        Else
                            AddHandler btnStatus.Click, AddressOf StatusButtonClick
                        End If

                        panelStatusButtons.Controls.Add(btnStatus)
                        ' Places the button at its column and row, then advances the column,
                        ' wrapping to the next row after the last column.
                        AdjustButtonBounds(xStep, nTempMod, yStep, btnStatus)

                        If xStep = nTempMod - 1 Then
                            xStep = 0
                            yStep += 1
                        Else
                            xStep += 1
                        End If

                        ' Stops once the last row is full, so no button from the next page is
                        ' created. Example: at 6 per page, after index 5 yStep reaches 2 and 6 is
                        ' not below 6, so the loop exits.
                        If yStep = nTempMod2 AndAlso Not (index + 1 < (CurrentPage + 1) * nTempMod * nTempMod2 AndAlso index + 1 < DSButtons.Rows.Count) Then
                            Exit For
                        End If
                    End If
                Next

                ' Shrinks the panel to the buttons actually drawn and centres it.
                AdjustButtonsPanelDimentions()
                panelStatusButtons.Visible = True
            End If
        End If
    End Sub
    Private Function GetStatusRequireComment(ByVal statusSys As Integer) As Integer
        ' Returns the cached setting as an integer; click handlers treat only 1 as requiring a
        ' comment.
        Return Caching.IsRequiredCommentForStatus(statusSys)
    End Function
    Private Sub AdjustButtonBounds(ByVal currentX As Integer, ByVal xStep As Integer, ByVal currentY As Integer, ByVal b As Button)
        ' currentX is the column and xStep the column count, so the Mod keeps the column in range.
        ' Columns start 5 pixels in, rows at 0. Example: column 2, row 1 with 100x30 buttons gives
        ' x 215, y 35.
        Dim currentXwithinRow As Integer = Int(currentX Mod xStep)
        Dim posX As Integer = 5 + currentXwithinRow * (BWidth + 5)
        Dim posY As Integer = currentY * (BHeight + 5)
        b.Bounds = New Rectangle(posX, posY, BWidth, BHeight)
    End Sub
    Private Sub AdjustButtonsPanelDimentions()
        ' A full page (Next visible) keeps its size and is only centred horizontally.
        If cmdNext.Visible Then
            panelStatusButtons.Left = Me.Width / 2 - panelStatusButtons.Width / 2
            Exit Sub
        Else
            ' When the buttons drawn don't fill one row, the panel narrows to them and is
            ' recentred. Example: 2 buttons at BWidth 100 give width 5 + 2 x 105 = 215.
            Dim maxX As Integer = (PWidth - 5) / (BWidth + 5)
            Dim buttonsNumber As Integer = panelStatusButtons.Controls.Count
            If (buttonsNumber < maxX) Then
                panelStatusButtons.Width = 5 + buttonsNumber * (BWidth + 5)
                panelStatusButtons.Left = (Me.Width / 2) - (panelStatusButtons.Width / 2)
            End If
        End If


        ' Rows are counted as buttons sitting in the first column at x 5. The height is rows x
        ' (BHeight+5), e.g. 4 buttons in 3 columns make 2 rows and height 70.
        Dim rows = 0
        For i As Integer = 0 To (panelStatusButtons.Controls.Count - 1)
            If (panelStatusButtons.Controls(i).Location.X = 5) Then
                rows = rows + 1
            End If
        Next
        panelStatusButtons.Height = rows * (BHeight + 5)

        ' A panel shorter than a full page is centred vertically on the form, but never above the
        ' bottom of the comment label.
        If panelStatusButtons.Height < PHeight Then
            panelStatusButtons.Top = (Me.Height / 2) - (panelStatusButtons.Height / 2)
        End If

        If panelStatusButtons.Top < lblStatusComment.Top + lblStatusComment.Height Then
            panelStatusButtons.Top = lblStatusComment.Top + lblStatusComment.Height
        End If
    End Sub
    Private Sub StatusButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            ' The caption and colour are saved for UpdateStatus's offline cache. Cutting off the
            ' caption leaves, for example, _5_True_0, which splits into empty, 5, True, 0, so
            ' parts 1 to 3 hold the status id, the unknown-returning flag and the comment flag.
            Dim btnSender As Button = CType(sender, Button)
            strStatusClicked = btnSender.Text
            strColorCode = String.Format("{0:X2}{1:X2}{2:X2}", btnSender.BackColor.R, btnSender.BackColor.G, btnSender.BackColor.B)
            Dim arrButtonNameParts() As String = btnSender.Name.Substring(btnSender.Text.Length).Split("_")

            Dim strStatusSys As String = arrButtonNameParts(1)
            Dim booUnknownReturningTime As Boolean = Boolean.Parse(arrButtonNameParts(2))
            Dim requireComments As Boolean = False
            If (arrButtonNameParts.Length > 3 AndAlso Integer.Parse(arrButtonNameParts(3)) = 1) Then
                requireComments = True
            End If

            ' Guests record the status id globally and go straight to the guest sign-in call.
            If Main.o.CurrentUser.Guest Then
                g_lngStatusSys = Integer.Parse(strStatusSys)
                GuestUpdateStatus(btnSender.Text)
            Else
                ' The In status is set at once. A status with an unknown returning time and no
                ' comment needed is also set at once, its id converted implicitly to Long. Out and
                ' all other statuses open the detail form with the comment flag. A button with no
                ' mapped status opens status selection.
                If strStatusSys = g_lngInStatusSys.ToString() Then
                    UpdateStatus(g_lngInStatusSys)
                ElseIf booUnknownReturningTime AndAlso (strStatusSys <> "") AndAlso Not requireComments Then
                    UpdateStatus(strStatusSys)
                ElseIf strStatusSys = g_lngOutStatusSys.ToString() Then
                    g_lngStatusSys = g_lngOutStatusSys
                    Main.o.LoadForm.StatusDetail(requireComments)
                ElseIf strStatusSys = "" Then
                    Main.o.LoadForm.StatusSelection()
                Else
                    g_lngStatusSys = Integer.Parse(strStatusSys)
                    If g_lngStatusSys = g_lngInStatusSys Then
                        UpdateStatus(g_lngStatusSys)
                    Else
                        Main.o.LoadForm.StatusDetail(requireComments)
                    End If
                End If
            End If


        Catch exc As Exception
            AdvMessageBox.Show(exc)
        End Try
    End Sub
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Changes page and redraws; Previous and Next are hidden at the ends, which keeps
            ' CurrentPage in range.
            CurrentPage += 1
            LoadStatusButtons()
        Catch exc As Exception
            Log.WriteLine(exc)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            CurrentPage -= 1
            LoadStatusButtons()
        Catch exc As Exception
            Log.WriteLine(exc)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Stops the countdown and asks for a fresh logged-in form before closing this one and
            ' clearing the shared reference.
            tmrAutoLogoff.Enabled = False
            Main.o.LoadForm.LoggedIn(Nothing)
            Me.Close()
            Main.LoggedInForm = Nothing
        Catch exc As Exception
            Log.WriteLine(exc)
        End Try
    End Sub

    Private Sub cmdCustomStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The form stays disabled when the detail form opens and is re-enabled only on the
            ' error paths.
            Me.Enabled = False

            Dim btnSender As Button = CType(sender, Button)
            Dim arrButtonNameParts() As String = btnSender.Name.Substring(btnSender.Text.Length).Split("_")

            Dim strStatusSys As String = arrButtonNameParts(1)
            Dim booUnknownReturningTime As Boolean = Boolean.Parse(arrButtonNameParts(2))

            Dim requireComments As Boolean = False
            If (arrButtonNameParts.Length > 3 AndAlso Integer.Parse(arrButtonNameParts(3)) = 1) Then
                requireComments = True
            End If

            'for custom button get back to its mapped status but force user to choose status
            'if 'choose status' checkbox is checked in wizard
            If g_lngCustomStatusSys > 0 Then
                g_lngStatusSys = g_lngCustomStatusSys
                Main.o.LoadForm.StatusDetail(requireComments)
            Else
                ApplySettings(LabelMessages.SorryYourCustomStatusButtonHasNotBeenConfiguredPleaseContactYourEIOBoardAdministrator, lblErrorMessage, True)
                lblErrorMessage.Visible = True
                Me.Enabled = True
            End If

        Catch exc As Exception
            Log.WriteLine(exc)
            Me.Enabled = True
        End Try
    End Sub

    Private Sub cmdUnreadNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnreadNotes.Click
        Try
            ' Opening notes or time records restarts the countdown so the user gets the full time
            ' there.
            logOffCounter = g_AutoLogOffAfter
            Main.o.LoadForm.ReadNotes()

        Catch exc As Exception
            Log.WriteLine(exc)
        End Try
    End Sub

    Private Sub cmdTimeRecords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTimeRecords.Click
        Try
            logOffCounter = g_AutoLogOffAfter
            Main.o.LoadForm.ReviewTimeRecords()
        Catch exc As Exception
            Log.WriteLine(exc)
        End Try
    End Sub

    Public Sub cmdLogoff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLogoff.Click
        Try
            ' The single exit route used by the timers, UpdateStatus and GuestUpdateStatus; the
            ' reference is cleared after CloseAll.
            CloseAll()
            Main.LoggedInForm = Nothing
        Catch exc As Exception
            Log.WriteLine(exc)
        End Try
    End Sub

#End Region

#Region "Methods - Updates"
    Public Sub GetNewNotes()
        Try
            'UnreadNotesChecked will be false if NoteForm was opened
            If (Main.o.CurrentUser.ContactNotesUnread Is Nothing) OrElse (Main.o.CurrentUser.UnreadNotesChecked) Then
                g_strSQL = "EXEC eb_GetContactNotesUnread " & Main.o.CurrentUser.ContactSys
                Dim parameters As New ArrayList(Of Item)
                parameters.Add(New Item("ContactSys", Main.o.CurrentUser.ContactSys))
                Dim dsNotesUnread As DataSet = Main.o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                If Not dsNotesUnread.Tables.Count = 0 Then
                    Main.o.CurrentUser.ContactNotesUnread = dsNotesUnread.Tables(0)
                    Main.o.CurrentUser.UnreadNotesChecked = False
                Else
                    lblErrorMessage.Text = GetText(LabelMessages.ConnectionInterruptionMessage)
                    lblErrorMessage.Visible = True
                End If
            End If

            If Not Main.o.CurrentUser.ContactNotesUnread Is Nothing Then
                If (Main.o.CurrentUser.ContactNotesUnread.Rows.Count > 0) Then
                    ' The first row's NoteCount drives the button: a count of 3 gives the
                    ' localised caption followed by (3), in bold.
                    Dim noteCount As Integer = Integer.Parse(Main.o.CurrentUser.ContactNotesUnread.Rows(0)("NoteCount"))
                    Console.WriteLine(noteCount)

                    If noteCount > 0 Then
                        ApplySettings(ButtonMessages.Notes, cmdUnreadNotes, True)
                        cmdUnreadNotes.Text = String.Format("{0}({1})", cmdUnreadNotes.Text, noteCount)
                        Console.WriteLine(cmdUnreadNotes.Text)
                        cmdUnreadNotes.Font = New Font(cmdUnreadNotes.Font.Name, cmdUnreadNotes.Font.Size, FontStyle.Bold)
                    Else
                        ApplySettings(ButtonMessages.Notes, cmdUnreadNotes, True)
                        cmdUnreadNotes.Font = New Font(cmdUnreadNotes.Font.Name, cmdUnreadNotes.Font.Size, cmdUnreadNotes.Font.Style)
                    End If
                Else
                    ApplySettings(ButtonMessages.Notes, cmdUnreadNotes, True)
                    cmdUnreadNotes.Font = New Font(cmdUnreadNotes.Font.Name, cmdUnreadNotes.Font.Size, cmdUnreadNotes.Font.Style)
                End If

                ' Marked as checked after showing, so the next call fetches again.
                Main.o.CurrentUser.UnreadNotesChecked = True
            End If
        Catch exc As Exception
            Log.WriteLine(exc)
        End Try
    End Sub


#End Region

#Region "Methods - Form Utilities"
    Public Sub LoadContactStatus()
        Try

            ' Offline, the status, last-updated time and comment come from values held on
            ' CurrentUser.
            If g_ConnectionInteruption Then
                lblCurrentStatus.Text = Main.o.CurrentUser.StatusName
                If Main.o.CurrentUser.DateUpdated.HasValue Then
                    lblLastUpdated.Text = GetText(LabelMessages.LastUpdatedOn) & " " & FormatDateTime(Main.o.CurrentUser.DateUpdated.Value)
                End If
                lblStatusComment.Text = Main.o.CurrentUser.LastComment

            Else 'ConnectionInteruption =False
                ' Online, the status table is fetched only when none is held, and its first row
                ' supplies status, comment and last-updated time. g_strComment is also read by
                ' LoadContactPicture.
                If (Main.o.CurrentUser.ContactStatus Is Nothing) Then
                    g_strSQL = "EXEC eb_GetContactStatus " & Main.o.CurrentUser.ContactSys
                    Dim dsContactStatus As DataSet = Main.o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)

                    If Not dsContactStatus.Tables.Count = 0 Then
                        Main.o.CurrentUser.ContactStatus = dsContactStatus.Tables(0)
                    End If
                End If

                If Not Main.o.CurrentUser.ContactStatus Is Nothing AndAlso Main.o.CurrentUser.ContactStatus.Rows.Count > 0 Then
                    lblCurrentStatus.Text = Main.o.DataAccess.DBOStr(Main.o.CurrentUser.ContactStatus.Rows(0).Item("Status"))
                    g_strComment = Main.o.DataAccess.DBOStr(Main.o.CurrentUser.ContactStatus.Rows(0).Item("Comment"))
                    If g_strComment <> "" Then
                        lblStatusComment.Text = g_strComment
                    Else
                        lblStatusComment.Text = ""
                    End If

                    Try
                        ' A date that can't be converted blanks the label instead of failing the
                        ' whole load.
                        Dim dateUpdated As Date = DateOffsetObj(Main.o.CurrentUser.ContactStatus.Rows(0).Item("DateUpdated"), False)
                        lblLastUpdated.Text = GetText(LabelMessages.LastUpdatedOn) & " " & FormatDateTime(dateUpdated)
                    Catch exc As Exception
                        Log.WriteLine(exc)
                        lblLastUpdated.Text = ""
                    End Try
                Else
                    ' A guest with no status row is shown as Out with blank details.
                    If Main.o.CurrentUser.Guest Then
                        lblCurrentStatus.Text = "Out"
                        lblStatusComment.Text = ""
                        lblLastUpdated.Text = ""
                    End If
                End If

            End If

        Catch exc As Exception
            Log.WriteLine(exc)
        End Try
    End Sub
    Private Sub cmdIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Sets the In status directly.
            UpdateStatus(g_lngInStatusSys)
        Catch exc As Exception
            Log.WriteLine(exc)
        End Try
    End Sub
    Public Sub GuestUpdateStatus(ByVal strButtonText As String)
        Try
            Dim strSQL As String
            ' Builds the guest sign-in call. The action is OUT only when the caption is Out in any
            ' letter case, and IN otherwise, with previous answers reused on IN. Location comes
            ' from the guest setting, else the user's status location, and is omitted when neither
            ' is positive. The status id is the one StatusButtonClick stored.
            strSQL = "EXEC eb_GuestLogin" & vbTab

            If (UCase(strButtonText.ToString) = "OUT") Then
                strSQL = strSQL & "@Action = 'OUT', "
            Else
                strSQL = strSQL & "@Action = 'IN', "
            End If

            strSQL = strSQL & "@OrganizationSys = " & Main.o.DataAccess.DBInNum(g_OrganizationSys, False) & ", "
            strSQL = strSQL & "@UserSys = " & Main.o.DataAccess.DBInNum(Main.o.CurrentUser.UserSys, False) & ", "
            strSQL = strSQL & "@ContactSys = " & Main.o.DataAccess.DBInNum(Main.o.CurrentUser.ContactSys, False)


            strSQL = strSQL & ", @CompanySys = " & Main.o.DataAccess.DBInNum(Main.o.CurrentUser.GuestCompanySys, False)
            If g_GuestLocationOption > 0 Then
                strSQL = strSQL & ", @LocationSys = " & Main.o.DataAccess.DBInNum(g_GuestLocationOption, False)
            ElseIf Main.o.CurrentUser.StatusLocationSys > 0 Then
                strSQL = strSQL & ", @LocationSys = " & Main.o.DataAccess.DBInNum(Main.o.CurrentUser.StatusLocationSys, False)
            End If

            If g_GuestGroupOption > 0 Then
                strSQL = strSQL & ", @GroupSys = " & Main.o.DataAccess.DBIn(g_GuestGroupOption, False, False, False, False)
            End If

            strSQL = strSQL & ", @ToSeeContactSys = " & Main.o.DataAccess.DBInNum(Main.o.CurrentUser.GuestToSeeContactSys, False)
            strSQL = strSQL & ", @ToSeeGroupSys = " & Main.o.DataAccess.DBInNum(Main.o.CurrentUser.GuestToSeeGroupSys, False)
            strSQL = strSQL & ", @DeviceInfoSys = " & Main.o.DataAccess.DBInNum(g_DeviceInfoSys, False)
            strSQL = strSQL & ", @StatusSys = " & Main.o.DataAccess.DBInNum(g_lngStatusSys, False)

            If UCase(strButtonText.ToString) = "IN" Then
                strSQL = strSQL & ", @UsePreviousAnswers = 1"
            End If


            ' On failure the server is asked for an anomaly matching this exact command. If one is
            ' found, its message shows and the method returns without logging off. Otherwise the
            ' connection message shows and the flow continues to the log-off.
            If Not Main.o.DataAccess.ExecuteSQLFromWeb_Async(strSQL) Then
                Dim dsAnomalies As DataSet = Main.o.DataAccess.LoadSQLFromWeb_Async("EXEC eb_Anomalies_GetBySQLString @SQLString = " & Main.o.DataAccess.DBIn(strSQL, False, False, False, False))

                If (Not dsAnomalies Is Nothing) AndAlso (dsAnomalies.Tables.Count > 0) Then
                    Dim strError As String = dsAnomalies.Tables(0).Rows(0).Item("ErrorMessage").ToString()
                    Dim ex As New Exception(strError)
                    AdvMessageBox.Show(New Exception("Failed to update status", ex))
                    Me.Enabled = True
                    Exit Sub
                Else
                    lblErrorMessage.Text = GetText(LabelMessages.ConnectionInterruptionMessage)
                    lblErrorMessage.Visible = True
                End If
            End If

            LoadContactStatus()

            ' After signing out, the last-updated label shows the current local time.
            If (UCase(strButtonText.ToString) = "OUT") Then
                Try
                    lblLastUpdated.Text = "Last Updated on: " & FormatDateTime(Now)
                Catch exc As Exception
                    Log.WriteLine(exc)
                    lblLastUpdated.Text = ""
                End Try
            End If
        Catch exc As Exception
            Log.WriteLine(exc)
            AdvMessageBox.Show(New Exception("Failed to update status", exc))
            Me.Enabled = True
            Exit Sub
        End Try

        ' Reached only when no error box was shown; the countdown stops before logging off so a
        ' tick can't start a second log-off.
        tmrAutoLogoff.Enabled = False
        cmdLogoff_Click(Nothing, Nothing)
    End Sub


    Public Sub UpdateStatus(ByVal lngStatusSys As Long, Optional ByVal strReturningDate As String = "NULL", Optional ByVal strReturningTime As String = "NULL", _
                               Optional ByVal strComment As String = "", Optional ByVal lngLocationSys As Long = 0, Optional ByVal lngAccountSys As Long = 0, _
                               Optional ByVal autoDetectStatusFields As Boolean = False)

        ' Stays Nothing unless an offline update parses a returning date, and is passed to the
        ' local cache as is.
        Dim dReturningDate As Date?

        Cursor.Current = Cursors.WaitCursor

        Try

            ' A ContactSys of -1 means the session has ended, so the user is returned to the
            ' default screen with a notice and nothing is sent.
            If o.CurrentUser.ContactSys = -1 Then
                tmrAutoLogoff.Enabled = False
                ShowDefaultMainScreen(False, False, Me, False)

                AdvMessageBox.Show(GetText(PromptMessages.SessionExpired), "Session Expired", AdvMessageBoxIcon.Information)

                Main.LoggedInForm = Nothing
                Exit Sub
            End If

            ' Applies only when no location was passed and prompting is on. The setting -3 takes
            ' the current status's location, -2 the user's primary one, and any other value is
            ' used as the location id itself.
            If lngLocationSys = 0 AndAlso g_PromptLocationForStatusUpdate Then
                Select Case g_ShowLocationSelection
                    Case -3 'Current
                        If Not (Main.o.CurrentUser.ContactStatus Is Nothing) AndAlso Main.o.CurrentUser.ContactStatus.Rows.Count > 0 AndAlso Main.o.CurrentUser.ContactStatus.Columns.Contains("LocationSys") Then
                            lngLocationSys = Main.o.DataAccess.DBOLong(Main.o.CurrentUser.ContactStatus.Rows(0).Item("LocationSys"))
                        End If
                    Case -2 'Primary
                        lngLocationSys = Main.o.CurrentUser.OrganizationLocationSys
                    Case Else
                        lngLocationSys = g_ShowLocationSelection
                End Select

                ' The location name is put in brackets at the front of the comment: HQ with Back
                ' soon gives [HQ] Back soon, and with an empty comment the Trim leaves [HQ]. The
                ' collection is read from index 1.
                If ((Main.o.CurrentUser.ShowLocationWithStatus OrElse Main.o.CurrentUser.ShowLocationInStatusComment) AndAlso lngLocationSys > 0) Then
                    If Main.colAvailableLocations.Count = 0 Then
                        Main.LoadAvailableLocations(Nothing)
                    End If
                    For k As Integer = 1 To colAvailableLocations.Count
                        Dim currentLocation As Location = colAvailableLocations(k)
                        If currentLocation.LocationSys = lngLocationSys Then
                            strComment = Trim("[" & currentLocation.LocationName & "] " & strComment)
                            Exit For
                        End If
                    Next
                End If
            End If

            ' An empty returning date or time becomes the SQL literal NULL. The time is quoted
            ' here, but the date is passed through as given, so callers supply it already quoted.
            If (strReturningDate = "NULL") OrElse (strReturningDate = "") Then
                strReturningDate = "NULL"
            End If

            If (strReturningTime = "NULL") OrElse (strReturningTime = "") Then
                strReturningTime = "NULL"
            Else
                strReturningTime = Main.o.DataAccess.DBIn(strReturningTime, False, False, False, False)
            End If

            ' g_strComment keeps the comment before the offline suffix, the global comment and
            ' quoting are added.
            g_strComment = strComment

            If g_ConnectionInteruption Then
                strComment &= " (Offline Punch)"
            End If

            ' A non-empty g_Comment is appended in parentheses, and the whole comment is then
            ' quoted for SQL in either branch.
            If Not String.IsNullOrEmpty(g_Comment) Then
                If String.Equals(strComment, "") Then
                    strComment = Main.o.DataAccess.DBIn(" (" & g_Comment & ")", False, False, False, False)
                Else
                    strComment = Main.o.DataAccess.DBIn(strComment & " (" & g_Comment & ")", False, False, False, False)
                End If
            Else
                strComment = Main.o.DataAccess.DBIn(strComment, False, False, False, False)
            End If

            Dim intNotificationsWatch As Integer
            If Main.o.CurrentUser.NotificationsDisabled Then
                intNotificationsWatch = 0
            Else
                intNotificationsWatch = 1
            End If

            ' Builds the eb_SetStatus call. The user comes from frmLocked.UserSys when positive,
            ' else the current user. The session comes from frmLocked, else the current user, else
            ' NULL. Counter is always 0, and AutoDetectStatusFields is added only when requested.
            Dim sbSQL As New System.Text.StringBuilder("EXEC eb_SetStatus ")
            sbSQL.Append("@ContactSys = ")
            sbSQL.Append(Main.o.CurrentUser.ContactSys)
            sbSQL.Append(", ")

            sbSQL.Append("@StatusSys = ")
            sbSQL.Append(lngStatusSys)
            sbSQL.Append(", ")

            sbSQL.Append("@ReturningDate = ")
            sbSQL.Append(strReturningDate)
            sbSQL.Append(", ")

            sbSQL.Append("@ReturningTime = ")
            sbSQL.Append(strReturningTime)
            sbSQL.Append(", ")

            sbSQL.Append("@Comment = ")
            sbSQL.Append(strComment)
            sbSQL.Append(", ")

            sbSQL.Append("@UserSys = ")
            If frmLocked.UserSys > 0 Then
                sbSQL.Append(frmLocked.UserSys)
            Else
                sbSQL.Append(Main.o.CurrentUser.UserSys)
            End If
            sbSQL.Append(", ")

            sbSQL.Append("@NotificationsWatch = ")
            sbSQL.Append(intNotificationsWatch)
            sbSQL.Append(", ")

            sbSQL.Append("@SessionSys = ")

            If frmLocked.lngSessionSys > 0 Then
                sbSQL.Append(frmLocked.lngSessionSys)
                sbSQL.Append(", ")
            ElseIf Main.o.CurrentUser.lngSessionSys > 0 Then
                sbSQL.Append(Main.o.CurrentUser.lngSessionSys)
                sbSQL.Append(", ")
            Else
                sbSQL.Append("NULL")
                sbSQL.Append(", ")
            End If

            sbSQL.Append("@LocationSys = ")
            sbSQL.Append(lngLocationSys)
            sbSQL.Append(", ")

            sbSQL.Append("@AccountSys = ")
            sbSQL.Append(lngAccountSys)
            sbSQL.Append(", ")

            sbSQL.Append("@Counter = ")
            sbSQL.Append("0")

            If autoDetectStatusFields Then
                sbSQL.Append(", @AutoDetectStatusFields = 1")
            End If

            Dim ExecuteSQLSuccess As Boolean = False
            ' Nothing is sent while the connection is marked down, so ExecuteSQLSuccess stays
            ' False and the failure branch handles it.
            If Not g_ConnectionInteruption Then
                ExecuteSQLSuccess = Main.o.DataAccess.ExecuteSQLFromWeb_Async(sbSQL.ToString)
            End If

            ' The command text is kept before the builder is cleared, for the anomaly lookup and
            ' the offline cache.
            Dim SetStatusCommand As String = sbSQL.ToString()
            sbSQL.Remove(0, sbSQL.Length)
            Dim offlineCaching As Boolean = False
            If Not ExecuteSQLSuccess Then

                Dim ds As DataSet = Nothing
                If Not g_ConnectionInteruption Then
                    ds = Main.o.DataAccess.LoadSQLFromWeb_Async("EXEC eb_Anomalies_GetBySQLString @SQLString = " & Main.o.DataAccess.DBIn(SetStatusCommand, False, False, False, False))
                End If

                ' A recorded anomaly means the server rejected the update. Its message shows and
                ' the method returns without logging off, leaving the user on this form.
                If (Not ds Is Nothing) AndAlso (ds.Tables.Count > 0) Then
                    Dim strError As String = ds.Tables(0).Rows(0).Item("ErrorMessage").ToString()
                    Dim ex As New Exception(strError)
                    Cursor.Current = Cursors.Default
                    AdvMessageBox.Show(New Exception("Failed to update status", ex))
                    Me.Enabled = True
                    Exit Sub
                Else
                    ' With no anomaly found, the connection is marked down globally, so later
                    ' calls skip the server until something resets the flag.
                    lblErrorMessage.Text = GetText(LabelMessages.ConnectionInterruptionMessage)
                    lblErrorMessage.Visible = True
                    g_ConnectionInteruption = True
                    Log.WriteLine(String.Format("[{0}]Connection error: LoggedIn form eb_Anomalies_GetBySQLString returned nothing", Date.Now.ToString()))
                    ' When caching is on, the displayed status name becomes the clicked caption.
                    ' The command gets the current offset time as its offline update date and is
                    ' saved for replay.
                    If g_EnableOfflineCaching Then

                        Main.o.CurrentUser.StatusName = strStatusClicked

                        lblErrorMessage.Text &= ". " & GetText(LabelMessages.StatusUpdatesSaved) & "."

                        SetStatusCommand &= ", @DateForOfflineUpdate = "
                        SetStatusCommand &= Main.o.DataAccess.DBInDate(daBoard.DateOffset(Date.Now, True))

                        'Save command in cache file
                        daBoard.SaveStatusUpdate(SetStatusCommand.ToString, True)

                        ' The quoted returning date is expected as yyyyMMdd, a space, then a time.
                        ' Quotes are stripped, the text is split on the space, and the two parts
                        ' are combined into one Date for the cache.
                        If strReturningDate <> "NULL" Then
                            strReturningDate = strReturningDate.Trim("'")
                            Dim arrValues As Object = strReturningDate.Split(" ")
                            strReturningDate = arrValues(0)

                            dReturningDate = Date.ParseExact(strReturningDate, "yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None)

                            Dim dReturningTime As Date = DateTime.Parse(arrValues(1))
                            dReturningDate = dReturningDate.Value.Add(dReturningTime.TimeOfDay)
                        End If

                        ' Quotes are stripped from the comment before caching; it is then cached
                        ' with the clicked caption and colour.
                        strComment = strComment.Trim("'")

                        'cache status update
                        daBoard.UpdateStatusInCache(o.CurrentUser.ContactSys, lngStatusSys, strStatusClicked, strComment, strColorCode, dReturningDate)
                        offlineCaching = True
                    End If
                End If
            End If

            'Offline Caching for embedded kiosk
            If Not offlineCaching Then
                ' After a successful update, the local cache is also updated unless the start-up
                ' screen is the status board. In VB, comparing a String with Nothing treats it as
                ' empty, so this also needs a non-empty setting.
                If (g_StartUpForm <> Nothing) AndAlso (g_StartUpForm.ToLower <> "status board") Then
                    If g_EnableOfflineCaching Then
                        daBoard.UpdateStatusInCache(Main.o.CurrentUser.ContactSys, lngStatusSys, strStatusClicked, strComment, strColorCode, dReturningDate)
                    End If
                End If
            End If

            ' Refreshes the labels from the user's status data.
            LoadContactStatus()

        Catch exc As Exception
            ' Any error shows a box and re-enables the form, returning without logging off.
            Cursor.Current = Cursors.Default
            AdvMessageBox.Show(New Exception("Failed to update status", exc))
            Me.Enabled = True
            Exit Sub
        End Try

        'Quick Sign In/Out

        If g_QuickSignInOut AndAlso g_CardSwiped Then
            ' After a card swipe, the timer gives the user a moment to read the message before
            ' log-off; otherwise log-off is immediate. Either way the swipe flag is cleared so the
            ' next update isn't treated as quick.
            tmrQuickSignInOut.Start()
        Else
            cmdLogoff_Click(Nothing, Nothing)
        End If
        g_CardSwiped = False

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub CloseOtherForms()
        ' Each child form is asked to close, and its shared reference is cleared even when closing
        ' throws, so no stale form is reused.
        If Not StatusDetailForm Is Nothing Then
            Try
                StatusDetailForm.CloseMyself()
                StatusDetailForm = Nothing
            Catch exc As Exception
                Log.WriteLine(exc)
                StatusDetailForm = Nothing
            End Try
        End If

        If Not StatusSelectionForm Is Nothing Then
            Try
                StatusSelectionForm.CloseMyself()
                StatusSelectionForm = Nothing
            Catch exc As Exception
                Log.WriteLine(exc)
                StatusSelectionForm = Nothing
            End Try
        End If

        If Not NoteForm Is Nothing Then
            Try
                NoteForm.CloseMyself()
                NoteForm = Nothing
            Catch exc As Exception
                Log.WriteLine(exc)
                NoteForm = Nothing
            End Try
        End If

        If Not ReadNotesForm Is Nothing Then
            Try
                ReadNotesForm.CloseMyself()
                ReadNotesForm = Nothing
            Catch exc As Exception
                Log.WriteLine(exc)
                ReadNotesForm = Nothing
            End Try
        End If

        If Not KeyboardForm Is Nothing Then
            Try
                KeyboardForm.CloseMyself()
                KeyboardForm = Nothing
            Catch exc As Exception
                Log.WriteLine(exc)
                KeyboardForm = Nothing
            End Try
        End If

        If Not ReviewTimeRecordsForm Is Nothing Then
            Try
                ReviewTimeRecordsForm.CloseMyself()
                ReviewTimeRecordsForm = Nothing
            Catch exc As Exception
                Log.WriteLine(exc)
                ReviewTimeRecordsForm = Nothing
            End Try
        End If

        If Not StatusHistoryReviewForm Is Nothing Then
            Try
                StatusHistoryReviewForm.CloseMyself()
                StatusHistoryReviewForm = Nothing
            Catch exc As Exception
                Log.WriteLine(exc)
                StatusHistoryReviewForm = Nothing
            End Try
        End If
    End Sub
    Public Sub CloseAll()
        Try
            Log.WriteLine("BEGIN frmLoggedIn.CloseAll")
            Cursor.Current = Cursors.WaitCursor
            ' All three timers stop first, so neither a countdown reaching zero nor the quick sign
            ' timer can start a second log-off during teardown.
            tmrAutoLogoff.Enabled = False
            tmrErrorMessage.Enabled = False
            tmrQuickSignInOut.Enabled = False

            LogOff()

            ' The employee login form is closed only when it exists, isn't disposed and is
            ' visible.
            If Not EmployeeLoginForm Is Nothing Then
                If Not EmployeeLoginForm.IsDisposed Then
                    If EmployeeLoginForm.Visible Then
                        EmployeeLoginForm.Close()
                        EmployeeLoginForm = Nothing
                    End If
                End If
            End If

            CloseOtherForms()

            ' The end-of-login webcam shot is taken before the default screen returns and the
            ' shared reference is cleared.
            WebcamInBackgroundForm.takePictureIfApplicable(frmWebcamInBackground.LoginState.LoginEnd)
            ShowDefaultMainScreen(False, False, Me, True)

            LoggedInForm = Nothing
            Cursor.Current = Cursors.Default
            Log.WriteLine("END frmLoggedIn.CloseAll")
        Catch exc As Exception
            Log.WriteLine(exc)
            Log.WriteLine("END frmLoggedIn.CloseAll")
        End Try
    End Sub


    Private Function GetStartUpForm() As Form
        Dim frmStartUp As Form
        ' Maps the start-up setting, in any letter case, to a form. Guest or visitor login, status
        ' board and resource availability need their feature flags; anything else, or an empty
        ' setting, gives the main screen.
        If Not Main.g_StartUpForm = Nothing AndAlso Main.g_StartUpForm <> "" Then
            If Main.g_StartUpForm.ToLower = "main" Then
                frmStartUp = MainScreenForm
            ElseIf Main.g_StartUpForm.ToLower = "employee login" Then
                frmStartUp = EmployeeLoginForm
            ElseIf (Main.g_StartUpForm.ToLower = "guest login" OrElse Main.g_StartUpForm.ToLower = "visitor login") AndAlso Main.g_GuestLoginEnabled Then
                frmStartUp = GuestLoginForm
            ElseIf Main.g_StartUpForm.ToLower = "status board" AndAlso Main.g_EnableStatusView Then
                frmStartUp = StatusBoardForm
            ElseIf Main.g_StartUpForm.ToLower = "resource availability" AndAlso Main.g_MeetingRoomDisplayEnabled Then
                frmStartUp = MeetingRoomDisplayForm
            Else
                frmStartUp = MainScreenForm
            End If
        Else
            frmStartUp = MainScreenForm
        End If

        Return frmStartUp
    End Function

#End Region

#Region "Methods - Form Events"
    Private Sub tmrAutoLogoff_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAutoLogoff.Tick
        Try

            'Automatic Logout After "X" Seconds

            logOffCounter -= 1
            ' Each one-second tick shows the remaining seconds here and on every open child form
            ' that has a counter.
            lblCounter.Text = logOffCounter.ToString()
            If Not Main.StatusDetailForm Is Nothing Then
                Main.StatusDetailForm.SetCounterLabelText(logOffCounter.ToString())
            End If
            If Not Main.StatusSelectionForm Is Nothing Then
                Main.StatusSelectionForm.SetCounterLabelText(logOffCounter.ToString())
            End If
            If Not Main.ReadNotesForm Is Nothing Then
                Main.ReadNotesForm.SetCounterLabelText(logOffCounter.ToString())
            End If
            If Not Main.NoteForm Is Nothing Then
                Main.NoteForm.SetCounterLabelText(logOffCounter.ToString())
            End If
            If Not Main.ReviewTimeRecordsForm Is Nothing Then
                Main.ReviewTimeRecordsForm.SetCounterLabelText(logOffCounter.ToString())
            End If
            If Not Main.StatusHistoryReviewForm Is Nothing Then
                Main.StatusHistoryReviewForm.SetCounterLabelText(logOffCounter.ToString())
            End If

            ' At zero the timer stops before logging off, so no further tick can repeat it.
            If (logOffCounter = 0) Then
                tmrAutoLogoff.Enabled = False

                cmdLogoff_Click(sender, e)

            End If
        Catch exc As Exception
            Log.WriteLine(exc)
        End Try
    End Sub

    Public Overloads Overrides Function ShowLockedScreen() As DialogResult
        ' The countdown pauses while the locked screen shows. The Finally block restarts it only
        ' if it was running before, even when the locked screen throws.
        Dim EnableLogOffCounter As Boolean = Me.tmrAutoLogoff.Enabled
        Try
            If EnableLogOffCounter Then
                Me.tmrAutoLogoff.Enabled = False
            End If
            Return MyBase.ShowLockedScreen
        Finally
            If EnableLogOffCounter Then
                Me.tmrAutoLogoff.Enabled = True
            End If
        End Try
    End Function

    Private Sub tmrErrorMessage_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrErrorMessage.Tick
        Try

            ' Fires once: it hides the error message and turns itself off.
            tmrErrorMessage.Enabled = False
            lblErrorMessage.Visible = False
        Catch exc As Exception
            Log.WriteLine(exc)
        End Try
    End Sub

#End Region

#Region "Methods - Polymorphism"
    Public Overrides Sub UserAuthenticatedAction(ByVal Succeeded As Boolean)
        Try

            ' A failed check shows the refusal. A successful one clears the error and reloads the
            ' data without rescaling, since LoadForm(False) skips LocateControls, then reapplies
            ' the notes button rules.
            If Not Succeeded Then
                ApplySettings(LabelMessages.UserIsNotAuthorizedToLogin, lblErrorMessage, True)
            Else

                lblErrorMessage.Text = ""
                lblErrorMessage.Visible = False
                LoadForm(False)
                ActivateForm()
            End If
        Catch exc As Exception
            Log.WriteLine(exc)
        End Try
    End Sub

    Public Overrides Sub FingerPrintCapturedAction()
        ' Refresh paints the message at once instead of waiting for the next message-loop pass.
        lblErrorMessage.Visible = True
        ApplySettings(LabelMessages.FingerprintCapturedIdentifyingUser, lblErrorMessage, True)
        lblErrorMessage.Refresh()
    End Sub

    Public Overrides Sub UserIdentifiedAction(ByVal userSys As Int32)
        ' -1 means no user matched. A match stops the countdown and logs the current session off
        ' without CloseAll, clearing the shared reference before the logging-in message shows.
        If userSys <> -1 Then
            ApplySettings(LabelMessages.FingerprintIdentifiedLoggingOff, lblErrorMessage, True)
            lblErrorMessage.Refresh()

            tmrAutoLogoff.Enabled = False

            LogOff()

            LoggedInForm = Nothing

            ApplySettings(LabelMessages.FingerprintIdentifiedLoggingIn, lblErrorMessage, True)
            lblErrorMessage.Refresh()
        Else
            ApplySettings(LabelMessages.FingerprintNotIdentifiedPleaseTryAgain, lblErrorMessage, True)
            lblErrorMessage.Refresh()

            ' When automatic registration is on and the user confirms, everything closes and the
            ' username/password login opens.
            If g_RegisterFingerPrintAutomatically Then
                o.LoadForm.FingerPrintRegConfirm()
                If FingerPrintRegConfirmForm.ShowDialog = DialogResult.Yes Then
                    Try
                        CloseAll()
                    Catch exc As Exception
                        Log.WriteLine(exc)
                    End Try
                    Main.o.LoadForm.UserNamePasswordLogin(0, "")
                End If
            End If
        End If
    End Sub
#End Region

    Private Sub cmdManageFingerprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdManageFingerprint.Click
        Try
            ' The countdown stops before enrolment opens for the current user; this form then
            ' closes along with its child forms.
            tmrAutoLogoff.Enabled = False
            o.LoadForm.FingerPrintEnrollment(False, Main.o.CurrentUser, True)
            LoggedInForm = Nothing
            Me.Close()
            CloseOtherForms()
        Catch exc As Exception
            Log.WriteLine(exc)
        End Try
    End Sub

    Private Sub tmrQuickSignInOut_Tick(sender As Object, e As EventArgs) Handles tmrQuickSignInOut.Tick
        ' Ticks every 200 ms, so ticks x 200 is the elapsed milliseconds. Log-off comes once that
        ' reaches g_QuickMessageDelay, e.g. at tick 10 for 2000. It comes sooner when another user
        ' id waits in the main screen's queue after at least two ticks.
        quickSignInTicks += 1
        If quickSignInTicks * 200 > (g_QuickMessageDelay - 1) Then
            cmdLogoff_Click(Nothing, Nothing)
        ElseIf (MainScreenForm.UserIdQueue.Count > 0 AndAlso quickSignInTicks > 1) Then
            cmdLogoff_Click(Nothing, Nothing)
        End If


    End Sub
End Class
