Imports HelperLibrary
Imports System.ComponentModel
Imports AxWMPLib
Imports WMPLib
Imports System.IO
Imports DAEIOBoard.BasicData
Imports ElreVex.GlobalMessages

Public Class frmGuestQuestionVideo

    Private saveAnswer As Boolean = True
    Private videoHasBeenWatched As Boolean = False

    Private Sub cmdBack_Click(sender As Object, e As EventArgs) Handles cmdBack.Click
        Try
            Main.o.LoadForm.GuestBackButton(False, Me)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        Try

            If Question.ExtendedProperties.GetValue(Of Boolean)(DAEIOBoard.ExtendedProperties.vr_RequireToWatchWholeVideo) Then
                If Not videoHasBeenWatched Then
                    ApplySettings(LabelMessages.GuestVideoMustWatchWholeVideo, lblError, True)
                    Exit Sub
                End If
            End If


            If saveAnswer Then
                SaveAnswerInMemory()
            End If

            Main.o.LoadForm.GuestNextButton(Me)

        Catch ex As Exception
            Main.Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SaveAnswerInMemory()
        Dim dr = Me.CurrentAnswer
        Dim isUpdate As Boolean = (dr IsNot Nothing)

        If dr Is Nothing Then
            dr = g_GuestQuestionAnswers.NewRow()
        End If

        dr("QuestionAnswerSys") = 0
        dr("QuestionSys") = Me.QuestionSys
        dr("GuestLogSys") = 0
        dr("QuestionText") = Me.QuestionText
        dr("Answer") = Path.GetFileName(wmpVideo.URL)
        dr("CustomColumnValueToDBType") = Path.GetFileName(wmpVideo.URL)
        dr("IsSystem") = Me.IsSystemQuestion
        dr("CustomColumnSys") = Me.CustomColumnSys
        dr("MappedColumnName") = Me.MappedColumnName

        If Not isUpdate Then
            g_GuestQuestionAnswers.Rows.Add(dr)
        End If

        'This is a GUI only variable used to track when the video was last watched.
        'So this may actually reset the timer enabling the time to be met again, however it would not be noticed by the user.
        Main.g_GuestVideoLastTimeWatched = Date.Now

    End Sub

    Private Sub frmGuestQuestionVideo_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If cmdNext.Enabled Then cmdNext.Focus()
    End Sub

    Private Sub frmGuestQuestionVideo_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If wmpVideo IsNot Nothing AndAlso Not wmpVideo.IsDisposed Then
                wmpVideo.Dispose()
                wmpVideo = Nothing
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestQuestionVideo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            DoubleBuffered = True
            Main.globalClass.ResizeFormControls(Me, 16.0F)
            Dim vertScrollBarWidth = System.Windows.Forms.SystemInformation.VerticalScrollBarWidth
            tblPanelQuestionText.Padding = New Padding(0, 0, vertScrollBarWidth, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False 'disable horizontal scroll bar
            tblPanelQuestionText.HorizontalScroll.Visible = False
            lblQuestionText.MaximumSize = New Size(tblPanelQuestionText.Width - vertScrollBarWidth, 0)
            lblQuestionText.TextAlign = QuestionTextAlignment
            lblQuestionText.Text = InsertNewLine(QuestionText)
            lblError.ResetText()

            InitializeVideoPlayer()
            SetupSkipOption()

            ApplySettings(ButtonMessages.GuestVideoNext, cmdNext, True)
            ApplySettings(ButtonMessages.GuestVideoBack, cmdBack, True)
            ApplySettings(LabelMessages.VisitorQuestionLabel, lblQuestionText, False)

            Main.o.LoadForm.MainBackground(Me)

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' This will initialize the video player based on the extended property on the question for uiMode and whether the
    ''' user has already watched the video.
    ''' </summary>
    Private Sub InitializeVideoPlayer()
        wmpVideo.Location = New Point(10, tblPanelQuestionText.Location.Y + tblPanelQuestionText.Height + 5)
        wmpVideo.Size = New Size(Me.Width - 20, lblSkipIfAlreadyWatched.Location.Y - (tblPanelQuestionText.Location.Y + tblPanelQuestionText.Height + 10))

        WmpFullControlModeEnabled = Question.ExtendedProperties.GetValue(Of Boolean)(DAEIOBoard.ExtendedProperties.vr_VideoViewerDisplaysAllControls)

        Dim currentRow As DataRow = CurrentAnswer
        Dim alreadyWatched = currentRow IsNot Nothing AndAlso Not IsDBNull(currentRow("QuestionText"))
        wmpVideo.URL = Question.DefaultValue

        If Not Question.ExtendedProperties.GetValue(Of Boolean)(DAEIOBoard.ExtendedProperties.vr_UserCanControlPlaybackAfterWatchingVideo) _
            OrElse alreadyWatched Then
            wmpVideo.Ctlcontrols.stop()
            WmpFullControlModeEnabled = True
        End If
        If alreadyWatched Then
            videoHasBeenWatched = True
        End If
    End Sub


    ''' <summary>
    ''' Gets or sets the value to set the UI to full mode or none (no controls).
    ''' Setting this to true will set it to full mode which shows controls.
    ''' Getting this will return true if the UI mode in the windows media player control is set to full.
    ''' </summary>
    Public Property WmpFullControlModeEnabled As Boolean
        Get
            Return (wmpVideo.uiMode = "full")
        End Get
        Set(value As Boolean)
            If value Then
                'this will show the playback controls (i.e. play, pause buttons)
                'in earlier versions (10cs and prior) this would cause backgound to turn black - because in kiosk mode it doesn't show the control area
                'but that was upgraded so its not a problem.
                wmpVideo.uiMode = "full"
                wmpVideo.enableContextMenu = True
            Else
                wmpVideo.uiMode = "none" 'doesn't show ANY controls including those when mouse moves over video.
                wmpVideo.enableContextMenu = False 'eliminates the right click which has pause and stop.
            End If
        End Set
    End Property

    Private Sub wmpVideo_MediaError(sender As Object, e As _WMPOCXEvents_MediaErrorEvent) Handles wmpVideo.MediaError
        Try

            Dim wmpm As IWMPMedia2 = e.pMediaObject 'WindowsMediaPlayer Media object
            Dim errorLoading As String = "The video file is invalid."

            If wmpm.Error IsNot Nothing Then
                errorLoading = wmpm.Error.errorDescription
            End If

            If String.IsNullOrWhiteSpace(wmpm.sourceURL) Then
                errorLoading += " Filename cannot be blank."
            ElseIf Not File.Exists(wmpm.sourceURL) Then
                errorLoading += $" File is missing.{vbCrLf}{wmpm.sourceURL}"
            End If

            Main.Log.WriteLine($"Error playing video in frmGuestQuestionVideo. The file may be missing.{vbCrLf}Video File Location: {wmpm.sourceURL}{vbCrLf}Error: {errorLoading}")
            AdvMessageBox.Show(errorLoading, "Error Opening Video", AdvMessageBoxIcon.Error)

        Catch icEx As InvalidCastException
            Main.Log.WriteLine("Error loading Media Object in frmGuestQuestionVideo.")
            Main.Log.WriteLine(icEx)
            AdvMessageBox.Show(icEx, "Video player error.", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub wmpVideo_PlayStateChange(sender As Object, e As _WMPOCXEvents_PlayStateChangeEvent) Handles wmpVideo.PlayStateChange
        Try
            'Media ended
            If e.newState = 8 Then

                videoHasBeenWatched = True
                'Show the controls when the user is finished watching a video (this makes the user think they can progress forward on the form).
                'A user that watches the video sometimes has a difficult time in knowing where to click next.
                WmpFullControlModeEnabled = True

                'If the video ends it exits full screen, otherwise the user cannot easily change that given the size of screen and if they can't get back they have to cancel out of the form.
                wmpVideo.fullScreen = False

                lblError.ResetText()
                ResetTimer()
                StartTimer()

                If Question.ExtendedProperties.GetValue(Of Boolean)(DAEIOBoard.ExtendedProperties.vr_AutomaticallyContinueAfterWatchingVideo) Then
                    cmdNext_Click(Me, EventArgs.Empty)
                End If

                'Playing
            ElseIf e.newState = 3 Then
                wmpVideo.fullScreen = Question.ExtendedProperties.GetValue(Of Boolean)(DAEIOBoard.ExtendedProperties.vr_StartVideoInFullScreen)
                StopTimer()
                'Paused
            ElseIf e.newState = 2 Then
                If Not WmpFullControlModeEnabled Then
                    wmpVideo.Ctlcontrols.play()
                    StopTimer()
                Else
                    StartTimer()
                End If

                'Stopped
            ElseIf e.newState = 1 Then
                StartTimer()
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Public Shared Function CheckAlreadyWatched(q As BDQuestion) As Boolean

        Dim sqlSignatures = "EXEC eb_CheckGuestQuestionHasBeenAnswered "
        sqlSignatures += "@ContactSys = " + Main.o.DataAccess.DBInNum(Main.o.CurrentUser.ContactSys, False)
        sqlSignatures += ", @CustomColumnSys = " + Main.o.DataAccess.DBInNum(q.CustomColumnSys, False)

        Dim dsGuestVideo = Main.daBoard.LoadSQL(sqlSignatures, True)

        If dsGuestVideo IsNot Nothing AndAlso dsGuestVideo.Tables.Count > 0 AndAlso dsGuestVideo.Tables(0).Rows.Count > 0 Then
            Dim drGuestVideo = dsGuestVideo.Tables(0).Rows(0)
            Dim fileName As String = System.IO.Path.GetFileName(q.DefaultValue)
            Dim amountOfTime As DateTime = DateTime.Now.AddDays(-q.ExtendedProperties.GetValue(Of Integer)(DAEIOBoard.ExtendedProperties.vr_SkipIfVideoViewedWithinDate_Days))
            Dim timeLastWatched As DateTime = DateTime.Parse(drGuestVideo("SignInTime").ToString)

            'This will not skip the video if the GuestLog.Session is older than the amount of time setup on the extended property of the question.
            'If the video name is not consistent with the last time the admin guest has watched the video then it will not skip.

            If drGuestVideo("Answer").ToString <> fileName Then
                Return False
            End If
            If timeLastWatched < amountOfTime Then
                Return False
            End If
            Return True
        End If
        Return False
    End Function

    Private Sub lblSkipIfAlreadyWatched_Click(sender As Object, e As EventArgs) Handles lblSkipIfAlreadyWatched.Click
        'Allows skip like the cmdNext.
        videoHasBeenWatched = True
        cmdNext_Click(sender, e)
    End Sub

    Private Sub SetupSkipOption()

        ApplySettings(LabelMessages.GuestVideoAllowSkipIfJustWatched, lblSkipIfAlreadyWatched, True)

        Dim amountOfTime As DateTime = Main.g_GuestVideoLastTimeWatched.AddMinutes(Question.ExtendedProperties.GetValue(Of Integer)(DAEIOBoard.ExtendedProperties.vr_AmountOfTimeToAllowSkipping_Minutes))

        lblSkipIfAlreadyWatched.Visible =
                Question.ExtendedProperties.GetValue(Of Boolean)(DAEIOBoard.ExtendedProperties.vr_AllowUserAlwaysSkipVideoByClickingSkip) _
            OrElse (Question.ExtendedProperties.GetValue(Of Boolean)(DAEIOBoard.ExtendedProperties.vr_AllowUserSkipVideoByClickingSkip_PerJustSignedIn) _
                    AndAlso Date.Now < amountOfTime)

        'show the playback controls because a user might click "skip video"
        If lblSkipIfAlreadyWatched.Visible Then
            WmpFullControlModeEnabled = True
        End If
    End Sub
End Class
