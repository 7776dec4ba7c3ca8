' Receives fingerprint reader callbacks and routes each completed sample either to server-side
' identification for login or to an enrollment listener, depending on the state reported by
' FPAuthenticationHandlers. OnComplete converts the sample to a bitmap and then to bytes, and
' passes those bytes to the web service or to SampleCaptured. The other callbacks log reader
' events and keep the shared DigitalPersonaSensorConnected flag current. Every handler catches and
' logs its own exceptions, so none escapes back to the caller.
Imports System.Windows.Forms

Public Class UrUAuthentication
    Implements DPFP.Capture.EventHandler

    ''' <summary>
    ''' This is a call back on completion of a fingerprint capture.
    ''' </summary>
    ''' <param name="Capture"></param>
    ''' <param name="ReaderSerialNumber"></param>
    ''' <param name="Sample"></param>
    Public Sub OnComplete(ByVal Capture As Object, ByVal ReaderSerialNumber As String, ByVal Sample As DPFP.Sample) _
        Implements DPFP.Capture.EventHandler.OnComplete
        Try
            Try
                Log.WriteLine(String.Format("[UrU Device]: OnComplete: ReaderSerialNumber= {0}, Sample Size= {1}",
                                                        ReaderSerialNumber, Sample.Size))
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try

            ' The global switch is checked after logging, so samples are still logged while
            ' fingerprint handling is disabled.
            If Not g_EnableFingerPrint Then
                Exit Sub
            End If

            ' Identification takes priority: when both flags are true, only the login branch runs
            ' and SampleCaptured is not raised.
            Dim doIdentify As Boolean = FPAuthenticationHandlers.CheckActiveForm
            Dim doEnroll As Boolean = FPAuthenticationHandlers.CheckEnrollment

            ' after a fingerprint sample has successfully been captured, which should be verified against.
            If doIdentify = False AndAlso doEnroll = False Then
                Exit Sub
            End If

            ' -1 means no user was identified. It stays -1 in enroll mode and is reset to -1 if
            ' identification throws, which skips the login step.
            Dim idUser As Integer = -1

            Try
                If Not FPAuthenticationHandlers.FingerPrintCaptured Is Nothing Then
                    ' This is raised before image conversion, so listeners learn of the capture
                    ' even if conversion or identification fails afterwards.
                    FPAuthenticationHandlers.FingerPrintCaptured()
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try


            Dim rawImage As Byte()
            ' The bitmap is disposed when the Using block ends. Only the byte array outlives it,
            ' and both branches use that array.
            Using bitmap As Bitmap = ConvertSampleToBitmap(Sample)
                rawImage = ImageProcessor.GetBytesFromImage(bitmap)
            End Using

            ' Login has been requested
            If doIdentify = True Then

                ''' PLEASE NOTE: THIS CLASS IS BEING USED FOR ENROLL AND VERIFY/LOGIN/IDENTIFY

                Try
                    ' Login mode, find the user_id based on the scanned fingerprint
                    idUser = daBoard.WS.MyService.Identify(CInt(g_OrganizationSys), rawImage, Convert.ToInt32(g_AcceptanceThresholdValue))

                    'rawimage = Byte Array created from the image
                    If Not FPAuthenticationHandlers.UserIdentified Is Nothing Then
                        ' UserIdentified receives the result even when it is -1. An exception
                        ' here, or from Identify, sets idUser back to -1, so the login step below
                        ' is skipped.
                        FPAuthenticationHandlers.UserIdentified(idUser)
                    End If
                Catch ex As Exception
                    Log.WriteLine(ex)
                    idUser = -1
                End Try

                Try
                    If Not idUser = -1 Then

                        ' FingerPrintLogin decides the outcome, and userAuthenticated is told True
                        ' or False to match. Neither is called when no user was identified.
                        If FPAuthenticationHandlers.FingerPrintLogin(idUser) Then
                            Dim sFormName As String = FPAuthenticationHandlers.ActiveForm.Name

                            If Not FPAuthenticationHandlers.userAuthenticated Is Nothing Then
                                FPAuthenticationHandlers.userAuthenticated(True)
                            End If
                        Else
                            If Not FPAuthenticationHandlers.userAuthenticated Is Nothing Then
                                FPAuthenticationHandlers.userAuthenticated(False)
                            End If
                        End If

                    End If
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try


            Else

                ' Enroll mode
                If doEnroll Then

                    Try
                        Try
                            If Not FPAuthenticationHandlers.SampleCaptured Is Nothing Then
                                ' In enroll mode the raw image bytes go to the enrollment
                                ' listener, and no server call is made in this branch.
                                FPAuthenticationHandlers.SampleCaptured(rawImage)
                            End If
                        Catch ex As Exception
                            Log.WriteLine(ex)
                        End Try
                    Catch ex As Exception
                        Log.WriteLine(ex)
                    End Try

                End If

            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    ''' <summary>
    ''' The touch, finger-gone and quality callbacks only log; they change no state.
    ''' </summary>
    Public Sub OnFingerGone(ByVal Capture As Object, ByVal ReaderSerialNumber As String) _
        Implements DPFP.Capture.EventHandler.OnFingerGone
        Try
            Log.WriteLine(String.Format("[UrU Device]: OnFingerGone: ReaderSerialNumber= {0}",
                                                ReaderSerialNumber))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub OnFingerTouch(ByVal Capture As Object, ByVal ReaderSerialNumber As String) _
        Implements DPFP.Capture.EventHandler.OnFingerTouch
        Try
            Log.WriteLine(String.Format("[UrU Device]: OnFingerTouch: ReaderSerialNumber= {0}",
                                                ReaderSerialNumber))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub OnSampleQuality(ByVal Capture As Object, ByVal ReaderSerialNumber As String,
                               ByVal CaptureFeedback As DPFP.Capture.CaptureFeedback) _
        Implements DPFP.Capture.EventHandler.OnSampleQuality
        Try
            Log.WriteLine(String.Format("[UrU Device]: OnSampleQuality: ReaderSerialNumber= {0}, CaptureFeedback= {1}",
                                                ReaderSerialNumber, CaptureFeedback))

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub OnReaderConnect(ByVal Capture As Object, ByVal ReaderSerialNumber As String) _
        Implements DPFP.Capture.EventHandler.OnReaderConnect

        Try
            Log.WriteLine(String.Format("[UrU Device]: DigitalPersoanaConnected: ReaderSerialNumber= {0}",
                                                ReaderSerialNumber))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Try
            ' The shared flag is set here and cleared in OnReaderDisconnect, so it reflects the
            ' latest connect or disconnect event from any reader; the serial number is not stored.
            DigitalPersonaSensorConnected = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    Public Sub OnReaderDisconnect(ByVal Capture As Object, ByVal ReaderSerialNumber As String) _
        Implements DPFP.Capture.EventHandler.OnReaderDisconnect

        Try
            Log.WriteLine(String.Format("[UrU Device]: DigitalPersoanaDisConnected: ReaderSerialNumber= {0}",
                                                ReaderSerialNumber))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        ' This method is called when the reader is disconnected
        Try
            DigitalPersonaSensorConnected = False
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Protected Function ConvertSampleToBitmap(ByVal Sample As DPFP.Sample) As Bitmap
        ' ConvertToPicture fills the bitmap variable passed to it. The caller owns the returned
        ' bitmap and must dispose it, as OnComplete does with Using.
        Dim Convertor As New DPFP.Capture.SampleConversion
        Dim bitmap As Bitmap = Nothing
        Convertor.ConvertToPicture(Sample, bitmap)
        Return bitmap
    End Function

End Class
