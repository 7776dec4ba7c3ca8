Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports ElreVex

Public Class FingerprintTests

    ''' <summary>A fingerprint login screen (the program's frmFingerprint base): records whom the reader identified.</summary>
    Private Class FingerprintLogin
        Inherits frmFingerprint
        Public Identified As Integer?
        Public Overrides Sub UserIdentifiedAction(userSys As Integer)
            Identified = userSys
        End Sub
    End Class

    ''' <summary>A finger's image as the reader gives it (320 x 480, its own pattern).</summary>
    Private Shared Function Finger(n As Integer) As Byte()
        Using bmp As New Bitmap(320, 480), g = Graphics.FromImage(bmp), ms As New MemoryStream
            g.Clear(Color.White)
            For i = 0 To 40
                g.DrawEllipse(Pens.Black, 160 - i * (3 + n), 240 - i * 5, i * 2 * (3 + n), i * 10)
            Next
            bmp.Save(ms, Imaging.ImageFormat.Png)
            Return ms.ToArray()
        End Using
    End Function

    ' Fingerprints: an employee enrols three samples on the enrolment screen (DigitalPersona reader ->
    ' UrUAuthentication -> MyService.Enroll); on a fingerprint login screen the same finger is identified as that
    ' employee (MyService.Identify), another finger as nobody.
    <Fact>
    Public Sub EnrolledFingerIsIdentifiedAsItsEmployee()
        OnUIThread(
            Sub()
                Kiosk.Fresh()
                SeedEmployee(10, "E100", "Ada", "Lovelace")
                g_EnableFingerPrint = True
                Capturer = New DPFP.Capture.Capture ' as CheckSensorStatus starts it when the reader's SDK is installed
                Capturer.EventHandler = New UrUAuthentication
                Capturer.StartCapture()
                Capturer.Connect("UrU-4500")
                Try
                    o.LoadForm.FingerPrintEnrollment(False, New User With {.UserSys = 10, .FirstName = "Ada", .LastName = "Lovelace"}, False)
                    Dim enrol = FingerPrintsEnrollmentForm
                    Member(Of Button)(enrol, "cmdEnroll").PerformClick()
                    For Each n In {1, 2, 3}
                        Capturer.Put(Finger(n))
                    Next
                    Member(Of Button)(enrol, "cmdFinish").PerformClick()
                    Dim message = Member(Of TextBox)(enrol, "txtMessage")
                    Assert.True(PumpUntil(Function() message.Text.StartsWith("Congratulations")), message.Text)
                    enrol.Close()

                    Using login As New FingerprintLogin
                        FPAuthenticationHandlers.SetActiveForm(login)
                        login.AssignEvents()
                        Capturer.Put(Finger(2))
                        Assert.Equal(10, login.Identified)
                        Capturer.Put(Finger(7))
                        Assert.Equal(-1, login.Identified)
                    End Using
                Finally
                    Capturer.StopCapture()
                    Capturer = Nothing
                End Try
                Assert.Empty(DialogsClosed)
            End Sub)
    End Sub

End Class
