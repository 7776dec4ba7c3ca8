' Handles DPFP capture events from a fingerprint reader. Every event is logged, reader connect and
' disconnect set a shared sensor-connected flag, and a completed sample leads to either
' identification or enrollment. In OnComplete, ConvertSampleToBitmap turns the sample into a
' bitmap and then into bytes. Those bytes go to a web service for identification, or to the
' SampleCaptured callback for enrollment. Results leave through callback fields such as
' FingerPrintCaptured, UserIdentified and userAuthenticated, which may be Nothing, so each is
' checked before it is called.
Imports DPFP
Imports DPFP.Capture

Public Class UrUAuthentication
    Implements DPFP.Capture.EventHandler

    Public Sub New()

    End Sub

#Region " Event Handlers "
    ''' <summary>
    ''' Runs on each completed capture. The outer Try keeps exceptions from leaving this handler,
    ''' and each callback has its own Try so a failing handler does not stop the later steps.
    ''' </summary>
    Public Sub OnComplete(ByVal Capture As Object, ByVal ReaderSerialNumber As String, ByVal Sample As Sample) Implements DPFP.Capture.EventHandler.OnComplete
        Try
            Try
                ' The log line has its own Try so that a failure while formatting it does not skip
                ' the capture handling below.
                Log.WriteLine(String.Format("[UrU Device]: OnComplete: ReaderSerialNumber= {0}, Sample Size= {1}", ReaderSerialNumber, Sample.Size))
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try

            ' While fingerprint use is disabled, the sample is discarded and nothing else happens.
            If Not g_EnableFingerPrint Then Exit Sub

            Dim identifyLogin As Boolean = CheckActiveForm()
            Dim EnrollLogin As Boolean = CheckEnrollment()

            ' The sample is used only when CheckActiveForm or CheckEnrollment returns true. When
            ' both are true, identification wins because of the ElseIf below.
            If Not identifyLogin AndAlso Not EnrollLogin Then Exit Sub

            ' -1 is the no-user value, and the login step below runs only for other values.
            Dim UserSys As Integer = -1
   
            Try
                If FingerPrintCaptured IsNot Nothing Then
                        ' Fires before the image conversion and the service call, so a form can
                        ' react to the touch before identification starts.
                        FingerPrintCaptured()
                    End If
            Catch ex As exception
                Log.WriteLine(ex)
            End Try

            Dim bitmap As System.Drawing.Bitmap = ConvertSampleToBitmap(Sample)
            Dim ImageBytes() As Byte = ImageProcessor.GetBytesFromImage(bitmap)
            ' The bitmap is disposed only after its bytes are extracted, because both branches
            ' work from the byte array.
            If bitmap IsNot Nothing Then bitmap.Dispose()

            If identifyLogin Then
                Try
                    ' Sends the image bytes, the organization number and the acceptance threshold
                    ' to the web service. The returned user number goes to UserIdentified whatever
                    ' its value, -1 included.
                    UserSys = daBoard.WS.MyService.Identify(CInt(g_OrganizationSys), ImageBytes,Convert.ToInt32(g_AcceptanceThresholdValue))
                    If UserIdentified IsNot Nothing Then
                        UserIdentified(UserSys)
                    End If
                Catch ex As exception
                    Log.WriteLine(ex)
                    ' A failed call counts as no match: for example, a service exception leaves
                    ' UserSys at -1, so the login block is skipped.
                    UserSys = -1
                End Try

                Try
                    If UserSys <> -1 Then
                        ' FingerPrintLogin's result is reported through userAuthenticated as True
                        ' or False, and nothing is reported when UserSys is -1.
                        Dim Succeeded As Boolean = FingerPrintLogin(UserSys)
                        Dim enrolledName As String = ActiveForm.Name
                        If Succeeded Then

                            If userAuthenticated IsNot Nothing Then
                                userAuthenticated(True)
                            End If
                        Else
                            If userAuthenticated IsNot Nothing Then
                                userAuthenticated(False)
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            ElseIf EnrollLogin Then
                Try
                    Try
                        If SampleCaptured IsNot Nothing Then
                            ' Enrollment gives the raw image bytes to the SampleCaptured callback
                            ' and does not call the service.
                            SampleCaptured(ImageBytes)
                        End If
                    Catch ex As Exception
                        Log.WriteLine(ex)
                    End Try
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub OnFingerGone(ByVal Capture As Object, ByVal ReaderSerialNumber As String) Implements DPFP.Capture.EventHandler.OnFingerGone
        Try
            Log.WriteLine(String.Format("[UrU Device]: OnFingerGone: ReaderSerialNumber= {0}", ReaderSerialNumber))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub OnFingerTouch(ByVal Capture As Object, ByVal ReaderSerialNumber As String) Implements DPFP.Capture.EventHandler.OnFingerTouch
        Try
            Log.WriteLine(String.Format("[UrU Device]: OnFingerTouch: ReaderSerialNumber= {0}", ReaderSerialNumber))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub OnSampleQuality(ByVal Capture As Object, ByVal ReaderSerialNumber As String, ByVal CaptureFeedback As DPFP.Capture.CaptureFeedback) Implements DPFP.Capture.EventHandler.OnSampleQuality
        Try
            Log.WriteLine(String.Format("[UrU Device]: OnSampleQuality: ReaderSerialNumber= {0}, CaptureFeedback= {1}", ReaderSerialNumber, CaptureFeedback))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub OnReaderConnect(ByVal Capture As Object, ByVal ReaderSerialNumber As String) Implements DPFP.Capture.EventHandler.OnReaderConnect
        Try
            Log.WriteLine(String.Format("[UrU Device]: DigitalPersoanaConnected: ReaderSerialNumber= {0}", ReaderSerialNumber))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Try
            ' Shared flag recording whether a reader is attached; OnReaderDisconnect sets it back
            ' to False.
            DigitalPersonaSensorConnected = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub OnReaderDisconnect(ByVal Capture As Object, ByVal ReaderSerialNumber As String) Implements DPFP.Capture.EventHandler.OnReaderDisconnect
        Try
            Log.WriteLine(String.Format("[UrU Device]: DigitalPersoanaDisConnected: ReaderSerialNumber= {0}", ReaderSerialNumber))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Try
            DigitalPersonaSensorConnected = False
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
#End Region


    Protected Function ConvertSampleToBitmap(ByVal Sample As DPFP.Sample) As Bitmap
        Dim Convertor As New DPFP.Capture.SampleConversion()
        Dim bitmap As Bitmap = Nothing
        ' ConvertToPicture fills the bitmap through its ByRef argument, so the starting Nothing is
        ' replaced by the converted image.
        Convertor.ConvertToPicture(Sample, bitmap)
        Return bitmap
    End Function

End Class
