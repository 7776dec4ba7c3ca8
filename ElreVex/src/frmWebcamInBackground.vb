Imports AForge.Video
Imports AForge.Video.DirectShow

''' <summary>
''' Hidden form that keeps the kiosk webcam (g_WebcamName) and takes pictures of a staff login:
''' at its beginning, at its end, and a series after it, as the webcam settings ask. Pictures go
''' to g_WebcamAutoPicSaveLocation as JPEG files named after the user and the time.
''' </summary>
Public Class frmWebcamInBackground

    Public Enum LoginState
        LoginBeginning
        LoginEnd
    End Enum

    Public WithEvents videoDevice As VideoCaptureDevice
    Private lastFrame As Bitmap
    Private ReadOnly frameLock As New Object
    Private autoPicsTaken As Integer = 0

#Region " Form Events "

    Private Sub frmWebcamInBackground_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Log.WriteLine("Loading Webcam In Background Form")
            CameraStart()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmWebcamInBackground_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            tmrAutoPics.Enabled = False
            CameraStop()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

#Region " Camera "

    Private Sub CameraStart()
        If String.IsNullOrEmpty(g_WebcamName) Then Exit Sub
        If Not (g_WebcamTakePicAtLoginBeginning OrElse g_WebcamTakePicAtLoginEnd OrElse g_WebcamTakePicAfterLogin) Then Exit Sub

        Dim videoDevices As New FilterInfoCollection(FilterCategory.VideoInputDevice)
        For Each device As FilterInfo In videoDevices
            If g_WebcamName = device.Name Then
                videoDevice = New VideoCaptureDevice(device.MonikerString)
            End If
        Next

        If videoDevice IsNot Nothing Then
            videoDevice.Start()
        Else
            Log.WriteLine("[Webcam]: webcam " & g_WebcamName & " not found")
        End If
    End Sub

    Private Sub CameraStop()
        If videoDevice IsNot Nothing Then
            Log.WriteLine("[Webcam]: before calling SignalToStop")
            videoDevice.SignalToStop()
            videoDevice.WaitForStop()
            videoDevice = Nothing
            Log.WriteLine("[Webcam]: Camera stopped successfully")
        End If
    End Sub

    Private Sub videoDevice_NewFrame(sender As Object, eventArgs As NewFrameEventArgs) Handles videoDevice.NewFrame
        ' The frame belongs to the video source, so a clone is kept.
        SyncLock frameLock
            If lastFrame IsNot Nothing Then lastFrame.Dispose()
            lastFrame = DirectCast(eventArgs.Frame.Clone(), Bitmap)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Saves the last frame; nothing is saved before the camera has sent one.
    ''' </summary>
    Private Sub TakePicture(ByVal suffix As String)
        Try
            SyncLock frameLock
                If lastFrame Is Nothing Then
                    Log.WriteLine("[Webcam]: no frame to save")
                    Exit Sub
                End If

                Dim folder As String = g_WebcamAutoPicSaveLocation
                If String.IsNullOrWhiteSpace(folder) Then folder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures), "WebcamPictures")
                If Not IO.Directory.Exists(folder) Then IO.Directory.CreateDirectory(folder)

                Dim fileName As String = String.Format("{0}_{1}_{2}.jpeg", o.CurrentUser.UserSys, Now.ToString("yyyyMMdd_HHmmss"), suffix)
                lastFrame.Save(IO.Path.Combine(folder, fileName), System.Drawing.Imaging.ImageFormat.Jpeg)
            End SyncLock
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

#Region " Public "

    Public Sub takePictureIfApplicable(ByVal state As LoginState)
        Try
            Select Case state
                Case LoginState.LoginBeginning
                    If g_WebcamTakePicAtLoginBeginning Then TakePicture("LoginBeginning")
                    ' The series after the login starts with the login.
                    If g_WebcamTakePicAfterLogin AndAlso g_WebcamNumberOfAutoPics > 0 AndAlso g_WebcamIntervalOfAutoPics > 0 Then
                        autoPicsTaken = 0
                        tmrAutoPics.Interval = g_WebcamIntervalOfAutoPics * 1000
                        tmrAutoPics.Enabled = True
                    End If
                Case LoginState.LoginEnd
                    tmrAutoPics.Enabled = False
                    If g_WebcamTakePicAtLoginEnd Then TakePicture("LoginEnd")
            End Select
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub closeFormAndCamera()
        tmrAutoPics.Enabled = False
        CameraStop()
        Me.Close()
        WebcamInBackgroundForm = Nothing
    End Sub

#End Region

    Private Sub tmrAutoPics_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrAutoPics.Tick
        Try
            autoPicsTaken += 1
            TakePicture("AfterLogin" & autoPicsTaken)
            If autoPicsTaken >= g_WebcamNumberOfAutoPics Then tmrAutoPics.Enabled = False
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

End Class
