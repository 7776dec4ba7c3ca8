' Runs the face enrollment step of guest sign-in by hosting a WPF FaceSignIn control inside this
' Windows Forms page. On load, GenerateBiometric makes sure the current user has a biometric
' record. ResetFaceSignInScreen then builds the WPF control from that record, applies the
' configured texts and wires the view model's events. Next stores an enrolled answer and the
' captured image when enrollment finished, and otherwise deletes the scanner record. Back deletes
' the record and clears the answer, unless the guest was enrolled before. Decline deletes the
' record and stores a declined answer. All three exits reset the _reset and _generateBiometric
' guards before o.LoadForm moves the guest on.
Imports WpfUserControls.WpfFaceSignIn
Imports WpfUserControls.WpfFaceSignIn.FaceSignInViewModel
Imports System.Windows.Forms.Integration
Imports HelperLibrary
Public Class frmFaceSignIn : Inherits frmGuestBase
    Private allowNull As Boolean
    Private isInit As Boolean = False
    Private bUseStyle As Boolean = True
    Dim currentControl As Control
    Public viewModel As FaceSignInViewModel
    Dim ctrlHost As ElementHost
    Friend WithEvents wpfFaceSignIn As FaceSignIn
    Dim _enrollStatus As Boolean = False
    ''' <summary>
    ''' True once ResetFaceSignInScreen has built the WPF control, so a repeat call only logs; Next,
    ''' Back and decline set it back to False.
    ''' </summary>
    Dim _reset As Boolean = False
    ''' <summary>
    ''' True once GenerateBiometric has run, so a repeat call only logs; delete_user, Next, Back and
    ''' decline set it back to False.
    ''' </summary>
    Dim _generateBiometric As Boolean = False
    ''' <summary>
    ''' Set to True only in cmdNext_Click, when the view model is in EnrollCompleted or
    ''' PreviouslyEnrolled mode; nothing in this class sets it back.
    ''' </summary>
    Public confirmed As Boolean = False
    ''' <summary>
    ''' Filled by GenerateBiometric and passed both to InsertUpdateBiometrics and to the FaceSignIn
    ''' constructor.
    ''' </summary>
    Dim _contactName As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Must run before ResetFaceSignInScreen, because the WPF control is built from the
    ''' BiometricSys, BiometricID and _contactName this method leaves on the current user.
    ''' </summary>
    Private Sub GenerateBiometric()
        Main.FaceScannerLog.WriteLine("GenerateBiometric Begin")
        Dim ds As DataSet
        If Not _generateBiometric Then
            Main.FaceScannerLog.WriteLine("_generateBiometric was false")
            ' Guests are named by GuestName and all other users by FirstName.
            _contactName = If(Main.o.CurrentUser.Guest, Main.o.CurrentUser.GuestName, Main.o.CurrentUser.FirstName)

            ' BiometricID STRANGERID is the value delete_user writes back after removing a guest
            ' from the scanner. Any other value means the guest already has an ID, so no insert
            ' runs, ds stays Nothing, and the block below is skipped.
            If Main.o.CurrentUser.BiometricID <> Main.STRANGERID Then
                Main.FaceScannerLog.WriteLine($"CurrentUser with ContactSys: {Main.o.CurrentUser.ContactSys} has a BiometricID: {Main.o.CurrentUser.BiometricID}.")
            Else
                Main.FaceScannerLog.WriteLine($"CurrentUser with ContactSys: {Main.o.CurrentUser.ContactSys} did not have a BiometricID. Inserting a new one.")
                ds = Main.daBoard.InsertUpdateBiometrics(Nothing, Nothing, _contactName, Main.g_OrganizationSys, Main.o.CurrentUser.ContactSys, Nothing)
            End If

            ' ds is still Nothing when the insert branch was skipped, because an unassigned local
            ' reference starts as Nothing.
            If Not ds Is Nothing Then
                If ds.Tables.Count > 0 Then
                    If ds.Tables(0).Rows(0)("BiometricSys") IsNot Nothing AndAlso ds.Tables(0).Rows(0)("BiometricID") IsNot Nothing Then
                        ' The first row of the first returned table supplies the new keys.
                        ' BiometricSys is parsed from its text, so a non-numeric value throws, and
                        ' the Catch in frmFaceSignIn_Load handles it.
                        Main.o.CurrentUser.BiometricSys = Integer.Parse(ds.Tables(0).Rows(0)("BiometricSys").ToString())
                        Main.o.CurrentUser.BiometricID = ds.Tables(0).Rows(0)("BiometricID").ToString()
                        Main.FaceScannerLog.WriteLine($"CurrentUser with ContactSys: {Main.o.CurrentUser.ContactSys} Is being assigned the BiometricID: {Main.o.CurrentUser.BiometricID} and BiometricSys: {Main.o.CurrentUser.BiometricSys}.")
                    End If
                End If
            End If

            ' Set even when no insert ran, so a second call in the same cycle does nothing but
            ' log.
            _generateBiometric = True
            Main.FaceScannerLog.WriteLine($"Generated Biometric ID: {Main.o.CurrentUser.BiometricID}")
        Else
            Main.FaceScannerLog.WriteLine("_generateBiometric was true")
        End If

        Main.FaceScannerLog.WriteLine("GenerateBiometric End")
    End Sub

    Private Sub ResetFaceSignInScreen()
        Main.FaceScannerLog.WriteLine("ResetFaceSignInScreen Begin")

        If Not _reset Then
            Main.FaceScannerLog.WriteLine("_reset was false")
            ' ResetTimer is passed in as a callback, so the control can restart the timer itself.
            wpfFaceSignIn = New FaceSignIn(o.CurrentUser.BiometricSys, o.CurrentUser.BiometricID, _contactName, Main.g_TempSensorWebSocket, Main.FaceScannerLog, AddressOf ResetTimer)
            wpfFaceSignIn.InitializeComponent()

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.FaceEnrollmentPromptMessage, wpfFaceSignIn.FaceEnrollmentPromptMessage, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.FaceEnrollmentTitle, wpfFaceSignIn.FaceEnrollmentTitle, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.FaceEnrollmentDirections, wpfFaceSignIn.FaceEnrollmentDirections, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.FaceScannerErrorMessage, wpfFaceSignIn.FaceScannerErrorMessage, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.FacePreviouslyEnrolledPromptMessage, wpfFaceSignIn.FacePreviouslyEnrolledPromptMessage, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.FaceEnrollmentDeclineBtn, wpfFaceSignIn.FaceEnrollmentDeclineBtn, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.FaceEnrollmentRegisterBtn, wpfFaceSignIn.FaceEnrollmentRegisterBtn, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.FaceEnrollmentRetakeBtn, wpfFaceSignIn.FaceEnrollmentRetakeBtn, True)
            ' DirectCast throws InvalidCastException if the control's DataContext is not a
            ' FaceSignInViewModel.
            viewModel = DirectCast(wpfFaceSignIn.DataContext, FaceSignInViewModel)

            ' These subscriptions let the view model drive the form: decline ends the step, screen
            ' updates restart the timer, and progress toggles Back and Next.
            AddHandler viewModel.Decline, AddressOf OnDeclineEvent
            AddHandler viewModel.ScreenUpdate, AddressOf OnScreenUpdate
            AddHandler viewModel.FaceEnrollmentProgress, AddressOf OnFaceEnrollmentProgress

            viewModel.FaceEnrollmentTitle = GlobalMessages.GetText(GlobalMessages.LabelMessages.FaceEnrollmentTitle)
            viewModel.FaceEnrollmentPromptMessage = GlobalMessages.GetText(GlobalMessages.LabelMessages.FaceEnrollmentPromptMessage)
            viewModel.FacePreviouslyEnrolledPromptMessage = GlobalMessages.GetText(GlobalMessages.LabelMessages.FacePreviouslyEnrolledPromptMessage)
            viewModel.FaceEnrollmentRetakeDirections = GlobalMessages.GetText(GlobalMessages.LabelMessages.FaceEnrollmentRetakeDirections)
            viewModel.FaceEnrollmentDirections = GlobalMessages.GetText(GlobalMessages.LabelMessages.FaceEnrollmentDirections)
            viewModel.FaceSignWelcomeMessage = GlobalMessages.GetText(GlobalMessages.LabelMessages.FaceSignWelcomeMessage)

            viewModel.FaceEnrollmentRegisterBtnText = GlobalMessages.GetText(GlobalMessages.ButtonMessages.FaceEnrollmentRegisterText)
            viewModel.FaceEnrollmentDeclineBtnText = GlobalMessages.GetText(GlobalMessages.ButtonMessages.FaceEnrollmentDeclineText)
            viewModel.FaceEnrollmentConfirmBtnText = GlobalMessages.GetText(GlobalMessages.ButtonMessages.FaceEnrollmentConfirmText)
            viewModel.FaceEnrollmentRetakeBtnText = GlobalMessages.GetText(GlobalMessages.ButtonMessages.FaceEnrollmentRetakeText)

            ' The texts above are assigned before Reset, and Reset runs before the control is
            ' placed on screen.
            viewModel.Reset()
            ctrlHost = New ElementHost With {
              .Dock = DockStyle.Fill
            }
            ' The host fills PanelFaceSignIn, and the WPF control becomes its child once the host
            ' is in the panel.
            PanelFaceSignIn.Controls.Add(ctrlHost)
            ctrlHost.Child = wpfFaceSignIn

            AddHandler wpfFaceSignIn.TouchUp, AddressOf Me.TouchScreenEvent

            _reset = True

            ' The panel is 200 pixels shorter than the form; for example, a form 1080 high gives a
            ' panel 880 high.
            Me.PanelFaceSignIn.Height = Me.Height - 200
            Main.FaceScannerLog.WriteLine("Face Sign In Reset")
            Main.Log.WriteLine("Face Sign In Reset")
        Else
            Main.FaceScannerLog.WriteLine("_reset was true")
        End If

        Main.FaceScannerLog.WriteLine("ResetFaceSignInScreen End")
    End Sub

    Private Sub OnScreenUpdate(ByVal sender As Object, ByVal e As EventArgs)
        Try

            ' Skips late events that arrive after the form is gone, since Invoke on a disposed
            ' form throws.
            If Me.IsDisposed Then
                Return
            End If

            ' WinForms controls must be touched on their own thread, so calls from another thread
            ' are marshalled through Invoke.
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(Sub()
                                                ResetTimer()
                                            End Sub))


            Else
                ResetTimer()

            End If
        Catch ex As Exception
            Main.FaceScannerLog.WriteLine("Exception in OnScreenUpdate:")
            Main.FaceScannerLog.WriteLine(ex)
            Main.Log.WriteLine("Exception in OnScreenUpdate:")
            Main.Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Resets both guards, deletes the scanner record, stores "declined", then advances as Next
    ''' would. Invoke runs the page change on the form's thread whichever thread raised the event.
    ''' </summary>
    Private Sub OnDeclineEvent(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Main.Log.WriteLine("Face Enrollment declined")
            Main.FaceScannerLog.WriteLine("Face Enrollment declined")
            _reset = False
            _generateBiometric = False
            Main.FaceScannerLog.WriteLine("Exception in OnDeclineEvent:")

            delete_user(Main.o.CurrentUser.BiometricID)
            UpdateFaceEnrollmentStatus(False)

            Me.Invoke(Sub()
                          o.LoadForm.GuestNextButton(Me)
                      End Sub)

        Catch ex As Exception
            Main.FaceScannerLog.WriteLine("Exception in OnDeclineEvent:")
            Main.FaceScannerLog.WriteLine(ex)
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub OnFaceEnrollmentProgress(ByVal sender As Object, ByVal e As FaceEnrollmentProgressEventArgs)
        Try
            ' With the setting off, progress events are ignored and Back and Next keep their
            ' current state.
            If Not g_DisableButtonsDuringFaceEnrollment Then
                Return
            End If

            If Me.IsDisposed Then
                Return
            End If

            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(Sub()
                                                EnableDisableButtons(e.DisableButtons)
                                            End Sub))

            Else
                EnableDisableButtons(e.DisableButtons)
            End If
        Catch ex As Exception
            Main.FaceScannerLog.WriteLine("Exception in OnFaceEnrollmentProgress:")
            Main.FaceScannerLog.WriteLine(ex)
            Main.Log.WriteLine("Exception in OnFaceEnrollmentProgress:")
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub EnableDisableButtons(disable As Boolean)

        If disable Then
            cmdBack.Enabled = False
            cmdNext.Enabled = False
        Else
            cmdBack.Enabled = True
            cmdNext.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Writes this question's answer row in g_GuestQuestionAnswers. It reuses CurrentAnswer when
    ''' one exists and otherwise creates a row and adds it at the end.
    ''' </summary>
    Private Sub UpdateFaceEnrollmentStatus(ByVal enrolled As Boolean, Optional cleared As Boolean = False)
        Main.FaceScannerLog.WriteLine("UpdateFaceEnrollmentStatus Begin")
        Dim bNew As Boolean
        Dim dr As DataRow = CurrentAnswer
        ' bNew is True when CurrentAnswer already held a row, so the Add at the end runs only for
        ' a row created here.
        bNew = (Not dr Is Nothing)
        If dr Is Nothing Then
            Main.FaceScannerLog.WriteLine("New row added to g_GuestQuestionAnswers")
            dr = g_GuestQuestionAnswers.NewRow
        End If
        dr("QuestionAnswerSys") = 0
        dr("QuestionSys") = QuestionSys
        dr("GuestLogSys") = 0
        dr("QuestionText") = QuestionText
        dr("CustomColumnSys") = CustomColumnSys
        dr("MappedColumnName") = MappedColumnName
        If enrolled = True Then
            dr("Answer") = "enrolled"
            dr("CustomColumnValueToDBType") = "enrolled"
            Main.FaceScannerLog.WriteLine("Face Enrollment Status set to enrolled")
            Main.Log.WriteLine("Face Enrollment Status set to enrolled")
        Else
            dr("Answer") = "declined"
            dr("CustomColumnValueToDBType") = "declined"
            Main.FaceScannerLog.WriteLine("Face Enrollment Status set to declined")
            Main.Log.WriteLine("Face Enrollment Status set to declined")
        End If
        ' Clearing blanks only Answer. For example, Back calls (False, True), which leaves Answer
        ' "" while CustomColumnValueToDBType stays "declined".
        If cleared = True Then
            dr("Answer") = ""
            Main.FaceScannerLog.WriteLine("Face Enrollment Status cleared")
            Main.Log.WriteLine("Face Enrollment Status cleared")
        End If
        ' An existing row is already in a table, so only a freshly created row is added.
        If Not bNew Then g_GuestQuestionAnswers.Rows.Add(dr)
        Main.FaceScannerLog.WriteLine("UpdateFaceEnrollmentStatus End")
    End Sub


    Public Property UseStyle() As Boolean
        Get
            UseStyle = bUseStyle
        End Get
        Set(ByVal Value As Boolean)
            bUseStyle = Value
            ' The style flag also drives the base form's background image.
            Me.UseBackgroundImage = bUseStyle
        End Set
    End Property

    ''' <summary>
    ''' Removes the guest from the scanner through the view model. It then sets BiometricID back to
    ''' STRANGERID and BiometricSys to -1, so the next GenerateBiometric call inserts a fresh
    ''' record.
    ''' </summary>
    Sub delete_user(ByVal _biometricId As String)
        Main.FaceScannerLog.WriteLine($"Deleting user with Biomtric ID {_biometricId} off of scanner")
        Main.Log.WriteLine($"Deleting user with Biomtric ID {_biometricId} off of scanner")
        _generateBiometric = False

        viewModel.DeleteUser(_biometricId)
        Main.FaceScannerLog.WriteLine("o.CurrentUser BiometricID and BiometricSys reset")
        Main.o.CurrentUser.BiometricID = Main.STRANGERID
        Main.o.CurrentUser.BiometricSys = -1
    End Sub

    Private Sub cmdNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Main.FaceScannerLog.WriteLine("cmdNext_Click Begin")
        Try

            ' Both a fresh enrollment and a match to an earlier one count as success and store
            ' "enrolled".
            If viewModel.Mode = FaceSignInMode.EnrollCompleted OrElse viewModel.Mode = FaceSignInMode.PreviouslyEnrolled Then
                Main.FaceScannerLog.WriteLine("User's FaceData collected")
                confirmed = True

                UpdateFaceEnrollmentStatus(True)
                If viewModel.RawImage IsNot Nothing Then
                    Dim bdImage As New DAEIOBoard.BasicData.BDImage
                    bdImage.ImageData = viewModel.RawImage
                    ' The image name is built from BiometricSys; for example, BiometricSys 42
                    ' gives "BioId_42.jpeg". The image is stored under this question's
                    ' QuestionSys.
                    bdImage.FileName = "BioId_" & o.CurrentUser.BiometricSys & ".jpeg"
                    o.CurrentUser.GuestImages.AddOrUpdate(QuestionSys, bdImage)
                End If
            Else
                Main.Log.WriteLine("Next button clicked but User's face data was not loaded")
                Main.FaceScannerLog.WriteLine("Next button clicked but User's face data was not loaded")
                ' The view model is told the enrollment was cancelled before the record is deleted
                ' from the scanner. No answer row is written on this path.
                viewModel.EnrollCancelled = True

                delete_user(Main.o.CurrentUser.BiometricID)
            End If

            ' Both guards are reset on every exit, so the next GenerateBiometric and
            ' ResetFaceSignInScreen calls run their full bodies again.
            _reset = False
            _generateBiometric = False
            o.LoadForm.GuestNextButton(Me)
        Catch ex As Exception
            Main.FaceScannerLog.WriteLine("Exception in cmdNext_Click")
            Main.FaceScannerLog.WriteLine(ex)
            Main.Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
        End Try
        Main.FaceScannerLog.WriteLine("cmdNext_Click End")
    End Sub

    Private Sub cmdNext_Back(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Main.FaceScannerLog.WriteLine("cmdNext_Back Begin")
        Try

            ' A guest who was already enrolled keeps their scanner record and their answer when
            ' going back.
            If Not viewModel.PreviouslyEnrolled Then
                Main.Log.WriteLine("Back button clicked, deleting enrollment")
                Main.FaceScannerLog.WriteLine("Back button clicked, deleting enrollment")
                viewModel.EnrollCancelled = True
                delete_user(Main.o.CurrentUser.BiometricID)

                UpdateFaceEnrollmentStatus(False, True)
            End If

            _reset = False
            _generateBiometric = False
            o.LoadForm.GuestBackButton(False, Me)
        Catch ex As Exception
            Main.FaceScannerLog.WriteLine("Exception in cmdNext_Back")
            Main.FaceScannerLog.WriteLine(ex)
            Main.Log.WriteLine(ex)
            AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
        End Try
        Main.FaceScannerLog.WriteLine("cmdNext_Back End")
    End Sub

    Private Sub frmFaceSignIn_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The view model is cleaned up before both references are dropped.
        viewModel.CleanUp()
        viewModel = Nothing
        wpfFaceSignIn = Nothing
    End Sub

    Private Sub frmFaceSignIn_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Main.FaceScannerLog.WriteLine("frmFaceSignIn_Load Begin")

            Main.globalClass.ResizeFormControls(Me, 16.0F)

            ' GenerateBiometric must come first, because ResetFaceSignInScreen reads the biometric
            ' keys and contact name it sets.
            GenerateBiometric()
            Me.ResetFaceSignInScreen()

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestFacialEnrollNext, cmdNext, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestFacialEnrollBack, cmdBack, True)

            Main.FaceScannerLog.WriteLine("frmFaceSignIn_Load End")
        Catch ex As Exception
            Main.FaceScannerLog.WriteLine("Exception in frmFaceSignIn_Load")
            Main.FaceScannerLog.WriteLine(ex)
            Main.Log.WriteLine(ex)
        End Try
        Main.FaceScannerLog.WriteLine("frmFaceSignIn_Load End")
    End Sub

    ''' <summary>
    ''' Hooked to the WPF control's TouchUp, so each touch restarts the timer.
    ''' </summary>
    Public Sub TouchScreenEvent()
        ResetTimer()
    End Sub
End Class
