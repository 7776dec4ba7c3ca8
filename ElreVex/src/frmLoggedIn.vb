Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Text
Imports DAEIOBoard
Imports System.Drawing
Imports HelperLibrary

''' <summary>
''' Full-screen form for a signed-in contact. It shows their picture, current status, comment and
''' last update time, and a paged grid of status buttons that feed UpdateStatus. Load runs LoadForm,
''' which fetches the data and, in quick sign-in/out mode, flips the status without a button press.
''' A one-second countdown and every exit path end in CloseAll, which stops the timers, closes the
''' child forms and returns to the main screen.
''' </summary>
Public Class frmLoggedIn
    ''' <summary>
    ''' Base status-button width and height before screen scaling. LocateControls multiplies them by
    ''' the screen ratios, and AdjustStatusButtonSize then widens BWidth so whole columns fill the
    ''' panel. These fields are declared without a type, so they hold boxed numbers and arithmetic
    ''' on them is late-bound.
    ''' </summary>
    Private BWidth = 97.6
    Private BHeight = 37.5
    ''' <summary>
    ''' Panel size that LoadStatusButtons restores before building each page. LocateControls sets
    ''' both to the scaled panel size.
    ''' </summary>
    Private PWidth = 320
    Private PHeight = 70
    ''' <summary>
    ''' Zero-based page index into DSButtons; page p starts at row p * xStep * yStep. Only
    ''' cmdNext_Click and cmdPrevious_Click change it.
    ''' </summary>
    Private CurrentPage = 0
    ''' <summary>
    ''' Starting picture box size, which LocateControls multiplies by the screen ratios.
    ''' </summary>
    Private PBHeight = 114
    Private PBWidth = 73
    ''' <summary>
    ''' Seconds left before automatic log-off. LoadForm and the notes and time-records buttons reset
    ''' it to g_AutoLogOffAfter, and tmrAutoLogoff_Tick counts it down to zero.
    ''' </summary>
    Public logOffCounter As Integer = 60
    ''' <summary>
    ''' Status-button rows from Caching.GetStatusButtons. It stays Nothing on the guest fixed-button
    ''' path, so Load skips the paging arrows then.
    ''' </summary>
    Private DSButtons As System.Data.DataTable

    ''' <summary>
    ''' Layout spacings in unscaled pixels. LocateControls overwrites them in place with scaled
    ''' values, so scaling them a second time on the same instance would compound the ratios.
    ''' </summary>
    Private verticalSpacing As Integer = 8
    Private horizontalSpacing As Double = 6.6
    Private borderOfControls As Integer = 3
    ''' <summary>
    ''' Count of 200 ms ticks of tmrQuickSignInOut, compared against g_QuickMessageDelay to decide
    ''' when the quick message has been shown long enough.
    ''' </summary>
    Private quickSignInTicks As Integer = 0
    Private leftMargin As Integer = 21
    Private topMargin As Integer = 30
    Private labelNameTopMargin As Integer = 18
    Private statusBtnXSpacing As Integer = 7
    Private statusBtnYSpacing As Integer = 10
    ''' <summary>
    ''' Space kept below the logoff button, scaled by the height ratio in LocateControls.
    ''' </summary>
    Private footerHeight As Double = 10.66

    ''' <summary>
    ''' Number of button columns and rows that fit on one page. AdjustStatusButtonSize sets them,
    ''' and paging, placement and the arrow state all depend on them.
    ''' </summary>
    Private xStep As Integer
    Private yStep As Integer
    ''' <summary>
    ''' Original back colors of the next and previous buttons, captured in Load so
    ''' DisplayNextAndPreviousButtons can show a faded copy and then restore the full color.
    ''' </summary>
    Private NextButtonColor As Color
    Private backButtonColor As Color
    Private oThread As System.Threading.Thread
    ''' <summary>
    ''' Caption and RRGGBB hex color of the last status button clicked. UpdateStatus writes both
    ''' into the offline status cache.
    ''' </summary>
    Public strStatusClicked As String = ""
    Public strColorCode As String = ""

    ''' <summary>
    ''' Color and caption of the buttons mapped to the In and Out statuses, captured by
    ''' LoadStatusButtons. Quick sign-in/out paints the form with one color and puts the caption
    ''' into the {NewStatus} placeholder. The captions default to "In" and "Out".
    ''' </summary>
    Private inColor, outColor As Color
    Private inName As String = "In"
    Private outName As String = "Out"

    ''' <summary>
    ''' Prepares the form for the current user: starts the log-off countdown, loads status and
    ''' notes, builds the status buttons, and either runs the quick In/Out toggle or re-sends the
    ''' previous status for staff questions. Resize True also scales and positions the controls;
    ''' only Load passes True.
    ''' </summary>
    Private Sub LoadForm(Resize As Boolean)
        Dim dtmStartTime As DateTime = DateTime.Now
        Dim strTime As String = FormatDateTime(dtmStartTime)

        Cursor.Current = Cursors.WaitCursor

        ' When the connection is down and offline caching is off, there is nothing to show or
        ' save, so the form closes before loading anything.
        If (g_ConnectionInteruption AndAlso Not g_EnableOfflineCaching) Then
            Close()
            Exit Sub
        End If

        ' Webcam errors are logged and swallowed in their own Try, so a camera failure does not
        ' stop the rest of the loading.
        Try
            o.LoadForm.WebcamInBackground() 'Make sure the webcam in background form is loaded

            WebcamInBackgroundForm.takePictureIfApplicable(frmWebcamInBackground.LoginState.LoginBeginning)

        Catch exInternal As Exception
            Log.WriteLine(exInternal)
        End Try


        Try

            Log.WriteLine("Loading LoggedIn Form")
            ' The form stays disabled while loading; the Finally block re-enables it even when a
            ' step throws or exits early.
            Me.Enabled = False

            ' With 1000 ms ticks, logOffCounter counts down in seconds.
            tmrAutoLogoff.Interval = 1000
            logOffCounter = g_AutoLogOffAfter
            tmrAutoLogoff.Enabled = True

            ' The 200 ms interval matches the multiplier in tmrQuickSignInOut_Tick, which turns
            ' the tick count into elapsed milliseconds.
            tmrQuickSignInOut.Interval = 200

            ' Offline, the time-records button and the picture are hidden because both need the
            ' server.
            If Not g_ConnectionInteruption Then
                cmdTimeRecords.Visible = g_ShowTimeRecords
                pictureBoxContactImage.Visible = g_ShowUserPicture
            Else
                cmdTimeRecords.Visible = False
                pictureBoxContactImage.Visible = False
            End If

            ' Fills the status, comment and last-updated labels from the server, or from the
            ' user's cached values when offline.
            LoadContactStatus()

            If Resize Then
                LocateControls()
            End If

            lblStatusComment.Visible = g_ShowCommentInLoggedInForm
            lblCommentTitle.Visible = g_ShowCommentInLoggedInForm
            lblLastUpdated.Visible = g_ShowLastUpdatedInLoggedInForm


            ' Guests get a fixed In/Out pair instead of the configured buttons when guest status
            ' buttons are turned off, and the paging and notes buttons are hidden.
            If o.CurrentUser.Guest And g_GuestShowStatusButtons = False Then
                cmdUnreadNotes.Visible = False
                cmdPrevious.Visible = False
                cmdNext.Visible = False
                LoadGuestStatusButtons()
            Else


                cmdUnreadNotes.Visible = Not g_ConnectionInteruption


                DSButtons = New Data.DataTable

                ' Cached data is checked before the buttons are read. A Nothing result stops the
                ' countdown, reports that no buttons are defined, shows the main screen and clears
                ' the global form reference; the Finally block still re-enables this form.
                Caching.CheckCachedData(Nothing)
                DSButtons = Caching.GetStatusButtons()
                If DSButtons Is Nothing Then
                    tmrAutoLogoff.Enabled = False
                    AdvMessageBox.Show(New Exception("No Status Buttons defined yet."))
                    Cursor.Current = Cursors.Default
                    ShowDefaultMainScreen(False, False, Me, False)
                    LoggedInForm = Nothing
                    Exit Sub
                End If

                If Not g_ConnectionInteruption Then
                    GetNewNotes()
                End If

                If Not g_ConnectionInteruption Then
                    LoadContactPicture()
                End If

                ' After a card swipe in quick sign-in/out mode no button grid is built, because
                ' the status is toggled further down. Otherwise the grid size must be computed
                ' before LoadStatusButtons, which pages by xStep and yStep.
                If Not g_QuickSignInOut OrElse Not g_CardSwiped Then
                    AdjustStatusButtonSize()
                    LoadStatusButtons()


                Else
                    cmdPrevious.Visible = False
                    cmdNext.Visible = False
                End If
            End If

            If (g_ConnectionInteruption) Then
                lblErrorMessage.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.ConnectionInterruptionMessage)
                ' With offline caching on, the connection message also says that status updates
                ' are being saved.
                If (g_EnableOfflineCaching) Then
                    lblErrorMessage.Text &= ". " & GlobalMessages.GetText(GlobalMessages.LabelMessages.StatusUpdatesSaved) & "."
                End If
                lblErrorMessage.Visible = True

            End If

            ' Keeps the status the user had before any change. The quick toggle below and the
            ' staff-question path both compare against or re-send this value.
            If o.CurrentUser.ContactStatus IsNot Nothing AndAlso o.CurrentUser.ContactStatus.Rows.Count > 0 Then
                o.CurrentUser.PreviousStatusSys = o.DataAccess.DBOLong(o.CurrentUser.ContactStatus.Rows(0).Item("StatusSys"))
            End If

            ' Quick mode hides the panel and the logoff button so the user cannot pick anything;
            ' the status simply flips between In and Out.
            If g_QuickSignInOut AndAlso g_CardSwiped Then
                panelStatusButtons.Enabled = False
                panelStatusButtons.Visible = False

                cmdLogoff.Enabled = False
                cmdLogoff.Visible = False

                ' A user in the blocked group sees the blocked message, and StatusSys is set to
                ' -200. CanLoadStaffQuestions always rejects -200, so when tmrQuickSignInOut fires
                ' it logs off without posting any status.
                If Not String.IsNullOrEmpty(g_GroupsNotAllowed) AndAlso o.CurrentUser.GroupSysList.Contains(g_GroupsNotAllowed) Then
                    GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.QuickSignInBlocked, lblQuickSignInOut, True)
                    lblQuickSignInOut.Visible = True
                    o.CurrentUser.StatusSys = -200
                    tmrQuickSignInOut.Start()
                Else
                    Dim statusText As String = ""
                    ' Example: a guest whose previous status equals g_GuestStatusIn sees the Out
                    ' caption and color and is posted g_GuestStatusOut. Any other previous status
                    ' signs them in. Staff compare against g_lngInStatusSys instead.
                    If o.CurrentUser.PreviousStatusSys = If(o.CurrentUser.Guest, g_GuestStatusIn, g_lngInStatusSys) Then
                        'Previous status was 'In' so change this to 'Out'
                        statusText = outName
                        Me.BackColor = outColor
                        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.QuickSignOut, lblQuickSignInOut, True)
                    Else
                        statusText = inName
                        Me.BackColor = inColor
                        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.QuickSignIn, lblQuickSignInOut, True)
                    End If

                    ' The message text carries a {NewStatus} token that is replaced with the
                    ' caption captured from the matching status button.
                    lblQuickSignInOut.Text = lblQuickSignInOut.Text.Replace("{NewStatus}", statusText)
                    lblQuickSignInOut.Visible = True

                    If o.CurrentUser.Guest Then
                        If o.CurrentUser.PreviousStatusSys = g_GuestStatusIn Then
                            UpdateStatus(g_GuestStatusOut)
                        Else
                            UpdateStatus(g_GuestStatusIn)
                        End If
                    Else
                        If o.CurrentUser.PreviousStatusSys = g_lngInStatusSys Then
                            UpdateStatus(g_lngOutStatusSys)
                        Else
                            UpdateStatus(g_lngInStatusSys)
                        End If
                    End If
                End If

            Else
                'If skipping the label when we ask questions just updating the old status
                If g_StaffAskQuestions AndAlso g_StaffSkipStatusUpdate AndAlso Not o.CurrentUser.Guest Then
                    ' Re-sends the unchanged previous status so UpdateStatus can move on to staff
                    ' questions (when CanLoadStaffQuestions allows) without a button press.
                    UpdateStatus(o.CurrentUser.PreviousStatusSys)
                End If
            End If
        Catch exInternal As Exception
            Cursor.Current = Cursors.Default
            Log.WriteLine(exInternal)

        Finally


            Me.Enabled = True
            Log.WriteLine("Logged In Form Loaded Successfully")
        End Try

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs LoadForm with resizing, applies the localized texts, sizes the labels to their text and
    ''' places them. SetupLabels must run before SetControlLocation, because the labels are stacked
    ''' by their measured heights.
    ''' </summary>
    Private Sub frmLoggedIn_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Log.WriteLine("BEGIN frmLoggedIn_Load")
            LoadForm(True)

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.CounterLabel, lblCounter, False)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.StatusLabels, lblCurrentStatus, False)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.LastUpdatedOn, lblLastUpdated, False)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Logoff, cmdLogoff, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.PreviousBackward, cmdPrevious, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.NextForward, cmdNext, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Timesheet, cmdTimeRecords, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.WelcomeFullName, lblName, False)
            ' The full name overrides whatever text the welcome message settings put on the label.
            lblName.Text = o.CurrentUser.FullName

            ' The title takes the status label's family and size, but in pixel units and regular
            ' style.
            lblStatusTitle.Font = New Font(lblCurrentStatus.Font.FontFamily, lblCurrentStatus.Font.Size, FontStyle.Regular, GraphicsUnit.Pixel)

            SetupLabels()

            ' The colors are captured after the message settings are applied to the buttons, so
            ' the faded and restored colors match the configured look.
            NextButtonColor = cmdNext.BackColor
            backButtonColor = cmdPrevious.BackColor

            If DSButtons IsNot Nothing Then
                DisplayNextAndPreviousButtons()
            End If

            SetControlLocation()
            Log.WriteLine("END frmLoggedIn_Load")

        Catch ex As Exception
            Log.WriteLine(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs on every activation, such as coming back from a child form, so the notes button follows
    ''' the current connection state.
    ''' </summary>
    Private Sub frmLoggedIn_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ActivateForm()

        Catch ex As Exception
            Log.WriteLine(ex)

        End Try

    End Sub

    Private Sub ActivateForm()
        Try
            If Not g_ConnectionInteruption Then
                ' When online the notes button follows g_ShowNotesButton, even though LoadForm
                ' first set it from the connection state alone.
                cmdUnreadNotes.Visible = g_ShowNotesButton
            Else
                cmdUnreadNotes.Visible = False
            End If

        Catch ex As Exception
            Log.WriteLine(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Shows the contact's picture. The box is first capped at 37.5% of the screen height, then the
    ''' picture is taken from the server path in the employee detail; if that URL does not answer,
    ''' the stored image record is downloaded. An empty path shows the default no-user image. Guests
    ''' keep the designer picture, and a hidden picture gets zero size so SetControlLocation does
    ''' not indent for it.
    ''' </summary>
    Private Sub LoadContactPicture()
        Try
            If o.CurrentUser.Guest Then Exit Sub
            If Not g_ShowUserPicture Then
                pictureBoxContactImage.Width = 0
                pictureBoxContactImage.Height = 0
                pictureBoxContactImage.Hide()
                Exit Sub
            End If

            ' Example: with g_ScreenHeight at 1080 the cap is 405, so a taller box is cut to 405
            ' pixels.
            Dim maxImageHeight As Double = 0.375 * g_ScreenHeight
            If pictureBoxContactImage.Height > maxImageHeight Then
                pictureBoxContactImage.Height = Int(maxImageHeight)
            End If


            Dim imageStream As Bitmap = Nothing
            Dim objWebResponse As WebResponse = Nothing

            Try
                Dim strContactPictureLocation As String = ""
                ' The employee detail is fetched only once per user and kept on the current user
                ' for later loads.
                If (o.CurrentUser.EmployeeDetail Is Nothing) Then
                    o.CurrentUser.EmployeeDetail = o.DataAccess.LoadSQLFromWeb_Async(" EXEC eb_GetEmployeeDetail @ContactSys = " & o.DataAccess.DBInNum(o.CurrentUser.ContactSys, False)).Tables(0)
                End If

                ' The path comes from the first detail row and is read only when that column
                ' exists.
                If (o.CurrentUser.EmployeeDetail IsNot Nothing AndAlso o.CurrentUser.EmployeeDetail.Columns.Contains("ContactPictureLocation")) Then
                    strContactPictureLocation = CStr(o.CurrentUser.EmployeeDetail.Rows(0)("ContactPictureLocation"))
                End If

                If Not String.IsNullOrEmpty(strContactPictureLocation) Then
                    ' The stored path is relative, so it is appended to the formatted server
                    ' address before the existence check.
                    strContactPictureLocation = $"{o.DataAccess.FormatServerAddress(g_strEIOBoardServer)}{strContactPictureLocation}"
                    Log.WriteLine($"[ContactPicture]: {strContactPictureLocation}")
                    ' A HEAD request checks the URL first. If it answers, the image is downloaded;
                    ' otherwise the stored image record is used.
                    If URLExists(strContactPictureLocation) Then
                        objWebResponse = WebRequest.Create(strContactPictureLocation).GetResponse()
                        Dim responseStreamReader As New StreamReader(objWebResponse.GetResponseStream(), System.Text.Encoding.UTF8, detectEncodingFromByteOrderMarks:=True)
                        ' The decoded bitmap is copied into a new Bitmap because GDI+ needs the
                        ' source stream for the bitmap's lifetime, and the response is closed
                        ' right after.
                        Using tempBitmap As New Bitmap(responseStreamReader.BaseStream)
                            imageStream = New Bitmap(tempBitmap)
                        End Using
                        responseStreamReader.Close()

                        If Not objWebResponse Is Nothing Then
                            objWebResponse.Close()
                        End If
                    Else
                        ' Fallback path: the ImageSys in the detail row picks the first matching
                        ' image record, whose data is downloaded by file name when one is set.
                        Dim intImageSys As Integer = o.CurrentUser.EmployeeDetail.Rows(0)("ImageSys")
                        Dim objImage As BasicData.BDImage = DataSetEx.ToList(Of BasicData.BDImage)(daBoard.GetImages(intImageSys, True, False, Nothing, Nothing)).FirstOrDefault
                        If objImage IsNot Nothing Then
                            If objImage.FileName IsNot Nothing Then
                                objImage.ImageData = daBoard.DownloadImage(CInt(g_OrganizationSys), objImage.FileName)
                            End If
                            If objImage.ImageData IsNot Nothing Then
                                Using ms As New MemoryStream(objImage.ImageData)
                                    Using tempBitmap As New Bitmap(ms)
                                        imageStream = New Bitmap(tempBitmap)
                                    End Using
                                End Using
                            End If
                        End If
                    End If
                    ' The box is resized to fit the image before the image is assigned, so the
                    ' picture is never stretched past its own size.
                    If imageStream IsNot Nothing Then
                        UpdatePictureBoxSize(imageStream)
                        pictureBoxContactImage.Image = imageStream
                    End If
                Else
                    Dim userImage As Image = My.Resources.no_user_pic
                    UpdatePictureBoxSize(userImage)
                    pictureBoxContactImage.Image = userImage
                End If
            Catch exInternal As Exception
                ' The inner failure path still shows any image already decoded and closes the
                ' response, with its own errors logged separately.
                Log.WriteLine(exInternal)
                Try
                    If imageStream IsNot Nothing Then
                        pictureBoxContactImage.Image = imageStream
                    End If
                    If Not objWebResponse Is Nothing Then
                        objWebResponse.Close()
                    End If
                Catch exInternal2 As Exception
                    Log.WriteLine(exInternal2)
                End Try

            End Try


        Catch ex As Exception
            Log.WriteLine(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Shrinks one side of the picture box to match the image's width/height ratio, then scales
    ''' both sides down by 5% steps until neither side is larger than it was. Example: a 73x114 box
    ''' and ratio 0.8 first give 91x114; the loop then goes to 86x108, 82x103, 78x98, 74x93 and
    ''' finally 70x88.
    ''' </summary>
    Private Sub AdjustPictureBoxSize(ratio As Double)
        Dim previousWidth As Integer = pictureBoxContactImage.Width
        Dim previousHeight As Integer = pictureBoxContactImage.Height

        ' A box at least as tall as it is wide keeps its width for wide images and its height for
        ' tall ones. A wider box keeps its height for tall or square images and its width for wide
        ' ones.
        If pictureBoxContactImage.Height >= pictureBoxContactImage.Width AndAlso ratio >= 1 Then
            pictureBoxContactImage.Height = CInt(pictureBoxContactImage.Width / ratio)
        ElseIf pictureBoxContactImage.Height >= pictureBoxContactImage.Width AndAlso ratio < 1 Then
            pictureBoxContactImage.Width = CInt(pictureBoxContactImage.Height * ratio)
        ElseIf pictureBoxContactImage.Height < pictureBoxContactImage.Width AndAlso ratio <= 1 Then
            pictureBoxContactImage.Width = CInt(pictureBoxContactImage.Height * ratio)
        ElseIf pictureBoxContactImage.Height < pictureBoxContactImage.Width AndAlso ratio > 1 Then
            pictureBoxContactImage.Height = CInt(pictureBoxContactImage.Width / ratio)
        End If

        ' Needed because setting one side from the other can make it larger than the original.
        ' Each pass trims both sides by 5% until both fit.
        While pictureBoxContactImage.Width > previousWidth OrElse pictureBoxContactImage.Height > previousHeight
            pictureBoxContactImage.Width = CInt(pictureBoxContactImage.Width * 0.95)
            pictureBoxContactImage.Height = CInt(pictureBoxContactImage.Height * 0.95)
        End While
    End Sub

    ''' <summary>
    ''' Makes the form cover the primary screen and scales every control by the global screen
    ''' ratios. Ratios of 2 or more are cut by a quarter, so large screens do not get oversized
    ''' controls. The spacing fields are scaled in place. Each control is positioned relative to the
    ''' screen edges and the logoff button.
    ''' </summary>
    Private Sub LocateControls()
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Height = Screen.PrimaryScreen.Bounds.Height
        Me.Location = New Point(0, 0)

        Dim xRatio As Double = g_ScreenWidthRatio
        Dim yRatio As Double = g_ScreenHeightRatio
        Dim fontSize As Single = 9

        ' Example: a width ratio of 3 is used as 2.25, while a ratio of 1.5 is used as is.
        If g_ScreenWidthRatio >= 2 Then xRatio = xRatio * 0.75


        If g_ScreenHeightRatio >= 2 Then yRatio = yRatio * 0.75

        Dim SF As Object = New SizeF(xRatio, yRatio)


        ' Both margins take the smaller scaled value so the layout keeps even borders. Example:
        ' ratios 1.5 and 2.25 give min(31.5, 67.5) = 31.
        Dim margin As Integer = Int(Math.Min(leftMargin * xRatio, topMargin * yRatio))
        leftMargin = margin
        topMargin = margin
        footerHeight = footerHeight * yRatio
        labelNameTopMargin = labelNameTopMargin * yRatio
        statusBtnXSpacing = statusBtnXSpacing * xRatio
        statusBtnYSpacing = statusBtnYSpacing * yRatio
        verticalSpacing = CInt(verticalSpacing * yRatio)
        horizontalSpacing = horizontalSpacing * xRatio

        pictureBoxContactImage.Location = New Point(leftMargin, topMargin)
        pictureBoxContactImage.Height = PBHeight * yRatio
        pictureBoxContactImage.Width = PBWidth * xRatio

        ' Controls are rescaled only when a ratio is above 1. At or below that, only the panel
        ' width is stretched.
        If yRatio > 1 OrElse xRatio > 1 Then
            fontSize = CSng(9 + (2 * g_ScreenWidthRatio))
            If (fontSize >= 18) Then
                fontSize = CSng(Int(fontSize * 0.8))
            End If

            ' This is the size applied to the labels and buttons below. Example: ratios 1.5 and
            ' 2.25 with a 9-point logoff font give Int(13.5) + 1 = 14.
            fontSize = Int(Math.Min(xRatio, yRatio) * cmdLogoff.Font.Size) + 1

            ' Remaining width for the right-aligned footer buttons, reduced as each one is placed
            ' from the right edge.
            Dim availbleWidth As Integer = Me.Width - leftMargin
            lblCounter.Scale(SF)
            ' The countdown label sits in the top-right corner, inset by borderOfControls.
            lblCounter.Location = New Point(Me.Width - lblCounter.Width - borderOfControls, borderOfControls)
            lblCounter.Font = New Drawing.Font(Me.Font.Name, fontSize, FontStyle.Bold)

            lblName.Scale(SF)
            lblName.Font = New Drawing.Font(Me.Font.Name, fontSize, FontStyle.Bold)

            lblStatusTitle.Scale(SF)
            lblCurrentStatus.Scale(SF)
            lblStatusTitle.Font = New Drawing.Font(Me.Font.Name, fontSize, FontStyle.Regular)
            lblCurrentStatus.Font = New Drawing.Font(Me.Font.Name, fontSize, FontStyle.Regular)
            ' The status text fills the row after three margins, the picture and the title.
            lblCurrentStatus.Width = Me.Width - leftMargin * 3 - pictureBoxContactImage.Width - lblStatusTitle.Width

            lblLastUpdated.Scale(SF)
            lblLastUpdated.Font = New Drawing.Font(Me.Font.Name, fontSize, FontStyle.Regular)
            lblStatusComment.Scale(SF)
            lblCommentTitle.Scale(SF)

            lblStatusComment.Width = Me.Width - lblCommentTitle.Width - (leftMargin * 2)

            Dim statusCommentFontSize As Single = Convert.ToSingle(GlobalMessages.GetLabelFontSizeByResolution(GlobalMessages.LabelMessages.CommentText)).ToString
            lblStatusComment.Font = New Drawing.Font(Me.Font.Name, statusCommentFontSize, FontStyle.Regular)
            lblCommentTitle.Font = New Drawing.Font(Me.Font.Name, statusCommentFontSize, FontStyle.Bold)

            cmdLogoff.Scale(SF)
            ' Logoff goes bottom-left, above the footer and one margin up.
            cmdLogoff.Location = New Point(leftMargin, CInt((Me.Height - footerHeight) - (topMargin) - cmdLogoff.Height))
            cmdLogoff.Font = New Drawing.Font(Me.Font.Name, fontSize, FontStyle.Regular)

            ' Time records goes at the right end of the logoff row, and notes goes just left of it
            ' with horizontalSpacing between them.
            If g_ShowTimeRecords Then
                cmdTimeRecords.Scale(SF)
                cmdTimeRecords.Location = New Point(availbleWidth - cmdTimeRecords.Width, cmdLogoff.Top())
                cmdTimeRecords.Font = New Drawing.Font(Me.Font.Name, fontSize, FontStyle.Regular)
                availbleWidth = availbleWidth - cmdTimeRecords.Width - horizontalSpacing
            End If

            If g_ShowNotesButton Then
                cmdUnreadNotes.Scale(SF)
                cmdUnreadNotes.Location = New Point(availbleWidth - cmdUnreadNotes.Width, cmdLogoff.Top())
                cmdUnreadNotes.Font = New Drawing.Font(Me.Font.Name, fontSize, FontStyle.Regular)
                availbleWidth = availbleWidth - cmdUnreadNotes.Width - horizontalSpacing
            End If

            lblErrorMessage.Scale(SF)
            ' The error line is as wide as the screen minus two logoff widths, centered, and sits
            ' on the bottom edge.
            lblErrorMessage.Width = Me.Width - (cmdLogoff.Width * 2)
            lblErrorMessage.Location = New Point(Int((Me.Width / 2) - (lblErrorMessage.Width / 2)), Me.Height - lblErrorMessage.Height - borderOfControls)
            lblErrorMessage.Font = New Drawing.Font(Me.Font.Name, fontSize, FontStyle.Regular)

            cmdNext.Scale(SF)
            ' Next is right-aligned one logoff height plus two vertical spacings above logoff, and
            ' previous sits to its left on the same row.
            cmdNext.Location = New Point(Me.Width - leftMargin - cmdNext.Width, cmdLogoff.Top() - cmdLogoff.Height - (verticalSpacing * 2))

            cmdPrevious.Scale(SF)
            cmdPrevious.Location = New Point(CInt(cmdNext.Left - horizontalSpacing - cmdPrevious.Width), cmdNext.Top())

            ' The scaled button size fixes the panel at two button rows across the screen minus
            ' both margins. PWidth and PHeight keep these for LoadStatusButtons.
            BWidth = Int(BWidth * xRatio)
            BHeight = Int(BHeight * yRatio)
            panelStatusButtons.Width = Me.Width - leftMargin * 2
            panelStatusButtons.Height = (BHeight + statusBtnYSpacing) * 2
            PWidth = panelStatusButtons.Width
            PHeight = panelStatusButtons.Height
            SetControlLocation()
        Else
            ' Without upscaling, the panel is only stretched to the screen width minus the
            ' ratio-scaled margin, and PHeight keeps the designer height.
            panelStatusButtons.Width = CInt(Me.Width - (leftMargin * g_ScreenWidthRatio))
            PWidth = panelStatusButtons.Width
            PHeight = panelStatusButtons.Height
        End If
    End Sub

    ''' <summary>
    ''' Builds the fixed guest In and Out buttons. Each status number falls back from the guest
    ''' setting to the staff setting and then to a built-in default. In quick mode no buttons are
    ''' added, so the panel is left empty.
    ''' </summary>
    Private Sub LoadGuestStatusButtons()

        panelStatusButtons.Controls.Clear()

        cmdTimeRecords.Visible = False
        cmdUnreadNotes.Visible = False

        Dim lngInSys As Long
        Dim lngOutSys As Long

        Dim NewButton As New Windows.Forms.Button
        Dim NewButton2 As New Windows.Forms.Button

        If g_GuestStatusIn > 0 Then
            lngInSys = g_GuestStatusIn
        Else
            If g_lngInStatusSys > 0 Then
                lngInSys = g_lngInStatusSys
            Else
                lngInSys = 3
            End If
        End If

        ' With no configured buttons, the guest's status label comes straight from whether they
        ' are signed in.
        If Not (o.CurrentUser.GuestSignedIn) Then
            lblCurrentStatus.Text = "Out"
        Else
            lblCurrentStatus.Text = "In"
        End If

        If g_GuestStatusOut > 0 Then
            lngOutSys = g_GuestStatusOut
        Else
            If g_lngOutStatusSys > 0 Then
                lngOutSys = g_lngOutStatusSys
            Else
                lngOutSys = 8
            End If
        End If

        If Not (g_QuickSignInOut) Then
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.StatusButtons, NewButton, True)

            NewButton.Text = "In"
            ' The name encodes "In_<status>_True". After StatusButtonClick removes the caption and
            ' splits, there is no fourth field, so its custom flag stays False.
            NewButton.Name = ($"{NewButton.Text}_{lngInSys}_True")
            NewButton.Height = BHeight
            NewButton.Width = BWidth
            AddHandler NewButton.Click, AddressOf StatusButtonClick
            panelStatusButtons.Controls.Add(NewButton)

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.StatusButtons, NewButton2, True)

            NewButton2.Text = "Out"
            NewButton2.Name = ($"{NewButton2.Text}_{lngOutSys}_True")
            NewButton2.Height = BHeight
            NewButton2.Width = BWidth
            ' The Out button is built every time but shown only when guest sign-out is enabled.
            NewButton2.Visible = g_GuestSignOutEnabled
            AddHandler NewButton2.Click, AddressOf StatusButtonClick
            panelStatusButtons.Controls.Add(NewButton2)

            ' The pair is centered in the panel with a 10-pixel gap: In ends 5 pixels left of
            ' center, Out starts 5 pixels right of it, and both are vertically centered.
            NewButton.Bounds = New Rectangle(CInt((panelStatusButtons.Width / 2) - NewButton.Width - 5), CInt(panelStatusButtons.Height / 2 - NewButton.Height / 2), NewButton.Width, NewButton.Height)
            NewButton2.Bounds = New Rectangle(CInt((panelStatusButtons.Width / 2) + 5), NewButton.Top, NewButton2.Width, NewButton2.Height)

            panelStatusButtons.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the panel with the buttons of CurrentPage. Each button's Name packs the caption,
    ''' mapped status, unknown-returning-time flag and comment flag for the click handlers. Buttons
    ''' with a status color also record the In and Out colors and captions used by the quick toggle.
    ''' </summary>
    Private Sub LoadStatusButtons()
        panelStatusButtons.Height = PHeight
        panelStatusButtons.Width = PWidth

        ' The quick sign-in/out message is laid over the panel's area at twice the name font size.
        lblQuickSignInOut.Height = panelStatusButtons.Height
        lblQuickSignInOut.Width = panelStatusButtons.Width
        lblQuickSignInOut.Top = panelStatusButtons.Top()
        lblQuickSignInOut.Left = panelStatusButtons.Left()
        lblQuickSignInOut.Font = New Drawing.Font(lblName.Font.FontFamily(), lblName.Font.Size() * 2)

        If DSButtons IsNot Nothing Then
            ' Refreshes the arrow buttons for the current page before the page is drawn.
            DisplayNextAndPreviousButtons()

            panelStatusButtons.Visible = False

            If Not DSButtons Is Nothing Then
                Dim ctr As Integer = 0
                Dim innerCtr As Integer = 0
                ' Example: xStep 3, yStep 2 and CurrentPage 1 start at row 6, so rows 6 to 11 fill
                ' this page.
                Dim x As Integer = CurrentPage * xStep * yStep
                panelStatusButtons.Controls.Clear()
                While x <= DSButtons.Rows.Count - 1
                    ' Once innerCtr reaches yStep the grid is full and no more buttons are made.
                    ' The Exit below normally stops the loop at that point.
                    If innerCtr < yStep Then
                        Dim NewButton As New Windows.Forms.Button
                        NewButton.Width = BWidth
                        NewButton.Height = BHeight

                        GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.StatusButtons, NewButton, True)
                        Dim btnText As String = DSButtons.Rows(x)("ButtonCaption").ToString()
                        Dim strMappingStatusSys As String = DSButtons.Rows(x)("MappingStatusSys").ToString()
                        Dim blnUseUnknownReturningTime As Boolean = Boolean.Parse(DSButtons.Rows(x)("UseUnknownReturningTime").ToString())
                        Dim isCustom As Boolean = Boolean.Parse(DSButtons.Rows(x)("IsCustom").ToString())

                        NewButton.Text = btnText

                        ' Name format is caption_status_unknownReturning_comment, for example
                        ' "Lunch_12_False_1". StatusButtonClick removes the caption by its length
                        ' first, so underscores inside the caption do not shift the fields.
                        Dim sb As New StringBuilder
                        sb.Append(btnText)
                        sb.Append("_")
                        sb.Append(strMappingStatusSys)
                        sb.Append("_")
                        sb.Append(blnUseUnknownReturningTime)
                        sb.Append("_")
                        ' g_RequireComment forces the last field to "1". Otherwise it comes from
                        ' the per-status setting, and buttons with no mapped status get "0".
                        If g_RequireComment Then
                            sb.Append("1")
                        Else
                            If Not String.IsNullOrEmpty(strMappingStatusSys) Then
                                sb.Append(GetStatusRequireComment(Integer.Parse(strMappingStatusSys)).ToString())
                            Else
                                sb.Append("0")
                            End If
                        End If
                        NewButton.Name = sb.ToString

                        ' The color is applied only when the row asks for its status color and the
                        ' table has a ColorCode column. A color that cannot be parsed falls back
                        ' to white.
                        If Boolean.Parse(DSButtons.Rows(x)("UseStatusColor").ToString()) AndAlso DSButtons.Columns.Contains("ColorCode") Then
                            Dim colorCode As String = DSButtons.Rows(x)("ColorCode").ToString.Trim
                            If colorCode IsNot "" Then
                                NewButton.BackColor = HelperLibrary.ExtendedGraphics.ParseColor(colorCode, Color.White)

                                ' The button mapped to the configured In or Out status supplies
                                ' the color and caption that quick sign-in/out paints on the form.
                                If Not String.IsNullOrEmpty(strMappingStatusSys) AndAlso CDbl(strMappingStatusSys) = g_lngInStatusSys Then
                                    inColor = NewButton.BackColor
                                    inName = btnText
                                ElseIf Not String.IsNullOrEmpty(strMappingStatusSys) AndAlso CDbl(strMappingStatusSys) = g_lngOutStatusSys Then

                                    outColor = NewButton.BackColor
                                    outName = btnText
                                End If
                            End If
                        End If


                        ' Custom buttons go to cmdCustomStatus_Click, which ignores the mapped
                        ' status; all other buttons go to StatusButtonClick.
                        If isCustom Then
                            AddHandler NewButton.Click, AddressOf cmdCustomStatus_Click
                        Else
                            AddHandler NewButton.Click, AddressOf StatusButtonClick
                        End If

                        panelStatusButtons.Controls.Add(NewButton)

                        AdjustButtonBounds(ctr, xStep, innerCtr, NewButton)

                        ' ctr is the column and innerCtr the row. Example with xStep 3: positions
                        ' run (0,0), (1,0), (2,0), then wrap to (0,1).
                        If ctr = xStep - 1 Then
                            ctr = 0
                            innerCtr = innerCtr + 1
                        Else
                            ctr = ctr + 1
                        End If

                        ' Leaves the loop once the grid is full and the next row would belong to
                        ' another page or lie past the last row.
                        If innerCtr = yStep AndAlso Not (x + 1 < ((CurrentPage + 1) * xStep * yStep) AndAlso x + 1 < DSButtons.Rows.Count()) Then
                            Exit While
                        End If

                    End If
                    x = x + 1
                End While

                ' Only has an effect when the next arrow is hidden; it then shrinks the panel to
                ' the rows actually used.
                AdjustButtonsPanelDimentions()
                panelStatusButtons.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Per-status comment requirement from the cache. Its value becomes the last field of the
    ''' button name and is parsed back by the click handlers.
    ''' </summary>
    Private Function GetStatusRequireComment(statusSys As Integer) As Integer
        Return Caching.IsRequiredCommentForStatus(statusSys)
    End Function

    ''' <summary>
    ''' Places a button on the grid. Example: column 2, row 1, BWidth 99, BHeight 37.5 and spacings
    ''' 7 and 10 give x = 212 and y = 48 after rounding to Integer.
    ''' </summary>
    Private Sub AdjustButtonBounds(currentX As Integer, xStep As Integer, currentY As Integer, b As System.Windows.Forms.Button)
        Dim pos1 As Integer = Int(currentX Mod xStep) * (BWidth + statusBtnXSpacing)
        Dim t As Integer = currentY * (BHeight + statusBtnYSpacing)

        b.Bounds = New Rectangle(pos1, t, BWidth, BHeight)
    End Sub

    ''' <summary>
    ''' With a single page, the panel is sized to the rows in use. Each row has exactly one button
    ''' at X = 0, so 5 buttons in 3 columns give 2 rows and a height of 2 * (BHeight +
    ''' statusBtnYSpacing).
    ''' </summary>
    Private Sub AdjustButtonsPanelDimentions()
        If Not cmdNext.Visible Then
            Dim ctr As Integer = 0
            For x As Integer = 0 To panelStatusButtons.Controls.Count - 1
                If panelStatusButtons.Controls(x).Location.X = 0 Then
                    ctr = ctr + 1
                End If
            Next
            panelStatusButtons.Height = ctr * (BHeight + statusBtnYSpacing)
        End If
    End Sub

    ''' <summary>
    ''' Decodes the clicked button's Name and routes by mapped status. Guests without status buttons
    ''' go to GuestUpdateStatus. In, and unknown-returning-time statuses, post at once. Other
    ''' statuses open StatusDetail, and a button with no mapped status opens StatusSelection.
    ''' </summary>
    Private Sub StatusButtonClick(sender As Object, e As EventArgs)

        Try

            Dim StatusButton As Windows.Forms.Button = CType(sender, Windows.Forms.Button)
            strStatusClicked = StatusButton.Text
            ' The color becomes RRGGBB hex, so a button with R=255, G=0, B=0 gives "FF0000".
            strColorCode = $"{StatusButton.BackColor.R:X2}{StatusButton.BackColor.G:X2}{StatusButton.BackColor.B:X2}"
            ' The name starts with the caption, so removing Text.Length characters leaves
            ' "_status_flag_comment". After the split, index 1 is the status, 2 the Boolean and 3
            ' the comment flag.
            Dim strInfo As String() = StatusButton.Name.Substring(StatusButton.Text.Length).Split(CChar("_"))
            Dim strMappingStatusSys As String = strInfo(1)
            Dim blnUseUnknownReturningTime As Boolean = Boolean.Parse(strInfo(2))
            Dim isCustom As Boolean = False
            ' The fourth field is the comment flag written by LoadStatusButtons; a value of 1 is
            ' what is passed on to StatusDetail here.
            If strInfo.Length > 3 AndAlso Integer.Parse(strInfo(3)) = 1 Then
                isCustom = True
            End If


            If o.CurrentUser.Guest And g_GuestShowStatusButtons = False Then
                g_lngStatusSys = Integer.Parse(strMappingStatusSys)
                GuestUpdateStatus(StatusButton.Text)
            ElseIf strMappingStatusSys = g_lngInStatusSys.ToString Then
                UpdateStatus(g_lngInStatusSys)
            ElseIf blnUseUnknownReturningTime AndAlso strMappingStatusSys <> "" AndAlso Not isCustom Then
                UpdateStatus(CLng(strMappingStatusSys))
            ElseIf strMappingStatusSys = g_lngOutStatusSys.ToString Then
                g_lngStatusSys = g_lngOutStatusSys
                o.LoadForm.StatusDetail(isCustom)
            Else
                If strMappingStatusSys = "" Then
                    o.LoadForm.StatusSelection()
                Else
                    ' g_lngStatusSys tells StatusDetail which status is being set. An In status
                    ' still posts directly here.
                    g_lngStatusSys = Integer.Parse(strMappingStatusSys)

                    If g_lngStatusSys = g_lngInStatusSys Then
                        UpdateStatus(g_lngStatusSys)
                    Else
                        o.LoadForm.StatusDetail(isCustom)
                    End If
                End If
            End If

        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click

        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                ' No range check is needed: DisplayNextAndPreviousButtons, run inside
                ' LoadStatusButtons, disables next on the last page and previous on page 0.
                CurrentPage += 1

                LoadStatusButtons()
            Finally
                Cursor.Current = Cursors.Default
            End Try
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    Private Sub cmdPrevious_Click(sender As Object, e As EventArgs) Handles cmdPrevious.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                CurrentPage -= 1
                LoadStatusButtons()
            Finally
                Cursor.Current = Cursors.Default
            End Try
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Closes this form after asking for the logged-in form to load again with no argument, and
    ''' clears the global reference.
    ''' </summary>
    Private Sub cmdBack_Click(sender As Object, e As EventArgs)

        Try
            tmrAutoLogoff.Enabled = False
            o.LoadForm.LoggedIn(Nothing)
            Me.Close()
            LoggedInForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every custom button maps to the single g_lngCustomStatusSys. The form is disabled while
    ''' StatusDetail opens and re-enabled only when that status is not configured or an error
    ''' occurs.
    ''' </summary>
    Private Sub cmdCustomStatus_Click(sender As Object, e As EventArgs)

        Try
            Me.Enabled = False
            Dim strInfo As String() = CType(sender, Button).Name.Substring(CType(sender, Button).Text.Length).Split(CChar("_"))
            Dim strText As String = strInfo(1)
            Dim blnUseUnknownReturningTime As Boolean = Boolean.Parse(strInfo(2))
            Dim isCustom As Boolean = False
            If strInfo.Length > 3 AndAlso Integer.Parse(strInfo(3)) = 1 Then
                isCustom = True
            End If

            If (g_lngCustomStatusSys > 0) Then
                g_lngStatusSys = g_lngCustomStatusSys
                o.LoadForm.StatusDetail(isCustom)
            Else
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SorryYourCustomStatusButtonHasNotBeenConfiguredPleaseContactYourEIOBoardAdministrator, lblErrorMessage, True)
                lblErrorMessage.Visible = True
                Me.Enabled = True
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
            Me.Enabled = True
        End Try

    End Sub

    Private Sub cmdUnreadNotes_Click(sender As Object, e As EventArgs) Handles cmdUnreadNotes.Click
        Try
            ' Opening notes counts as activity, so the log-off countdown restarts.
            logOffCounter = g_AutoLogOffAfter
            o.LoadForm.ReadNotes()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdTimeRecords_Click(sender As Object, e As EventArgs) Handles cmdTimeRecords.Click
        Try
            ' Opening time records counts as activity, so the log-off countdown restarts.
            logOffCounter = g_AutoLogOffAfter
            o.LoadForm.ReviewTimeRecords()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Common exit used by the logoff button, the countdown, the quick-sign timer and the status
    ''' update paths.
    ''' </summary>
    Public Sub cmdLogoff_Click(sender As Object, e As EventArgs) Handles cmdLogoff.Click

        Try
            CloseAll()
            LoggedInForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fetches the unread-note count when none is cached yet or the cached one was already shown,
    ''' then writes it onto the notes button, for example "Notes(3)". UnreadNotesChecked is False
    ''' right after a fetch and True once shown, so every later call fetches again.
    ''' </summary>
    Public Sub GetNewNotes()

        Try
            Dim DSNewNotes As Data.DataSet

            If (o.CurrentUser.ContactNotesUnread Is Nothing OrElse o.CurrentUser.UnreadNotesChecked = True) Then
                g_strSQL = "EXEC eb_GetContactNotesUnread " & o.CurrentUser.ContactSys
                Dim arParams As New HelperLibrary.ArrayList(Of HelperLibrary.Item)
                arParams.Add(New HelperLibrary.Item("ContactSys", o.CurrentUser.ContactSys))
                DSNewNotes = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                ' A nonzero table count converts to True. An empty result is treated as a
                ' connection problem and only shown in the error label.
                If DSNewNotes.Tables.Count Then
                    o.CurrentUser.ContactNotesUnread = DSNewNotes.Tables(0)
                    o.CurrentUser.UnreadNotesChecked = False
                Else
                    lblErrorMessage.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.ConnectionInterruptionMessage)
                    lblErrorMessage.Visible = True
                End If
            End If

            If Not o.CurrentUser.ContactNotesUnread Is Nothing Then
                If o.CurrentUser.ContactNotesUnread.Rows.Count > 0 Then

                    If o.CurrentUser.ContactNotesUnread.Rows.Count > 0 Then

                        ' The first row's NoteCount is appended only when it is above zero;
                        ' otherwise the button keeps its plain localized text.
                        Dim NoteCountLabel As Integer = Integer.Parse(CStr(o.CurrentUser.ContactNotesUnread.Rows(0).Item("NoteCount")))
                        If NoteCountLabel > 0 Then
                            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Notes, cmdUnreadNotes, True)
                            cmdUnreadNotes.Text = $"{cmdUnreadNotes.Text}({NoteCountLabel})"
                        Else
                            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Notes, cmdUnreadNotes, True)
                        End If

                    Else
                        GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Notes, cmdUnreadNotes, True)

                    End If

                Else
                    GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Notes, cmdUnreadNotes, True)

                End If
                o.CurrentUser.UnreadNotesChecked = True
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the current-status, comment and last-updated labels. Offline it uses the values saved
    ''' on the current user. Online it fetches the status when none is cached, or always when staff
    ''' questions are on, so a status posted by the question flow shows up.
    ''' </summary>
    Public Sub LoadContactStatus()

        Try
            Dim DSContactStatus As Data.DataSet
            Dim dtmUpdated As DateTime

            If g_ConnectionInteruption Then
                lblCurrentStatus.Text = o.CurrentUser.StatusName
                If (o.CurrentUser.DateUpdated.HasValue) Then
                    lblLastUpdated.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.LastUpdatedOn) & " " & FormatDateTime(o.CurrentUser.DateUpdated.Value)
                End If
                lblStatusComment.Text = o.CurrentUser.LastComment
            Else
                If o.CurrentUser.ContactStatus Is Nothing OrElse g_StaffAskQuestions Then
                    DSContactStatus = o.DataAccess.LoadSQLFromWeb_Async("EXEC dbo.eb_GetContactStatus " + o.CurrentUser.ContactSys.ToString)
                    If DSContactStatus.Tables.Count Then
                        o.CurrentUser.ContactStatus = DSContactStatus.Tables(0)
                    End If
                End If

                If o.CurrentUser.ContactStatus IsNot Nothing AndAlso o.CurrentUser.ContactStatus.Rows.Count > 0 Then
                    lblCurrentStatus.Text = o.DataAccess.DBOStr(o.CurrentUser.ContactStatus.Rows(0).Item("Status"))
                    ' The fetched comment is also kept in g_strComment for the rest of the
                    ' program.
                    g_strComment = o.DataAccess.DBOStr(o.CurrentUser.ContactStatus.Rows(0).Item("Comment"))

                    If g_strComment <> "" Then
                        lblStatusComment.Text = g_strComment
                    Else
                        lblStatusComment.Text = ""
                    End If

                    Try
                        ' The update time passes through HelperFunctions.DateOffsetObj. If that
                        ' conversion fails, it is logged and the label is left blank.
                        dtmUpdated = CDate(HelperFunctions.DateOffsetObj(o.CurrentUser.ContactStatus.Rows(0).Item("DateUpdated"), False))
                        lblLastUpdated.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.LastUpdatedOn) & " " & FormatDateTime(dtmUpdated)
                    Catch ex As Exception
                        Log.WriteLine(ex)
                        lblLastUpdated.Text = ""
                    End Try
                Else
                    ' A guest with no status row is shown as Out with empty comment and time.
                    If o.CurrentUser.Guest Then
                        lblCurrentStatus.Text = "Out"
                        lblStatusComment.Text = ""
                        lblLastUpdated.Text = ""
                    End If
                End If
            End If


        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    Private Sub cmdIn_Click(sender As Object, e As EventArgs)
        Try
            UpdateStatus(g_lngInStatusSys)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds and runs the guest login statement for an In or Out action chosen by the caption. On
    ''' failure it looks up the server's recorded error. It ends by logging off, except when a
    ''' recorded error was found and shown.
    ''' </summary>
    Public Sub GuestUpdateStatus(strButtonText As String)

        Try
            Dim strSQL As String

            strSQL = "EXEC eb_GuestLogin" & vbTab

            ' The check ignores case, and any caption other than OUT counts as IN.
            If (UCase(strButtonText.ToString) = "OUT") Then
                strSQL = strSQL & "@Action = 'OUT', "
            Else
                strSQL = strSQL & "@Action = 'IN', "
            End If

            strSQL = strSQL & "@OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False) & ", "
            strSQL = strSQL & "@UserSys = " & o.DataAccess.DBInNum(o.CurrentUser.UserSys, False) & ", "
            strSQL = strSQL & "@ContactSys = " & o.DataAccess.DBInNum(o.CurrentUser.ContactSys, False)

            strSQL = strSQL & ", @CompanySys = " & o.DataAccess.DBInNum(o.CurrentUser.GuestCompanySys, False)

            ' A configured guest location wins; otherwise the guest's own status location is sent
            ' when above zero; otherwise no location parameter is sent.
            If g_GuestLocationOption > 0 Then
                strSQL = strSQL & ", @LocationSys = " & o.DataAccess.DBInNum(g_GuestLocationOption, False)
            Else
                If o.CurrentUser.StatusLocationSys > 0 Then
                    strSQL = strSQL & ", @LocationSys = " & o.DataAccess.DBInNum(o.CurrentUser.StatusLocationSys, False)
                End If
            End If


            If g_GuestGroupOption > 0 Then
                strSQL = strSQL & ", @GroupSys = " & o.DataAccess.DBIn(g_GuestGroupOption, False, False, False, False)
            End If

            strSQL = strSQL & ", @ToSeeContactSys = " & o.DataAccess.DBInNum(o.CurrentUser.GuestToSeeContactSys, False)
            strSQL = strSQL & ", @ToSeeGroupSys = " & o.DataAccess.DBInNum(o.CurrentUser.GuestToSeeGroupSys, False)
            strSQL = strSQL & ", @DeviceInfoSys = " & o.DataAccess.DBInNum(g_DeviceInfoSys, False)
            strSQL = strSQL & ", @StatusSys = " & o.DataAccess.DBInNum(g_lngStatusSys, False)

            'Param for connection loss recovery
            If (UCase(strButtonText.ToString) = "IN") Then
                strSQL = strSQL & ", @UsePreviousAnswers = 1"
            End If

            ' A failed run is looked up by its exact statement text. A returned row is shown as
            ' the cause; no row is treated as a lost connection.
            If Not o.DataAccess.ExecuteSQLFromWeb_Async(strSQL) Then
                Dim DSNewNotes As Data.DataSet
                DSNewNotes = o.DataAccess.LoadSQLFromWeb_Async("EXEC eb_Anomalies_GetBySQLString @SQLString = " & o.DataAccess.DBIn(strSQL, False, False, False, False))

                If (DSNewNotes IsNot Nothing AndAlso DSNewNotes.Tables.Count > 0) Then
                    Dim strErrorMessage As String
                    strErrorMessage = DSNewNotes.Tables(0).Rows(0).Item("ErrorMessage").ToString
                    Dim ex As Exception
                    ex = New Exception(strErrorMessage)
                    AdvMessageBox.Show(New Exception("Failed to update status", ex))
                    Me.Enabled = True
                    Exit Sub
                Else
                    lblErrorMessage.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.ConnectionInterruptionMessage)
                    lblErrorMessage.Visible = True
                End If

            End If


            LoadContactStatus()
            ' After an Out action, the last-updated label is overwritten with the local time in
            ' place of what LoadContactStatus set.
            If UCase(strButtonText.ToString) = "OUT" Then
                Try
                    lblLastUpdated.Text = "Last Updated: " & FormatDateTime(Now)
                Catch ex As Exception
                    Log.WriteLine(ex)
                    lblLastUpdated.Text = ""
                End Try
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
            Dim ex2 As Exception
            ex2 = New Exception("Failed to update status", ex)
            AdvMessageBox.Show(ex2)
            Me.Enabled = True
        End Try

        ' Runs after the Try, so it also runs after a caught exception; only the recorded-error
        ' Exit Sub skips it.
        tmrAutoLogoff.Enabled = False
        cmdLogoff_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Posts a status for the current user. It resolves the location, builds the comment and runs
    ''' eb_SetStatus. When staff questions will follow, it parks the values on the user instead. A
    ''' failure either shows the server's recorded error or switches to offline mode and caches the
    ''' update. Then it routes to questions, the quick-sign timer or log-off.
    ''' </summary>
    Public Sub UpdateStatus(ByVal lngStatusSys As Long, Optional ByVal strReturningDate As String = "NULL", Optional ByVal strReturningTime As String = "NULL", Optional ByVal strComment As String = "", Optional ByVal lngLocationSys As Long = 0, Optional ByVal lngAccountSys As Long = 0, Optional autoDetectStatusFields As Boolean = False)


        Cursor.Current = Cursors.WaitCursor

        Dim strSQL As New StringBuilder("")
        Dim intNotificationsWatch As Integer
        Dim blnHadChangeToLocalCache As Boolean = False

        Try

            ' A ContactSys of -1 is handled as an expired session: back to the main screen with a
            ' message, and nothing is posted.
            If o.CurrentUser.ContactSys = -1 Then
                tmrAutoLogoff.Enabled = False
                ShowDefaultMainScreen()
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.SessionExpired), "Session Expired", AdvMessageBoxIcon.Info)
                LoggedInForm = Nothing
                Exit Sub
            End If

            ' A location is filled in only when the caller gave none and prompting is on: either
            ' the last status location, the organization's location, or the selection setting used
            ' as a location number.
            If lngLocationSys = 0 AndAlso g_PromptLocationForStatusUpdate Then
                Select Case g_ShowLocationSelection
                    Case SelectionViewAction.LoadPreviousStatusLocation
                        If (o.CurrentUser.ContactStatus IsNot Nothing AndAlso o.CurrentUser.ContactStatus.Rows.Count > 0 AndAlso o.CurrentUser.ContactStatus.Columns.Contains("LocationSys")) Then
                            lngLocationSys = o.DataAccess.DBOLong(o.CurrentUser.ContactStatus.Rows(0).Item("LocationSys"))
                        End If
                    Case SelectionViewAction.LoadOrganizationLocation
                        lngLocationSys = o.CurrentUser.OrganizationLocationSys
                    Case Else
                        lngLocationSys = g_ShowLocationSelection
                End Select

                If o.CurrentUser.ShowLocationWithStatus OrElse o.CurrentUser.ShowLocationInStatusComment Then
                    If colAvailableLocations.Count = 0 Then
                        LoadAvailableLocations(Nothing)
                    End If
                    For x As Integer = 1 To colAvailableLocations.Count

                        If CType(colAvailableLocations.Item(x), Location).LocationSys = lngLocationSys Then
                            ' The location name is put in brackets before the comment and the
                            ' result trimmed, so "At lunch" becomes "[Reception] At lunch" and an
                            ' empty comment becomes "[Reception]".
                            strComment = Trim("[" & CType(colAvailableLocations.Item(x), Location).LocationName & "] " & strComment)

                            Exit For
                        End If
                    Next
                End If
            End If


            ' The returning date is added to the statement as given. The offline branch below
            ' trims single quotes from it and expects yyyyMMdd, a space, then a time.
            If strReturningDate = "NULL" OrElse strReturningDate = "" Then
                strReturningDate = "NULL"
            End If

            If strReturningTime = "NULL" OrElse strReturningTime = "" Then
                strReturningTime = "NULL"
            Else
                ' An empty time becomes the SQL literal NULL; any other time is formatted through
                ' DBIn.
                strReturningTime = o.DataAccess.DBIn(strReturningTime, False, False, False, False)
            End If

            ' g_strComment keeps the comment before the offline tag, the g_Comment suffix and the
            ' SQL formatting are added.
            g_strComment = strComment

            If g_ConnectionInteruption Then
                strComment += " (Offline Punch)"
            End If

            ' g_Comment is appended in parentheses: "At lunch" with "Desk 2" becomes "At lunch
            ' (Desk 2)", and an empty comment becomes " (Desk 2)".
            If Not String.IsNullOrEmpty(g_Comment) Then
                If strComment = "" Then
                    strComment = o.DataAccess.DBIn(" (" & g_Comment & ")", False, False, False, False)
                Else

                    strComment = o.DataAccess.DBIn(strComment & " (" & g_Comment & ")", False, False, False, False)
                End If
            Else
                strComment = o.DataAccess.DBIn(strComment, False, False, False, False)
            End If

            If o.CurrentUser.NotificationsDisabled Then
                intNotificationsWatch = 0
            Else
                intNotificationsWatch = 1
            End If

            ' When staff questions follow, no statement is built. The values are parked on the
            ' current user for the question flow, and the update counts as done, so the failure
            ' path is skipped.
            If Not CanLoadStaffQuestions(CInt(lngStatusSys)) Then

                strSQL = New StringBuilder("EXEC eb_SetStatus ")
                strSQL.Append("@ContactSys = ")
                strSQL.Append(o.CurrentUser.ContactSys)
                strSQL.Append(", ")
                strSQL.Append("@StatusSys = ")
                strSQL.Append(lngStatusSys)
                strSQL.Append(", ")
                strSQL.Append("@ReturningDate = ")
                strSQL.Append(strReturningDate)
                strSQL.Append(", ")
                strSQL.Append("@ReturningTime = ")
                strSQL.Append(strReturningTime)
                strSQL.Append(", ")
                strSQL.Append("@Comment = ")
                strSQL.Append(strComment)
                strSQL.Append(", ")
                strSQL.Append("@UserSys = ")
                ' A user number from frmLocked takes priority over the current user's; the session
                ' number falls back the same way and then to NULL.
                If frmLocked.UserSys > 0 Then
                    strSQL.Append(frmLocked.UserSys)
                Else
                    strSQL.Append(o.CurrentUser.UserSys)
                End If
                strSQL.Append(", ")
                strSQL.Append("@NotificationsWatch = ")
                strSQL.Append(intNotificationsWatch)
                strSQL.Append(", ")
                strSQL.Append("@SessionSys = ")
                If frmLocked.lngSessionSys > 0 Then
                    strSQL.Append(frmLocked.lngSessionSys)
                    strSQL.Append(", ")
                ElseIf o.CurrentUser.lngSessionSys > 0 Then
                    strSQL.Append(o.CurrentUser.lngSessionSys)
                    strSQL.Append(", ")
                Else
                    strSQL.Append("NULL, ")
                End If
                strSQL.Append("@LocationSys = ")
                strSQL.Append(lngLocationSys)
                strSQL.Append(", ")
                strSQL.Append("@AccountSys = ")
                strSQL.Append(lngAccountSys)
                strSQL.Append(", ")
                strSQL.Append("@Counter = ")
                strSQL.Append("0")

                If autoDetectStatusFields Then
                    strSQL.Append(", @AutoDetectStatusFields = 1")
                End If

                ' Offline, the statement is not run, so the success flag stays False and the
                ' failure path below caches the update.
                If Not g_ConnectionInteruption Then

                    blnHadChangeToLocalCache = o.DataAccess.ExecuteSQLFromWeb_Async(strSQL.ToString)
                End If

            Else
                blnHadChangeToLocalCache = True
                o.CurrentUser.StatusReturningDate = strReturningDate
                o.CurrentUser.StatusReturningTime = strReturningTime
                ' Removes the first and last character and collapses doubled quotes, so 'O''Brien'
                ' becomes O'Brien; the literal NULL becomes empty.
                o.CurrentUser.StatusComment = If(strComment = "NULL", "", Mid(strComment, 2, Len(strComment) - 2).Replace("''", "'"))
                o.CurrentUser.StatusintNotificationsDisabled = intNotificationsWatch
                o.CurrentUser.StatuslngLocationSys = lngLocationSys
                o.CurrentUser.StatuslngAccountSys = lngAccountSys

            End If

            ' A copy of the finished statement is kept for the error lookup and the offline cache
            ' before the builder is emptied.
            Dim strSqlStatementCompleted = strSQL.ToString

            strSQL.Remove(0, strSQL.Length)

            Dim OfflineUpdateSucceed As Boolean = False

            If Not blnHadChangeToLocalCache Then

                Dim ex As Exception
                Dim DSNewNotes As Data.DataSet = Nothing

                If Not g_ConnectionInteruption Then
                    DSNewNotes = o.DataAccess.LoadSQLFromWeb_Async("EXEC eb_Anomalies_GetBySQLString @SQLString = " + o.DataAccess.DBIn(strSqlStatementCompleted, False, False, False, False))
                End If

                ' A recorded server error is shown and the method stops there, leaving the user's
                ' status and the screen unchanged.
                If Not (DSNewNotes Is Nothing OrElse DSNewNotes.Tables.Count = 0) Then
                    Dim strErrorMessage As String
                    strErrorMessage = DSNewNotes.Tables(0).Rows(0).Item("ErrorMessage").ToString
                    ex = New Exception(strErrorMessage)
                    Cursor.Current = Cursors.Default
                    AdvMessageBox.Show(New Exception("Failed to update status", ex))
                    Me.Enabled = True
                    Exit Sub
                Else
                    ' No recorded error, or offline: the form switches into
                    ' connection-interruption mode for the rest of the session.
                    lblErrorMessage.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.ConnectionInterruptionMessage)
                    lblErrorMessage.Visible = True
                    g_ConnectionInteruption = True

                    Log.WriteLine($"[{DateTime.Now.ToString()}]Connection error: LoggedIn form eb_Anomalies_GetBySQLString returned nothing")
                    If (g_EnableOfflineCaching) Then
                        o.CurrentUser.StatusName = strStatusClicked
                        lblErrorMessage.Text &= ". " & GlobalMessages.GetText(GlobalMessages.LabelMessages.StatusUpdatesSaved) & "."
                        ' The cached statement gets the time the update was made, so it can be
                        ' replayed later with that time.
                        strSqlStatementCompleted &= ", @DateForOfflineUpdate = "
                        strSqlStatementCompleted &= o.DataAccess.DBInDate(daBoard.DateOffset(DateTime.Now, True))
                        daBoard.SaveStatusUpdate(strSqlStatementCompleted.ToString, True)

                        If strReturningDate <> "NULL" Then
                            strReturningDate = strReturningDate.Trim("'"c)
                            Dim parts = strReturningDate.Split(CChar(" "))
                            strReturningDate = parts(0)

                            ' The first part, with quotes removed, is parsed exactly as yyyyMMdd.
                            ' The second part is parsed as a time of day and added to that date.
                            g_dtmReturningDate = New Date?(Date.ParseExact(strReturningDate, "yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None))

                            Dim retTime As Date = Date.Parse(parts(1))
                            g_dtmReturningDate = g_dtmReturningDate.Value.Add(retTime.TimeOfDay)
                        End If

                        strComment = strComment.Trim("'"c)
                        daBoard.UpdateStatusInCache(o.CurrentUser.ContactSys, lngStatusSys, strStatusClicked, strComment, strColorCode, g_dtmReturningDate)
                        OfflineUpdateSucceed = True
                    End If
                End If
            End If


            ' The user's status number is updated even after an offline save, so the routing below
            ' sees the new status.
            o.CurrentUser.StatusSys = CInt(lngStatusSys)
            ' The local cache is updated here when the offline branch has not already done it,
            ' caching is enabled, and the startup form is set and is not the status board.
            If Not OfflineUpdateSucceed AndAlso g_StartUpForm <> Nothing AndAlso g_StartUpForm.ToLower <> "status board" AndAlso g_EnableOfflineCaching Then
                daBoard.UpdateStatusInCache(o.CurrentUser.ContactSys, lngStatusSys, strStatusClicked, strComment, strColorCode, g_dtmReturningDate)

            End If

            LoadContactStatus()

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            AdvMessageBox.Show(New Exception("Failed to update status", ex))
            Me.Enabled = True
            Exit Sub
        End Try

        ' Quick mode without questions lets tmrQuickSignInOut log off after the message delay.
        ' Otherwise, questions start with either the language picker or the background loader, and
        ' without questions the door access is checked and the user is logged off.
        If (g_QuickSignInOut AndAlso g_CardSwiped) Then
            If Not CanLoadStaffQuestions(o.CurrentUser.StatusSys) Then

                tmrQuickSignInOut.Start()
                MainScreenForm.CheckDoorAccess(False)

            Else
                If g_StaffShowLanguageSelect Then
                    ShowStaffLanguageSelect()
                Else
                    Me.UseWaitCursor = True
                    bwLoadStaffQuestions.RunWorkerAsync()
                End If
            End If
        Else
            If CanLoadStaffQuestions(o.CurrentUser.StatusSys) Then
                If g_StaffShowLanguageSelect Then
                    ShowStaffLanguageSelect()
                Else
                    Me.UseWaitCursor = True
                    bwLoadStaffQuestions.RunWorkerAsync()
                End If
            Else
                MainScreenForm.CheckDoorAccess(False)
                cmdLogoff_Click(Nothing, Nothing)
            End If
        End If
        ' Cleared so the next load is not treated as a card-swipe quick sign.
        g_CardSwiped = False
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Staff questions apply only when they are enabled with a profile, the user is not a guest,
    ''' and either every status qualifies or this one is an In status. The -200 set for blocked
    ''' groups is always rejected.
    ''' </summary>
    Public Function CanLoadStaffQuestions(statusSys As Integer) As Boolean
        If statusSys = -200 Then Return False
        Return (g_StaffAskQuestions AndAlso g_StaffQuestionProfile > 0 AndAlso (Not g_StaffOnlyAskForInStatuses OrElse IsThisAnInStatus(statusSys)) AndAlso Not o.CurrentUser.Guest)

    End Function

    ''' <summary>
    ''' Loads the status list when it is empty, then decides by the first entry with this number:
    ''' True only when its type name is "In". An unknown number gives False.
    ''' </summary>
    Private Function IsThisAnInStatus(statusSys As Integer) As Boolean
        If (colAvailableStatuses Is Nothing OrElse colAvailableStatuses.Count = 0) Then LoadAvailableStatuses(Nothing)

        For Each status As BasicData.BDStatus In colAvailableStatuses
            If (status.StatusSys = statusSys) Then
                If (status.StatusTypeName = "In") Then Return True
                Return False
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Starts the staff-question loader in the background with the wait cursor; the completion
    ''' handler turns the cursor off.
    ''' </summary>
    Public Sub LoadStaffQuestions()
        Me.UseWaitCursor = True
        bwLoadStaffQuestions.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Closes each child form that is open with CloseMyself(200) and clears its global reference,
    ''' even if closing throws, so later code does not touch a half-closed form.
    ''' </summary>
    Private Sub CloseOtherForms()
        If Not StatusDetailForm Is Nothing Then
            Try
                StatusDetailForm.CloseMyself(200)
                StatusDetailForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
                StatusDetailForm = Nothing
            End Try

        End If

        If Not StatusSelectionForm Is Nothing Then
            Try
                StatusSelectionForm.CloseMyself(200)
                StatusSelectionForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
                StatusSelectionForm = Nothing
            End Try

        End If

        If Not NoteForm Is Nothing Then
            Try
                NoteForm.CloseMyself(200)
                NoteForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
                NoteForm = Nothing
            End Try

        End If

        If Not ReadNotesForm Is Nothing Then
            Try
                ReadNotesForm.CloseMyself(200)
                ReadNotesForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
                ReadNotesForm = Nothing
            End Try

        End If

        If Not KeyboardForm Is Nothing Then
            Try
                KeyboardForm.CloseMyself(200)
                KeyboardForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
                KeyboardForm = Nothing
            End Try

        End If

        If Not ReviewTimeRecordsForm Is Nothing Then
            Try
                ReviewTimeRecordsForm.CloseMyself(200)
                ReviewTimeRecordsForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
                ReviewTimeRecordsForm = Nothing
            End Try
        End If

        If Not StatusHistoryReviewForm Is Nothing Then
            Try
                StatusHistoryReviewForm.CloseMyself(200)
                StatusHistoryReviewForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
                StatusHistoryReviewForm = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Ends the session: the timers are stopped first so no tick can start a second log-off while
    ''' closing. Then it calls LogOff(True), closes the visible login form and child forms, takes
    ''' the end-of-login webcam picture and shows the main screen.
    ''' </summary>
    Public Sub CloseAll()
        Try
            Log.WriteLine("BEGIN frmLoggedIn.CloseAll")

            Cursor.Current = Cursors.WaitCursor

            tmrAutoLogoff.Enabled = False
            tmrErrorMessage.Enabled = False
            tmrQuickSignInOut.Enabled = False

            LogOff(True)

            If EmployeeLoginForm IsNot Nothing AndAlso Not EmployeeLoginForm.IsDisposed AndAlso EmployeeLoginForm.Visible Then
                EmployeeLoginForm.Close()
                EmployeeLoginForm = Nothing
            End If


            CloseOtherForms()

            If WebcamInBackgroundForm IsNot Nothing Then
                WebcamInBackgroundForm.takePictureIfApplicable(frmWebcamInBackground.LoginState.LoginEnd)
            End If

            ShowDefaultMainScreen(False, False, Me, True)
            LoggedInForm = Nothing

            Cursor.Current = Cursors.Default

            Log.WriteLine("END frmLoggedIn.CloseAll")

        Catch ex As Exception
            Log.WriteLine(ex)
            Log.WriteLine("END frmLoggedIn.CloseAll")
        End Try
    End Sub

    Private Function GetStartUpForm() As Form
        If g_StartUpForm <> Nothing AndAlso g_StartUpForm IsNot "" Then
            If g_StartUpForm.ToLower = "main" Then
                Return MainScreenForm

            ElseIf g_StartUpForm.ToLower = "employee login" Then
                Return EmployeeLoginForm

            ElseIf (g_StartUpForm.ToLower = "guest login" OrElse g_StartUpForm.ToLower = "visitor login") AndAlso g_GuestLoginEnabled Then
                Return GuestLoginForm

            ElseIf g_StartUpForm.ToLower = "status board" AndAlso g_EnableStatusView Then
                Return StatusBoardForm

            ElseIf g_StartUpForm.ToLower = "resource availability" AndAlso g_MeetingRoomDisplayEnabled Then
                Return MeetingRoomDisplayForm

            Else
                Return MainScreenForm
            End If
        Else
            Return MainScreenForm
        End If

    End Function

    ''' <summary>
    ''' Counts down one second, mirrors the count on any open child form, and logs off at zero. The
    ''' timer is turned off before logging off so it cannot fire again.
    ''' </summary>
    Private Sub tmrAutoLogoff_Tick(sender As Object, e As EventArgs) Handles tmrAutoLogoff.Tick
        Try

            logOffCounter -= 1

            lblCounter.Text = logOffCounter.ToString

            If Not StatusDetailForm Is Nothing Then
                StatusDetailForm.SetCounterLabelText(logOffCounter.ToString)
            End If

            If Not StatusSelectionForm Is Nothing Then
                StatusSelectionForm.SetCounterLabelText(logOffCounter.ToString)
            End If

            If Not ReadNotesForm Is Nothing Then
                ReadNotesForm.SetCounterLabelText(logOffCounter.ToString)
            End If

            If Not NoteForm Is Nothing Then
                NoteForm.SetCounterLabelText(logOffCounter.ToString)
            End If

            If Not ReviewTimeRecordsForm Is Nothing Then
                ReviewTimeRecordsForm.SetCounterLabelText(logOffCounter.ToString)
            End If

            If Not StatusHistoryReviewForm Is Nothing Then
                StatusHistoryReviewForm.SetCounterLabelText(logOffCounter.ToString)
            End If

            If logOffCounter = 0 Then
                tmrAutoLogoff.Enabled = False

                cmdLogoff_Click(sender, e)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Pauses the countdown while the locked screen is up and resumes it only if it was running
    ''' before, so a stopped countdown stays stopped.
    ''' </summary>
    Public Overrides Function ShowLockedScreen() As DialogResult
        Dim tmrState As Boolean = tmrAutoLogoff.Enabled
        Dim result As DialogResult
        Try
            If (tmrState) Then tmrAutoLogoff.Enabled = False
            result = MyBase.ShowLockedScreen()
        Finally
            If (tmrState) Then tmrAutoLogoff.Enabled = True
        End Try
        Return result
    End Function

    ''' <summary>
    ''' One-shot: hides the error label and turns the timer off on its first tick.
    ''' </summary>
    Private Sub tmrErrorMessage_Tick(sender As Object, e As EventArgs) Handles tmrErrorMessage.Tick
        Try
            tmrErrorMessage.Enabled = False
            lblErrorMessage.Visible = False
        Catch ex As Exception
            Log.WriteLine(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Each tick adds 200 ms. With g_QuickMessageDelay at 1000, the fifth tick (1000 &gt; 999)
    ''' either starts staff questions or logs off.
    ''' </summary>
    Private Sub tmrQuickSignInOut_Tick(sender As Object, e As EventArgs) Handles tmrQuickSignInOut.Tick
        quickSignInTicks += 1

        If (quickSignInTicks * 200 > g_QuickMessageDelay - 1) Then
            If (CanLoadStaffQuestions(o.CurrentUser.StatusSys)) Then
                tmrQuickSignInOut.Stop()
                If g_StaffShowLanguageSelect Then
                    ShowStaffLanguageSelect()
                Else
                    Me.UseWaitCursor = True
                    bwLoadStaffQuestions.RunWorkerAsync()
                End If
            Else
                cmdLogoff_Click(Nothing, Nothing)
            End If
        Else
            ' When another user is already queued, after at least two ticks the current user is
            ' logged off early, unless questions are due.
            If (MainScreenForm.UserIdQueue.Count > 0 AndAlso quickSignInTicks > 1 AndAlso Not CanLoadStaffQuestions(o.CurrentUser.StatusSys)) Then
                cmdLogoff_Click(Nothing, Nothing)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Runs on a worker thread, so it must not touch controls; all UI work happens in the
    ''' completion handler.
    ''' </summary>
    Private Sub bwLoadStaffQuestions_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadStaffQuestions.DoWork
        o.LoadForm.LoadStaffLoginQuestions()
    End Sub

    ''' <summary>
    ''' Handles the end of the question load on the UI thread. A lost connection switches to offline
    ''' mode and returns to the main screen. Other errors are shown and end in log-off. With
    ''' questions loaded, child forms close, the next step opens and label printing starts unless it
    ''' is already running.
    ''' </summary>
    Private Sub bwLoadStaffQuestions_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadStaffQuestions.RunWorkerCompleted
        Try
            If (Me.IsDisposed) Then Exit Sub
            If (Me.InvokeRequired) Then
                ' The handler re-posts itself to the form's thread, so the control changes below
                ' always run there.
                BeginInvoke(New RunWorkerCompletedEventHandler(AddressOf bwLoadStaffQuestions_RunWorkerCompleted), sender, e)
                Exit Sub
            End If
            Me.UseWaitCursor = False
            If (e.Error IsNot Nothing) Then
                Log.WriteLine(e.Error)

                If (DAEIOBoard.DABoard.IsConnectionLostException(e.Error)) Then
                    g_ConnectionInteruption = True
                    Log.WriteLine($"[{DateTime.Now.ToString()}]Connection error: StaffLogin LoadStaffQuestions returned nothing")
                    ' Arms the offline-cache check timer once, after g_CheckConnectionInterval;
                    ' the period of -1 stops it from repeating.
                    MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
                    ShowDefaultMainScreen(False, False, Me, False)
                    Exit Sub
                End If

                AdvMessageBox.Show(e.Error)


                ' The stored data-access exception is cleared after being shown, so it is not
                ' reported again.
                o.DataAccess.exFromLoadSQL = Nothing
                cmdLogoff_Click(Nothing, Nothing)
                Exit Sub
            End If

            ' With no questions returned, nothing follows and the form stays as it is.
            If (g_BDGuestLoginQuestions Is Nothing OrElse g_BDGuestLoginQuestions.Count = 0) Then Exit Sub

            If (e.Cancelled) Then
                Exit Sub
            End If

            CloseOtherForms()

            o.LoadForm.GuestNextButton(Me)
            GuestLoginForm = Nothing
            If Not MainScreenForm.bwPrintLabel.IsBusy Then
                MainScreenForm.bwPrintLabel.RunWorkerAsync()
            End If

        Catch ex As Exception
            Log.WriteLine(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Sends a HEAD request with a 1.2-second timeout and reports True when any response arrives. A
    ''' WebException, which includes error status codes and timeouts, gives False. Other exceptions
    ''' reach the caller.
    ''' </summary>
    Public Function URLExists(url As String) As Boolean
        Dim bExists As Boolean = False
        Dim request As System.Net.WebRequest = Net.WebRequest.Create(url)
        request.Timeout = 1200
        request.Method = "HEAD"

        Dim response As System.Net.HttpWebResponse = Nothing

        Try

            response = request.GetResponse
            bExists = True

        Catch ex As System.Net.WebException
            Log.WriteLine(ex, False)

        Finally

            If (response IsNot Nothing) Then
                response.Close()
            End If

        End Try

        Return bExists

    End Function
    ''' <summary>
    ''' Shows the staff language picker before the questions.
    ''' </summary>
    Public Sub ShowStaffLanguageSelect()
        o.LoadForm.LanguageSelect()
    End Sub

    ''' <summary>
    ''' Stacks the name, status and last-updated labels to the right of the picture, with the
    ''' last-updated label bottom-aligned to the picture, then places the comment and panel. A
    ''' screen 1080 pixels tall gives 1080 / 240 = 4.5 and uses fixed positions instead.
    ''' </summary>
    Private Sub SetControlLocation()

        Dim heightRatio As Double = Screen.PrimaryScreen.Bounds.Height / 240
        Dim widthRatio As Double = Screen.PrimaryScreen.Bounds.Width / 320
        Dim newLeft As Integer = leftMargin
        If g_ShowUserPicture AndAlso pictureBoxContactImage.Width > 0 Then
            ' Example: a 73-pixel picture on a 1920-wide screen (ratio 6) moves the labels to 21 +
            ' 73 + 60 = 154.
            newLeft = newLeft + (pictureBoxContactImage.Width + 10 * widthRatio)
        End If
        If heightRatio = 4.5 Then
            lblName.Location = New Drawing.Point(newLeft, 140)
            lblStatusTitle.Location = New Drawing.Point(newLeft, 230)
            lblCurrentStatus.Location = New Drawing.Point(lblStatusTitle.Left + lblStatusTitle.Width, lblStatusTitle.Top)
            lblLastUpdated.Location = New Drawing.Point(newLeft, 320)
        Else

            lblLastUpdated.Location = New Drawing.Point(newLeft, pictureBoxContactImage.Bottom - lblLastUpdated.Height)
            lblStatusTitle.Location = New Drawing.Point(newLeft, lblLastUpdated.Top - lblStatusTitle.Height)
            lblCurrentStatus.Location = New Drawing.Point(lblStatusTitle.Left + lblStatusTitle.Width, lblStatusTitle.Top)
            lblName.Location = New Drawing.Point(newLeft, lblStatusTitle.Top - lblName.Height)

        End If
        SetCommentAndStatusButtonPanel()
    End Sub

    ''' <summary>
    ''' Spreads the free height between the picture or label block and the logoff button over the
    ''' comment and the button panel. When they do not fit, everything is packed tightly and the
    ''' footer buttons move down one margin.
    ''' </summary>
    Public Sub SetCommentAndStatusButtonPanel()

        Dim height As Integer
        Dim panelTopPos As Integer
        ' The lower of the picture bottom and the last-updated label bottom is where the free
        ' space starts.
        Dim totalBottomUsed As Integer = Int(Math.Max(pictureBoxContactImage.Bottom, lblLastUpdated.Bottom))
        panelTopPos = cmdLogoff.Top() - totalBottomUsed
        If (g_ShowCommentInLoggedInForm AndAlso Not String.IsNullOrWhiteSpace(lblStatusComment.Text)) Then
            'Comment prevail for now
            height = panelTopPos - lblStatusComment.Height - panelStatusButtons.Height() - cmdNext.Height()

            If (height < 0) Then
                lblCommentTitle.Location = New Point(leftMargin, totalBottomUsed)
                lblStatusComment.Location = New Point(lblCommentTitle.Right, lblCommentTitle.Top)

                panelStatusButtons.Location = New Point(leftMargin, lblStatusComment.Bottom)
                cmdNext.Location = New Point(cmdNext.Left, panelStatusButtons.Bottom)
                cmdPrevious.Location = New Point(cmdPrevious.Left, panelStatusButtons.Bottom)
                cmdLogoff.Location = New Point(cmdLogoff.Left, cmdLogoff.Top + topMargin)
                cmdTimeRecords.Location = New Point(cmdTimeRecords.Left, cmdLogoff.Top)
                cmdUnreadNotes.Location = New Point(cmdUnreadNotes.Left, cmdLogoff.Top)
            Else
                If (Not cmdNext.Visible) Then height += cmdNext.Height
                lblCommentTitle.Location = New Point(leftMargin, totalBottomUsed + CInt(height / 3))
                lblStatusComment.Location = New Point(lblCommentTitle.Right, lblCommentTitle.Top)

                panelStatusButtons.Location = New Point(leftMargin, CInt(lblStatusComment.Bottom + (height / 3)))
                cmdNext.Location = New Point(cmdNext.Left, panelStatusButtons.Bottom)
                cmdPrevious.Location = New Point(cmdPrevious.Left, panelStatusButtons.Bottom)
            End If
        Else
            lblCommentTitle.Visible = False
            ' Without a comment, half of what remains goes above the panel, centering it in the
            ' free space.
            height = panelTopPos - panelStatusButtons.Height() - cmdNext.Height()
            If (height < 0) Then
                panelStatusButtons.Location = New Point(leftMargin, totalBottomUsed)
                cmdNext.Location = New Point(cmdNext.Left, panelStatusButtons.Bottom)
                cmdPrevious.Location = New Point(cmdPrevious.Left, panelStatusButtons.Bottom)
                cmdLogoff.Location = New Point(cmdLogoff.Left, cmdLogoff.Top + topMargin)
                cmdTimeRecords.Location = New Point(cmdTimeRecords.Left, cmdLogoff.Top)
                cmdUnreadNotes.Location = New Point(cmdUnreadNotes.Left, cmdLogoff.Top)
            Else
                panelStatusButtons.Location = New Point(leftMargin, CInt(totalBottomUsed + (height / 2)))
                cmdNext.Location = New Point(cmdNext.Location.X, panelStatusButtons.Bottom)
                cmdPrevious.Location = New Point(cmdPrevious.Location.X, panelStatusButtons.Bottom)
            End If
        End If

        ' When the arrows are hidden their height is added back and the panel is centered again in
        ' the larger space.
        If (Not g_ShowCommentInLoggedInForm OrElse Not lblCommentTitle.Visible) Then
            If (Not cmdNext.Visible) Then
                height += cmdNext.Height
                panelStatusButtons.Top = CInt(totalBottomUsed + (height / 2))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds how many buttons fit per row and column by repeatedly subtracting button size plus
    ''' spacing from the panel size, then widens BWidth so the columns fill the row. Example with
    ''' the unscaled defaults: 320 wide and 104.6 per button gives xStep 3 and BWidth 99; 70 high
    ''' and 47.5 per row gives yStep 1.
    ''' </summary>
    Private Sub AdjustStatusButtonSize()
        xStep = 1
        Dim l As Integer = PWidth - ((BWidth) + (statusBtnXSpacing))
        While l >= 0
            l = l - ((BWidth) + (statusBtnXSpacing))
            If l >= 0 Then xStep = xStep + 1
        End While

        yStep = 1
        Dim t As Integer = PHeight - (BHeight + statusBtnYSpacing)
        While t >= 0
            t = t - (BHeight + statusBtnYSpacing)
            If t >= 0 Then yStep = yStep + 1
        End While

        BWidth = Int(BWidth + ((PWidth - (xStep * ((BWidth) + (statusBtnXSpacing)))) / xStep))

        ' When there are at least as many buttons as columns, the spacing is also shared out: 99 +
        ' 7 / 3 gives about 101.3.
        If xStep <= DSButtons.Rows.Count Then
            BWidth = BWidth + CDbl(statusBtnXSpacing) / CDbl(xStep)
        End If
    End Sub

    ''' <summary>
    ''' Sets the arrow state for CurrentPage. Example: 6 buttons per page and 14 rows give next
    ''' enabled with previous shown but disabled on page 0, both enabled on page 1 (12 &lt; 14), and
    ''' next disabled on page 2. A disabled arrow gets its saved color at alpha 153 of 255.
    ''' </summary>
    Private Sub DisplayNextAndPreviousButtons()
        Dim backAlpha As Integer = 153
        Dim itemCount As Integer = DSButtons.Rows.Count()

        If CurrentPage = 0 AndAlso xStep * yStep < itemCount Then
            cmdNext.Visible = True
            cmdNext.Enabled = True
            cmdNext.BackColor = NextButtonColor

            cmdPrevious.Visible = True
            cmdPrevious.Enabled = False
            cmdPrevious.BackColor = System.Drawing.Color.FromArgb(backAlpha, backButtonColor)
        ElseIf CurrentPage > 0 AndAlso ((CurrentPage + 1) * xStep * yStep) < itemCount Then
            cmdNext.Enabled = True
            cmdNext.BackColor = NextButtonColor

            cmdPrevious.Enabled = True
            cmdPrevious.BackColor = backButtonColor
        Else
            cmdNext.Enabled = False
            cmdNext.BackColor = System.Drawing.Color.FromArgb(backAlpha, NextButtonColor)

            cmdPrevious.Enabled = True
            cmdPrevious.BackColor = backButtonColor
        End If
    End Sub

    ''' <summary>
    ''' An image that fits inside the box sets the box to the image's own size, so it is never
    ''' enlarged. A larger image keeps the box size and fits its aspect ratio inside it.
    ''' </summary>
    Private Sub UpdatePictureBoxSize(userImage As Image)
        Dim width As Double = CDbl(userImage.Width)
        Dim height As Double = CDbl(userImage.Height)
        Dim ratio As Double = width / height

        If (width <= pictureBoxContactImage.Width AndAlso height <= pictureBoxContactImage.Height) Then
            pictureBoxContactImage.Width = CInt(width)
            pictureBoxContactImage.Height = CInt(height)
        Else
            AdjustPictureBoxSize(ratio)
        End If

    End Sub
    ''' <summary>
    ''' Turns off auto-size and sets the label to the measured size of its current text, so
    ''' SetControlLocation can stack labels by their real heights. Labels must already have their
    ''' final text and font.
    ''' </summary>
    Private Sub ConfigureLabel(lbl As Label)
        lbl.AutoSize = False
        lbl.FlatStyle = FlatStyle.System
        Dim size As Size = TextRenderer.MeasureText(lbl.Text, lbl.Font)
        lbl.Width = size.Width
        lbl.Height = size.Height
        lbl.TextAlign = ContentAlignment.MiddleLeft
    End Sub

    ''' <summary>
    ''' The comment labels are not included; LocateControls sets their widths instead.
    ''' </summary>
    Private Sub SetupLabels()
        ConfigureLabel(lblName)
        ConfigureLabel(lblStatusTitle)
        ConfigureLabel(lblCurrentStatus)

        ConfigureLabel(lblLastUpdated)
    End Sub


End Class
