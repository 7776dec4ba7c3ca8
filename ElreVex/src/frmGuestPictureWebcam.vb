' Runs one guest question that asks for a webcam photo: it shows a live preview, takes a still on
' request (optionally after a countdown) and stores it as the guest's image for this question.
' Frames arrive on the capture thread in videoDevice_NewFrame and are posted to the UI thread
' through the SourceImage property, which owns the bitmap shown in currentPicture. CapturePicture
' stops the camera so the last frame stays frozen, writes it to picture.jpeg in the startup
' folder, then LoadPictureFromHardDisk reads that file back into a BDImage in
' Main.o.CurrentUser.GuestImages. The takePicture flag is set by CameraStart and CameraStop and
' passed to Control, which switches between the preview and the captured-picture view.
' SaveAnswerInMemory then records the image's ImageSys as the answer row when the guest moves on.
Option Explicit On

Imports System.Data.SqlClient
Imports System
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports AForge.Controls
Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports DAEIOBoard.BasicDataEx
Imports DAEIOBoard.DAEIOBoardEx
Imports HelperLibrary
Imports HelperLibrary.ConverterEx
Imports HelperLibrary.ControlEx
Imports HelperLibrary.DictionaryEx
Imports HelperLibrary.FileEx
Imports HelperLibrary.ListEx
Imports HelperLibrary.TimeSpanEx
Imports HelperLibrary.StringEx
Imports HelperLibrary.ExceptionEx

Public Class frmGuestPictureWebcam
    Inherits frmGuestBase
    Dim optionsDT As DataTable = Nothing
    Dim blnSelected As Boolean = False
    Dim NoneButton As Button = Nothing
    Public WithEvents videoDevice As VideoCaptureDevice
    ''' <summary>
    ''' True while the live preview is running: CameraStart sets it on success and CameraStop always
    ''' clears it, so Control(takePicture) picks the preview or the taken-picture view.
    ''' </summary>
    Dim takePicture As Boolean
    Dim beginCounting As Boolean = False
    ''' <summary>
    ''' Seconds left in the countdown; overwritten from PictureCountdownPeriodInSeconds on load, on
    ''' each Take click and whenever a capture has to be retried.
    ''' </summary>
    Dim countDown As Integer = 5

    Public videoDevices As FilterInfoCollection

    Private m_sourceImage As Bitmap             ' source image
    ''' <summary>
    ''' Starting frame size for the layout math until the first frame reports the camera's real
    ''' resolution.
    ''' </summary>
    Private m_VideoSourceWidth As Integer = 160
    Private m_VideoSourceHeight As Integer = 120

    Private Sub cmdBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            ' The camera is stopped before leaving so the capture thread is not left feeding a
            ' form that is going away.
            CameraStop()
            Main.o.LoadForm.GuestBackButton(False, Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            Dim image As BDImage = Nothing
            ' The question is required only when no image, or an image without data, is stored for
            ' this question; otherwise the guest may continue.
            Main.o.CurrentUser.GuestImages.TryGetValue(Question.QuestionSys, image)

            If image Is Nothing OrElse image.ImageData Is Nothing Then
                If QuestionRequired Then
                    GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ErrorPleaseTakePicture, lblError, True)
                    Exit Sub
                End If
            End If
            ' Stop the camera before recording the answer and moving on, so no late frame reaches
            ' the form.
            CameraStop()
            SaveAnswerInMemory()
            Main.o.LoadForm.GuestNextButton(Me)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub SaveAnswerInMemory()
        Dim dr As DataRow = Me.CurrentAnswer
        ' An existing answer row for this question is updated in place; only a newly created row
        ' is added to the table, so each question keeps a single answer row.
        Dim drExists As Boolean = dr IsNot Nothing  ' The row that contains the answers
        Dim image As BDImage = Nothing
        If dr Is Nothing Then
            dr = Main.g_GuestQuestionAnswers.NewRow()
        End If
        Main.o.CurrentUser.GuestImages.TryGetValue(Question.QuestionSys, image)

        dr("QuestionAnswerSys") = 0
        dr("QuestionSys") = Me.QuestionSys
        dr("GuestLogSys") = 0
        dr("QuestionText") = Me.QuestionText
        ' The answer refers to the stored image through its ImageSys rather than the image bytes;
        ' with no image both answer columns are cleared.
        If image IsNot Nothing Then
            dr("Answer") = image.ImageSys
            dr("CustomColumnValueToDBType") = image.ImageSys
        Else
            dr("Answer") = Nothing
            dr("CustomColumnValueToDBType") = Nothing
        End If
        dr("IsSystem") = Me.IsSystemQuestion
        dr("CustomColumnSys") = Me.CustomColumnSys
        dr("MappedColumnName") = Me.MappedColumnName
        If Not drExists Then
            Main.g_GuestQuestionAnswers.Rows.Add(dr)
        End If

    End Sub


    Private Sub frmGuestPictureWebcam_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            Me.cmdNext.Focus()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestPictureWebcam_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            CameraStop()
            ' Setting the property to Nothing disposes the last bitmap held by the form.
            SourceImage = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private ReadOnly Property CanTakePicture As Boolean
        Get
            ' A picture can be taken only if the question is displayed and the configured webcam
            ' name is not blank, does not start with "[" and does not contain "No Camera Found".
            Return Question.DisplayQuestion AndAlso Not String.IsNullOrWhiteSpace(Main.g_WebcamName) AndAlso Not Main.g_WebcamName.StartsWith("[") AndAlso Not Main.g_WebcamName.Contains("No Camera Found")
        End Get
    End Property

    Public Sub CorrectVideoSourcePlayerSizeAndLocation()
        ' Called from the capture thread when the frame size changes, so it re-posts itself to the
        ' UI thread while the form still has a live handle.
        If Me.InvokeRequired AndAlso Not Me.IsDisposed AndAlso Me.IsHandleCreated Then
            Me.BeginInvoke(New Action(AddressOf CorrectVideoSourcePlayerSizeAndLocation))
            Exit Sub
        End If
        Dim newVideoSourcePlayerWidth As Integer
        Dim newVideoSourcePlayerHeight As Integer
        Dim newVideoSourcePlayerLeft As Integer
        Dim newVideoSourcePlayerTop As Integer
        Dim factor As Double
        ' Picks the smaller of the two scale ratios so the frame's aspect ratio fits inside the
        ' player. Example: a 640x400 player with 160x120 frames gives 4.0 across and 3.33 down, so
        ' isHorizontal is False, factor is 3.33 and the player becomes 533x400, centred on the
        ' form. A 400x480 player gives 2.5 against 4.0, so isHorizontal is True and the player
        ' becomes 400x300 at its old position.
        Dim isHorizontal As Boolean = 1.0# * Me.VideoSourcePlayer1.Width / Me.m_VideoSourceWidth < 1.0# * Me.VideoSourcePlayer1.Height / Me.m_VideoSourceHeight
        If isHorizontal Then
            factor = 1.0# * Me.VideoSourcePlayer1.Width / Me.m_VideoSourceWidth
        Else
            factor = 1.0# * Me.VideoSourcePlayer1.Height / Me.m_VideoSourceHeight
        End If
        newVideoSourcePlayerWidth = CInt(factor * Me.m_VideoSourceWidth)
        newVideoSourcePlayerHeight = CInt(factor * Me.m_VideoSourceHeight)

        ' The player's own size is changed here, so later calls measure against the reduced size;
        ' once it matches the frame's aspect ratio nothing moves.
        If Me.VideoSourcePlayer1.Width <> newVideoSourcePlayerWidth OrElse Me.VideoSourcePlayer1.Height <> newVideoSourcePlayerHeight Then
            newVideoSourcePlayerLeft = Me.VideoSourcePlayer1.Location.X
            newVideoSourcePlayerTop = Me.VideoSourcePlayer1.Location.Y
            Me.VideoSourcePlayer1.Size = New Size(newVideoSourcePlayerWidth, newVideoSourcePlayerHeight)
            If isHorizontal Then
                Me.VideoSourcePlayer1.Location = New Point(newVideoSourcePlayerLeft, newVideoSourcePlayerTop)
            Else
                Me.VideoSourcePlayer1.Location = New Point(CInt((Me.Width - newVideoSourcePlayerWidth) / 2), newVideoSourcePlayerTop)
            End If
        End If

        ' The still-picture box is kept on top of the same area as the live preview so switching
        ' views does not move the image.
        If Me.currentPicture.Location <> Me.VideoSourcePlayer1.Location Then
            Me.currentPicture.Location = Me.VideoSourcePlayer1.Location
        End If
        If Me.currentPicture.Size <> Me.VideoSourcePlayer1.Size Then
            Me.currentPicture.Size = Me.VideoSourcePlayer1.Size
        End If
    End Sub

    Private ReadOnly Property PictureCountdownPeriodInSeconds As Integer
        Get
            Return BDExtendedPropertyValueEx.GetValue(Of Integer)(Question.ExtendedProperties, ExtendedProperties.PictureCountdownPeriodInSeconds)
        End Get
    End Property

    Private Sub frmGuestQuestionPictureWebcam_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.DoubleBuffered = True

            Me.lblError.Text = String.Empty
            Call Main.globalClass.ResizeFormControls(Me, 16.0F)

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorQuestionLabel, Me.lblQuestionText, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.TakePicture, Me.lblPictureInformation, True)

            Dim scrollBarWidth As Integer = SystemInformation.VerticalScrollBarWidth
            tblPanelQuestionText.Padding = New Padding(0, 0, scrollBarWidth, 0)
            tblPanelQuestionText.HorizontalScroll.Enabled = False
            tblPanelQuestionText.HorizontalScroll.Visible = False
            ' The label's width is capped so its text wraps inside the panel, leaving space for
            ' the vertical scroll bar reserved in the padding.
            Me.lblQuestionText.MaximumSize = New Size(tblPanelQuestionText.Width - scrollBarWidth, 0)
            Me.lblQuestionText.TextAlign = QuestionTextAlignment
            Me.lblQuestionText.Text = InsertNewLine(QuestionText)

            Me.lblCountdown.Visible = False

            btnTake.Enabled = CanTakePicture
            Me.countDown = PictureCountdownPeriodInSeconds
            CorrectVideoSourcePlayerSizeAndLocation()
            Dim image As BDImage = Nothing
            Main.o.CurrentUser.GuestImages.TryGetValue(Question.QuestionSys, image)
            Dim guestPictureExistsOption As Object = BDExtendedPropertyValueEx.GetValue(Of GuestPictureExistsOptions)(Question.ExtendedProperties, ExtendedProperties.GuestPictureExistsOptions)
            ' An existing picture is reused unless the question's setting demands a new one each
            ' time; RequireEachTime always forces a fresh capture.
            If image IsNot Nothing AndAlso image.ImageData IsNot Nothing AndAlso guestPictureExistsOption <> GuestPictureExistsOptions.RequireEachTime Then
                Dim stream As MemoryStream = New MemoryStream(image.ImageData)
                ' The bytes are copied into a new Bitmap so the memory stream can be disposed; an
                ' image made by Image.FromStream needs its stream for as long as it lives.
                Using loadedImage As System.Drawing.Image = System.Drawing.Image.FromStream(stream)
                    SourceImage = New Bitmap(loadedImage)
                End Using
                stream.Dispose()
                stream = Nothing
                takePicture = False
            Else
                ' Before a retake the old image is kept in GuestPreviousImages, then removed from
                ' GuestImages so the question counts as unanswered until a new picture is taken.
                If image IsNot Nothing Then
                    Main.o.CurrentUser.GuestPreviousImages.AddOrUpdate(Me.Question.QuestionSys, image)
                End If
                Main.o.CurrentUser.GuestImages.RemoveIfExist(Me.Question.QuestionSys)
                takePicture = True
                CameraStart()
            End If

            Control(takePicture)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestTakePictureRetake, btnRetake, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestTakePictureTake, btnTake, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestTakePictureBack, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestTakePictureNext, cmdNext, True)

            Main.o.LoadForm.MainBackground(Me)

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub CameraStart()
        Dim i As Integer = 0
        Dim webcamIndex As Integer = -1

        If CanTakePicture Then
            videoDevices = New FilterInfoCollection(FilterCategory.VideoInputDevice)
            ' Finds the index of the capture device whose name equals the configured webcam name;
            ' if several match, the last one wins.
            For Each device As FilterInfo In videoDevices
                If g_WebcamName = device.Name Then
                    webcamIndex = i
                End If
                i += 1
            Next
            Try
                videoDevice = New VideoCaptureDevice(videoDevices(webcamIndex).MonikerString)
                If videoDevice IsNot Nothing Then
                    Me.VideoSourcePlayer1.VideoSource = videoDevice
                    Me.VideoSourcePlayer1.Start()
                End If
            Catch ex As Exception
                Log.WriteLine(HelperLibrary.ExceptionEx.ToStringRecursive(ex))
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.FixWebcam, lblError, True)
                takePicture = False
                Exit Sub
            End Try

        Else
            'the device does not exist
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SetupWebcam, lblError, True)
            takePicture = False
            Exit Sub
        End If

        takePicture = True
    End Sub

    Private Sub CameraStop()
        Try
            ' Seconds spent waiting, only used for the log lines below.
            Dim WaitingTime = 0.0
            If VideoSourcePlayer1 IsNot Nothing AndAlso VideoSourcePlayer1.VideoSource IsNot Nothing Then
                Log.WriteLine("[Webcam]: before calling SignalToStop")
                VideoSourcePlayer1.SignalToStop()
                Log.WriteLine(String.Format("[Webcam]: waiting until the webcam is stopped: {0} sec", WaitingTime.ToString))
                ' Blocks the UI thread in 100 ms steps until the capture thread has really ended,
                ' so the frame now in currentPicture is the last one.
                While VideoSourcePlayer1.IsRunning
                    Thread.Sleep(100)   '100 milliseconds
                    WaitingTime += 0.1   '0.1 second
                    Log.WriteLine(String.Format("[Webcam]: waiting until the webcam is stopped: {0} sec", WaitingTime.ToString))
                End While

                Log.WriteLine("[Webcam]: before setting the VideoSource = nothing")
                ' Clearing VideoSource is also what makes the SourceImage setter drop frames still
                ' queued for the UI thread.
                VideoSourcePlayer1.VideoSource = Nothing
                Log.WriteLine("[Webcam]: Camera stopped successfully")
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        Finally
            takePicture = False
        End Try
    End Sub

    Private Sub btnTake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTake.Click
        Me.btnTake.Visible = False
        Me.cmdNext.Enabled = False
        Me.cmdBack.Enabled = False
        ' With the countdown turned off the picture is taken at once; otherwise Timer1 drives
        ' CountDownTimer_Tick until it reaches zero. Back and Next stay disabled until a capture
        ' succeeds.
        Dim countdownshouldbeused As Boolean = BDExtendedPropertyValueEx.GetValue(Of Boolean)(Question.ExtendedProperties, ExtendedProperties.EnableCountdownBeforePicture)
        If countdownshouldbeused Then
            Me.countDown = PictureCountdownPeriodInSeconds
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Countdown, Me.lblPictureInformation, True)
            Me.lblCountdown.Text = CStr(Me.countDown) & " seconds"
            Me.lblCountdown.Visible = True
            Me.Timer1.Start()
        Else
            CapturePicture()
        End If
    End Sub

    Public Property SourceImage As Bitmap
        Get
            Return m_sourceImage
        End Get
        Set(ByVal value As Bitmap)
            ' NewFrame is raised on the capture thread, so the change is posted to the UI thread.
            If Me.InvokeRequired Then
                If Not Me.IsDisposed AndAlso Me.IsHandleCreated Then
                    ' A frame still queued when the camera has stopped is dropped, so it cannot replace
                    ' the picture taken.
                    Me.BeginInvoke(New Action(Sub()
                                                  If Me.IsDisposed OrElse Me.VideoSourcePlayer1.VideoSource Is Nothing Then
                                                      If value IsNot Nothing Then value.Dispose()
                                                  Else
                                                      Me.SourceImage = value
                                                  End If
                                              End Sub))
                ElseIf value IsNot Nothing Then
                    value.Dispose()
                End If
                Exit Property
            End If
            ' The new bitmap is shown before the previous one is disposed, so the picture box
            ' never paints a disposed image; this property owns the bitmap it holds.
            Me.currentPicture.BackgroundImage = value
            If Me.m_sourceImage IsNot Nothing Then
                Me.m_sourceImage.Dispose()
                Me.m_sourceImage = Nothing
            End If
            Me.m_sourceImage = value
        End Set
    End Property

    Private Sub videoDevice_NewFrame(sender As Object, eventArgs As AForge.Video.NewFrameEventArgs) Handles videoDevice.NewFrame
        ' The event's frame belongs to the video source, so a clone is handed over and SourceImage
        ' takes ownership of it.
        Dim frame As Bitmap = DirectCast(eventArgs.Frame.Clone(), Bitmap)
        Dim frameWidth As Integer = frame.Width
        Dim frameHeight As Integer = frame.Height
        Me.SourceImage = frame
        ' Only a change in frame size triggers a new layout, which normally happens once, on the
        ' first frame after the 160x120 starting size.
        If (Me.m_VideoSourceWidth <> frameWidth) OrElse (Me.m_VideoSourceHeight <> frameHeight) Then
            Me.m_VideoSourceWidth = frameWidth
            Me.m_VideoSourceHeight = frameHeight
            Me.CorrectVideoSourcePlayerSizeAndLocation()
        End If
    End Sub

    Private Sub btnRetake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetake.Click
        ' Disposes the shown picture and removes the stored image before the camera is restarted
        ' for a new attempt.
        Me.SourceImage = Nothing
        Main.o.CurrentUser.GuestImages.RemoveIfExist(Me.Question.QuestionSys)
        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.TakePicture, Me.lblPictureInformation, True)

        CameraStart()
        ' If the camera could not be started, takePicture is False and the taken-picture view
        ' stays, with the error already shown.
        Control(takePicture)
    End Sub

    Private Sub Control(ByRef showCamera As Boolean)
        If showCamera Then
            currentPicture.Visible = False
            VideoSourcePlayer1.Visible = True
            lblPictureInformation.Visible = True
            btnTake.Enabled = CanTakePicture
            btnTake.Visible = True
            btnRetake.Visible = False
        Else
            currentPicture.Visible = True
            VideoSourcePlayer1.Visible = False
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PictureTaken, Me.lblPictureInformation, True)
            btnTake.Visible = False
            ' Retake is offered only when a camera is configured and the question is displayed.
            btnRetake.Enabled = CanTakePicture
            btnRetake.Visible = True
        End If
    End Sub

    Private Sub LoadPictureFromHardDisk()
        ' Reads back the file that CapturePicture has just written; the name is fixed, so each
        ' capture replaces the last one.
        Dim path As String = System.IO.Path.Combine(Application.StartupPath, String.Format("picture.jpeg", System.Reflection.Assembly.GetExecutingAssembly.GetName.Name))
        Dim fs As BinaryReader = Nothing
        Try
            fs = New BinaryReader(New FileStream(path, FileMode.Open))
            Dim arrImageBytes(CInt(New FileInfo(path).Length - 1)) As Byte
            fs.Read(arrImageBytes, 0, arrImageBytes.Length)
            fs.Close()

            ' Pictures over 1048576 bytes (1 MB) are refused and nothing is stored for the
            ' question.
            If arrImageBytes.Length > 1048576 Then
                AdvMessageBox.Show("Error, image size must be less than 1MB", "File Error", AdvMessageBoxIcon.Warning)
                Exit Sub
            End If
            Dim image = New BDImage()
            image.ImageData = arrImageBytes
            ' The new BDImage holds only the JPEG bytes and replaces any image already stored for
            ' this question.
            Main.o.CurrentUser.GuestImages.AddOrUpdate(Me.Question.QuestionSys, image)
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        Finally
            If fs IsNot Nothing Then
                fs.Close()
                fs.Dispose()
            End If
        End Try
    End Sub

    Private Sub CountDownTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The label counts down while the value is above zero, and the capture happens on the tick
        ' after it reaches zero. Example: with a 5 second period the ticks show 4, 3, 2, "1
        ' second", 0, and the sixth tick captures.
        If countDown > 0 Then
            countDown -= 1

            If countDown = 1 Then
                lblCountdown.Text = CStr(countDown) & " second"
            Else
                lblCountdown.Text = CStr(countDown) & " seconds"
            End If
        Else
            CapturePicture()
        End If
    End Sub

    Public Sub CapturePicture()
        ' Stopping first freezes the last frame in currentPicture and sets takePicture to False,
        ' so the later Control call shows the taken-picture view.
        Me.CameraStop()
        Try
            lblError.Text = String.Empty
            ' With no frame received yet there is nothing to save, so the camera is restarted and
            ' the countdown reset; Timer1 keeps running, so a countdown simply starts again.
            If currentPicture.BackgroundImage IsNot Nothing Then

                Dim path As String = System.IO.Path.Combine(Application.StartupPath, "picture.jpeg")

                currentPicture.BackgroundImage.Save(path, System.Drawing.Imaging.ImageFormat.Jpeg)

            Else
                CameraStart()
                Control(takePicture)
                countDown = PictureCountdownPeriodInSeconds
                Exit Sub
            End If
        Catch ex As Exception
            Log.WriteLine(HelperLibrary.ExceptionEx.ToStringRecursive(ex))
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.WaitForWebcam, lblError, True)
            CameraStart()
            Control(takePicture)
            countDown = PictureCountdownPeriodInSeconds
            Exit Sub
        End Try

        Control(takePicture)

        LoadPictureFromHardDisk()
        Dim image As BDImage = Nothing
        Main.o.CurrentUser.GuestImages.TryGetValue(Question.QuestionSys, image)
        ' The captured image is copied into GuestPreviousImages only when its ImageSys is
        ' non-zero.
        If image IsNot Nothing AndAlso image.ImageSys <> 0 Then
            Main.o.CurrentUser.GuestPreviousImages.AddOrUpdate(Me.Question.QuestionSys, image)
        End If
        ' The timer is stopped and navigation re-enabled only after a successful capture.
        Me.Timer1.Stop()

        Me.cmdBack.Enabled = True
        Me.cmdNext.Enabled = True
        Me.lblCountdown.Visible = False
    End Sub

End Class
