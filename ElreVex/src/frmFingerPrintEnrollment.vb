' Drives a Windows Forms screen that captures raw grayscale fingerprint samples, checks them and
' stores them on a server for one user. The user is either preset or picked from an organization
' list. Button clicks set the shared SampleCaptured callback in FPAuthenticationHandlers and call
' SetAction, and the callback, FingerprintEnrolled or FingerprintVerified, then receives raw
' sample bytes, calls the web service and reports back through delegate fields. Those delegates
' marshal onto the UI thread with BeginInvoke, where UIUpdateMessageBox shows the text and, for
' certain message strings, also changes button state. Saving, loading and removing samples run on
' their own threads, while _ISBusy and the cancel button's Tag track whether an operation is in
' progress.
Imports ElreVex.FPAuthenticationHandlers

Public Class frmFingerPrintEnrollment
    Inherits frmBase


#Region " Variables "

    ''' <summary>
    ''' True selects admin mode in Load, and on close it sends the user to MainScreen instead of
    ''' LoggedIn; only the constructor sets it.
    ''' </summary>
    Private _Admin As Boolean = False
    ''' <summary>
    ''' 'flag indicating that an operation is executing so ignore action and wait until operation completes
    ''' </summary>
    ''' <remarks></remarks>
    Private _ISBusy As Boolean = False
    ''' <summary>
    ''' Supplied only for user mode, where LoadUserMode reads its UserSys and FullName once;
    ''' Nothing, or admin mode, selects the combo-based flow instead.
    ''' </summary>
    Private _SelectedUser As User
    ''' <summary>
    ''' Controls whether Verify, Load and Remove are offered in user mode, whether samples load
    ''' automatically on open, and which screen the close path returns to.
    ''' </summary>
    Private _AllowEdit As Boolean
    ''' <summary>
    ''' Key of the user being worked on, passed to every web service call; it comes from
    ''' _SelectedUser in user mode or from the combo's UserSys value in admin mode.
    ''' </summary>
    Private _SelectedUserSys As Integer
    ''' <summary>
    ''' Three raw sample buffers indexed 0 to 2 by templateNo, filled by capture or by loading from
    ''' the server and sent together by SaveTemplates; both the UI thread and worker threads read
    ''' and replace it.
    ''' </summary>
    Private _Imgs As Byte()()
    ''' <summary>
    ''' Worker threads for save, remove and load; AbortAllThreads aborts whichever were started when
    ''' the user changes or the form closes.
    ''' </summary>
    Dim SavingThread As Threading.Thread
    Dim DeleteEnrollmentThread As Threading.Thread
    Dim LoadingImageThread As Threading.Thread
#End Region

    ''' <summary>
    ''' When True, UIUpdatePictureBox also shows each image in the large CurrentFingerPrint box;
    ''' cmdLoad_Click turns it off so loaded samples fill only the thumbnails, and both capture
    ''' paths turn it back on.
    ''' </summary>
    Private LoadCurrentFingerPrint As Boolean = True
    Private Const scale_factor = 0.625
    Private Const Actual_factor = 0.75
    ''' <summary>
    ''' Slot 0 to 2 that the next accepted enrollment sample fills; it advances only on a good
    ''' sample and can be set directly by clicking a thumbnail.
    ''' </summary>
    Private templateNo As Integer = 0
    Private resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager()
    ''' <summary>
    ''' UIUpdateMessageBox compares incoming text against these fields by value, so several of them
    ''' act as commands that change button state as well as text; UserHasNotFingerprintEnrolled has
    ''' the same text as UserIsNotRegisetered and would therefore take the same branch.
    ''' </summary>
    Private SaveMessage As String = "Click button to save these samples."
    Private FinishMessage As String = "Congratulations, registration was a success. You can now login using your fingerprint."
    Private RemoveEnrollmentMessage As String = "Registered samples removed successfully."
    Private UserRegisteredMessage As String = "User already registered."
    Private UserIsNotRegisetered As String = "User does not have any fingerprints enrolled."
    Private UserHasNotFingerprintEnrolled As String = "User does not have any fingerprints enrolled."
    Private LoadingFinished As String = "Loading Images Finished."
    Private CheckingImageQuality As String = "Checking image quality from server, please wait."
    Private PutFingerIntoDevice As String = "Put finger into scanner, please ..."
    Private PoorImageQuality As String = "Poor quality sample, please place your finger on the scanner again."
    Private FingerprintCaptured As String = "Fingerprint captured, please wait."
    Private DeviceNotConnected As String = "No scanner detected, connect it and try again."
    Private OperationCancelled As String = "Operation Cancelled"
    Private GettingMatchingScore As String = "Getting matching score from server, please wait."
    Private RemoveEnrollmentFailed As String = "Remove registered samples failed, please try again."
    Private CheckUserRegisteration As String = "Checking if user is registered for this feature, please wait."
    Private ProblemInWebService As String = "The fingerprint authentication engine on the EIOBoard server is not installed correctly or does not have a valid license. Please check the server and try again."

    ''' <summary>
    ''' _ShowVerify and _ShowLoad set the Verify and Load buttons' visibility once in Load, while
    ''' _ShowRemoveEnrollment is read each time UserRegisteredMessage arrives; all three stay True
    ''' in admin mode and follow _AllowEdit in user mode.
    ''' </summary>
    Private _ShowVerify As Boolean = True
    Private _ShowLoad As Boolean = True
    Private _ShowRemoveEnrollment As Boolean = True

#Region "Initializing"
    ''' <summary>
    ''' Only stores the arguments; the mode is chosen later in Load, where a non-null user together
    ''' with IsAdmin False selects user mode.
    ''' </summary>
    Public Sub New(ByVal IsAdmin As Boolean, Optional ByVal user As User = Nothing, Optional ByVal AllowEdit As Boolean = False)
        InitializeComponent()
        _Admin = IsAdmin
        _SelectedUser = user
        _AllowEdit = AllowEdit
    End Sub

    ''' <summary>
    ''' Configures the form for one preset user: the picker is hidden, Enroll, Verify and Load are
    ''' enabled up front, and the optional buttons follow _AllowEdit.
    ''' </summary>
    Sub LoadUserMode()
        _SelectedUserSys = CInt(_SelectedUser.UserSys)

        cmdEnroll.Enabled = True
        cmdVerify.Enabled = True
        cmdLoad.Enabled = True
        cmboUsers.Visible = False

        _ShowVerify = _AllowEdit
        _ShowLoad = _AllowEdit
        _ShowRemoveEnrollment = _AllowEdit

        lblUser.Text = "Fingerprint Enrollment Process For " & _SelectedUser.FullName
        ' With edit rights the user's stored samples load immediately; Load has already created
        ' the delegates that this loading thread reports through.
        If _AllowEdit Then cmdLoad_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Admin mode starts with Enroll and Verify disabled until a user is chosen; LoadUsersCombo
    ''' enables the picker only when the query returns rows.
    ''' </summary>
    Sub LoadAdminMode()
        cmdEnroll.Enabled = False
        cmdVerify.Enabled = False
        cmboUsers.Enabled = False
        cmboUsers.Visible = True

        _ShowVerify = True
        _ShowLoad = True
        _ShowRemoveEnrollment = True

        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SelectTheUserToEnrollFingerprintFeatureFor, lblUser, True)
        txtMessage.Text = "Select User and begin enrollment. "

        LoadUsersCombo()
    End Sub

    ''' <summary>
    ''' Resets the shared FPAuthenticationHandlers callbacks so that only the capture notification
    ''' is routed here, to SampledCaptured, and no sample callback is active until BeginEnrollment
    ''' or BeginVerification sets one.
    ''' </summary>
    Public Sub AssignEvents()
        Try
            FPAuthenticationHandlers.userAuthenticated = Nothing
            FPAuthenticationHandlers.UserIdentified = Nothing
            FPAuthenticationHandlers.FingerPrintCaptured = AddressOf Me.SampledCaptured
            FPAuthenticationHandlers.SampleCaptured = Nothing

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This runs on every activation, so button texts and Tags are reset each time the form comes
    ''' back to the front, except Cancel while a capture is running.
    ''' </summary>
    Private Sub frmFingerPrintEnrollment_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Enroll, cmdEnroll, True)
            cmdEnroll.Tag = GlobalMessages.ButtonMessages.Enroll

            ' A non-null SampleCaptured means a capture is in progress, so the Cancel label and
            ' Tag set by BeginEnrollment or BeginVerification are kept.
            If SampleCaptured Is Nothing Then
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Close, cmdCancel, True)
                cmdCancel.Tag = GlobalMessages.ButtonMessages.Close
            End If

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Save, cmdFinish, True)
            cmdFinish.Tag = GlobalMessages.ButtonMessages.Save

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Verify, cmdVerify, True)
            cmdVerify.Tag = GlobalMessages.ButtonMessages.Verify

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Removeenrollment, cmdRemoveEnrollment, True)
            cmdRemoveEnrollment.Tag = GlobalMessages.ButtonMessages.Removeenrollment

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Load, cmdLoad, True)
            cmdLoad.Tag = GlobalMessages.ButtonMessages.Load

            ' In user mode the name label set by LoadUserMode is left alone; otherwise the
            ' select-user prompt is restored.
            If _SelectedUser Is Nothing OrElse _Admin Then GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SelectTheUserToEnrollFingerprintFeatureFor, lblUser, True)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmFingerPrintEnrollment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Log.WriteLine("Loading Fingerprint Enrollment")
            ' The delegate fields must exist before LoadUserMode runs, because it can start the
            ' loading thread that reports through them; worker code checks each field for Nothing
            ' before invoking it.
            SetQualityMeter = New dlg_SetQuality(AddressOf UpdateQualityMeter)
            UpdateMessageTextBox = New dlg_UpdateLabel(AddressOf UpdateMessageBox)
            UpdateFrameLabel = New dlg_UpdateLabel(AddressOf UpdateFramelbl)
            UpdateImageBox = New dlg_UpdatePicBox(AddressOf UpdatePictureBox)
            If Not _SelectedUser Is Nothing AndAlso Not _Admin Then
                LoadUserMode()
            Else
                LoadAdminMode()
            End If

            ' Applied after the mode methods because they set the _Show flags; the visibility of
            ' cmdRemoveEnrollment is left to later messages.
            cmdVerify.Visible = _ShowVerify
            cmdLoad.Visible = _ShowLoad

            If globalClass Is Nothing Then globalClass = New Globals
            globalClass.ResizeFormControls(Me, 16)
            txtMessage.BackColor = Color.White

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each of the three references is checked and aborted under its own Try, so an exception from
    ''' one Abort does not stop the others.
    ''' </summary>
    Private Sub AbortAllThreads()
        If SavingThread IsNot Nothing Then
            Try
                SavingThread.Abort()
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        If DeleteEnrollmentThread IsNot Nothing Then
            Try
                DeleteEnrollmentThread.Abort()
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        If LoadingImageThread IsNot Nothing Then
            Try
                LoadingImageThread.Abort()
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' The Tag, not the button text, tells whether an operation is running: Cancel stops
            ' capture and keeps the form open, and any other Tag closes the form.
            If cmdCancel.Tag = GlobalMessages.ButtonMessages.Cancel Then 'Operation Cancel
                ' Cleared first because the OperationCancelled branch of UIUpdateMessageBox
                ' changes the buttons but leaves the text box as it was.
                UIUpdateMessageBox("")
                CancelOperations()
            Else
                ' On the closing path, background work is aborted and the shared
                ' FingerPrintsEnrollmentForm reference is cleared before switching screens; a
                ' non-admin allowed to edit goes to LoggedIn and everyone else to MainScreen.
                AbortAllThreads()
                FingerPrintsEnrollmentForm = Nothing
                If Not _Admin AndAlso _AllowEdit Then
                    o.LoadForm.LoggedIn(Nothing)
                Else
                    o.LoadForm.MainScreen(False, Nothing)
                End If

                Me.Close()
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the user picker from eb_GetOrganizationUsers for g_OrganizationSys, passing the value
    ''' through DBIn before it is concatenated into the command text. The picker shows CustomName
    ''' and yields UserSys. It is enabled only when at least one row comes back; otherwise it stays
    ''' disabled as LoadAdminMode left it.
    ''' </summary>
    Private Sub LoadUsersCombo()
        Try
            Dim DT As New DataSet

            Dim OrganizationSys = g_OrganizationSys
            DT = o.DataAccess.LoadSQLFromWeb("Exec dbo.eb_GetOrganizationUsers @OrganizationSys= " & o.DataAccess.DBIn(OrganizationSys, False, False, False, False))
            If DT IsNot Nothing AndAlso DT.Tables.Count > 0 AndAlso DT.Tables(0).Rows.Count > 0 Then
                cmboUsers.DisplayMember = "CustomName"
                cmboUsers.ValueMember = "UserSys"
                cmboUsers.DataSource = DT.Tables(0)
                ' Selection changes raise cmboUsers_SelectedIndexChanged, which is where Load and
                ' Enroll become enabled and _SelectedUserSys is set.
                cmboUsers.SelectedIndex = 0
                cmboUsers.Enabled = True
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Refuses to start while another operation holds _ISBusy or when neither sensor type reports
    ''' connected. It sets _ISBusy itself, and the flag stays set across all samples until
    ''' CancelOperations or a finished save clears it.
    ''' </summary>
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnroll.Click
        Try
            'flag indicating that an operation is executing so ignore action and wait until operation completes
            If _ISBusy Then Exit Sub
            If Not FTRSensorConnected AndAlso Not DigitalPersonaSensorConnected Then
                txtMessage.Text = DeviceNotConnected
                Exit Sub
            End If

            _ISBusy = True
            BeginEnrollment()

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form into capture mode: conflicting buttons are disabled, Cancel replaces Close,
    ''' the large image and quality meter are cleared while thumbnails stay, and the counters
    ''' restart at slot 0. The last two lines hand control to the handler module, pointing
    ''' SampleCaptured at FingerprintEnrolled and setting the action to Enrollment, the string that
    ''' SampledCaptured compares against.
    ''' </summary>
    Private Sub BeginEnrollment()
        Try
            cmdFinish.Enabled = False
            cmdLoad.Enabled = False
            cmdRemoveEnrollment.Enabled = False

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Cancel, cmdCancel, True)
            cmdCancel.Tag = GlobalMessages.ButtonMessages.Cancel

            cmdVerify.Enabled = False
            LoadCurrentFingerPrint = True

            ClearPreviosEnrollmentData(False)

            UIUpdateMessageBox("Put your finger on scanner please.")
            templateNo = 0
            numberOfGoodTemplates = 0

            UIUpdateFramelbl("Sample 1 Out of 3")
            ' An existing array is reused, so samples loaded or captured earlier stay in any slot
            ' not yet recaptured; a user change sets it to Nothing, which gives three fresh slots
            ' here.
            If _Imgs Is Nothing Then
                ReDim _Imgs(2)
            End If
            SampleCaptured = AddressOf FingerprintEnrolled
            SetAction("Enrollment")
        Catch ex As Exception
            Log.WriteLine(ex)
            ' A failure while starting backs out through CancelOperations, which also clears
            ' _ISBusy.
            CancelOperations()

        End Try
    End Sub

    ''' <summary>
    ''' Unlike enrollment, this sets _ISBusy itself and leaves templateNo and _Imgs untouched; the
    ''' next sample goes to FingerprintVerified under the Verification action.
    ''' </summary>
    Private Sub BeginVerification()
        Try

            _ISBusy = True
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Cancel, cmdCancel, True)
            cmdCancel.Tag = GlobalMessages.ButtonMessages.Cancel

            LoadCurrentFingerPrint = True

            numberOfGoodTemplates = 0

            ClearPreviosEnrollmentData(False)

            UIUpdateMessageBox(PutFingerIntoDevice)

            SampleCaptured = AddressOf FingerprintVerified
            SetAction("Verification")
        Catch ex As Exception
            Log.WriteLine(ex)
            Try
                CancelOperations()
            Catch ex1 As Exception
                Log.WriteLine(ex1)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Capture is stopped first through CancelOperations, which also disables Finish and restores
    ''' Close. The sensor check then returns before saving if no scanner is connected; otherwise
    ''' SaveTemplates runs on SavingThread with _ISBusy set.
    ''' </summary>
    Private Sub cmdFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFinish.Click
        Try

            CancelOperations()

            If Not FTRSensorConnected AndAlso Not DigitalPersonaSensorConnected Then
                txtMessage.Text = DeviceNotConnected
                Exit Sub
            End If

            _ISBusy = True
            UIUpdateMessageBox("Saving Now ...")
            cmdFinish.Enabled = False

            SavingThread = New Threading.Thread(AddressOf SaveTemplates)
            SavingThread.Start()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on SavingThread and sends all three slots to the Enroll service in one request. Finish
    ''' becomes enabled after one good sample, so later slots can still be Nothing or hold older
    ''' data. Success posts FinishMessage, which enables Verify, Load and Remove and relabels Enroll
    ''' as ReEnroll; failure or an exception posts the retry text, and _ISBusy is cleared either
    ''' way.
    ''' </summary>
    Private Sub SaveTemplates()
        Try
            If daBoard.WS.MyService.Enroll(_SelectedUserSys, g_OrganizationSys, _Imgs(0), _Imgs(1), _Imgs(2)) = True Then
                If (UpdateMessageTextBox IsNot Nothing) Then UpdateMessageTextBox.Invoke(FinishMessage)
            Else
                If (UpdateMessageTextBox IsNot Nothing) Then UpdateMessageTextBox.Invoke("Problem in saving your samples. please try again .")
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
            Try
                If (UpdateMessageTextBox IsNot Nothing) Then UpdateMessageTextBox.Invoke("Problem in saving your samples. please try again .")
            Catch ex1 As Exception
                Log.WriteLine(ex1)
            End Try
        Finally
            _ISBusy = False
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same busy and sensor checks as Enroll before starting a one-sample verification.
    ''' </summary>
    Private Sub cmdVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVerify.Click
        Try

            'flag indicating that an operation is executing so ignore action and wait until operation completes
            If _ISBusy Then Exit Sub
            If Not FTRSensorConnected AndAlso Not DigitalPersonaSensorConnected Then
                txtMessage.Text = DeviceNotConnected
                Exit Sub
            End If
            BeginVerification()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread and acts as a small state machine. The message is compared by value
    ''' with the text fields, and a match changes button state; LoadingFinished, for example,
    ''' re-enables the picker, Enroll and Load without changing the text. Text that matches none of
    ''' them is simply shown, so new messages must not reuse the text of a command field.
    ''' </summary>
    Sub UIUpdateMessageBox(ByVal message As String)
        Try
            ' Posted from the Finally of LoadUserFingerPrints, so it arrives after a successful
            ' load, an empty result or a failure.
            If message = LoadingFinished Then 'loading pics finished
                cmboUsers.Enabled = True
                cmdEnroll.Enabled = True
                cmdLoad.Enabled = True
            ElseIf message = SaveMessage Then 'Click again to save
                cmdFinish.Enabled = True
                txtMessage.Text = message
                txtMessage.Refresh()
            ElseIf message = FinishMessage Then 'Congratulations, registration was a success. You can now login using your fingerprint.
                cmdVerify.Enabled = True
                cmdLoad.Enabled = True
                cmdRemoveEnrollment.Enabled = True
                cmdRemoveEnrollment.Visible = True
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ReEnroll, cmdEnroll, True)
                cmdEnroll.Tag = GlobalMessages.ButtonMessages.ReEnroll
                txtMessage.Text = message
                txtMessage.Refresh()
            ElseIf message = RemoveEnrollmentMessage Then ' "Registered samples removed successfully." 
                cmdRemoveEnrollment.Visible = False
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Enroll, cmdEnroll, True)
                cmdEnroll.Tag = GlobalMessages.ButtonMessages.Enroll
                txtMessage.Text = message ' "Registered samples removed successfully." 
                txtMessage.Refresh()
            ElseIf message = UserRegisteredMessage Then 'User already registered.
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ReEnroll, cmdEnroll, True)
                cmdEnroll.Tag = GlobalMessages.ButtonMessages.ReEnroll
                cmdEnroll.Enabled = True
                cmdRemoveEnrollment.Visible = _ShowRemoveEnrollment
                cmdVerify.Enabled = True
                'If user is registered clear the message text box so fingerprints can be viewed clearly
                txtMessage.Text = ""
                txtMessage.Refresh()
                cmdRemoveEnrollment.Refresh()
            ElseIf message = UserIsNotRegisetered Then 'User does not have any fingerprints enrolled.
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Enroll, cmdEnroll, True)
                cmdEnroll.Tag = GlobalMessages.ButtonMessages.Enroll
                cmdEnroll.Refresh()
                cmdVerify.Enabled = False
                cmdRemoveEnrollment.Visible = False
                cmdRemoveEnrollment.Refresh()
                txtMessage.Text = message
                txtMessage.Refresh()
            ElseIf message = CheckingImageQuality Then 'then lets hide the numbers 
                picBoxEmp1.Visible = False
                picBoxEmp2.Visible = False
                picBoxEmp3.Visible = False
                picBoxFull1.Visible = False
                picBoxFull2.Visible = False
                picBoxFull3.Visible = False
                lblQualityMeter.Visible = False

                picBoxEmp1.Refresh()
                picBoxEmp2.Refresh()
                picBoxEmp3.Refresh()
                picBoxFull1.Refresh()
                picBoxFull2.Refresh()
                picBoxFull3.Refresh()
                lblQualityMeter.Refresh()
                txtMessage.Text = message
                txtMessage.Refresh()

            ElseIf message = PoorImageQuality Then 'Poor quality sample, please place your finger on the scanner again.
                cmdFinish.Refresh()
                txtMessage.Text = message
                txtMessage.Refresh()
            ElseIf message = PutFingerIntoDevice Then 'Put finger into scanner, please ...
                txtMessage.Text = message
                txtMessage.Refresh()
                ' PutFingerIntoDevice follows each accepted sample, so Finish becomes clickable
                ' once a slot has been filled since enrollment began; BeginVerification also posts
                ' it, after resetting the count to 0.
                If numberOfGoodTemplates > 0 Then
                    cmdFinish.Enabled = True
                Else
                    cmdFinish.Enabled = False
                End If

            ElseIf message = OperationCancelled Then 'Close form
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Close, cmdCancel, True)
                cmdCancel.Tag = GlobalMessages.ButtonMessages.Close
                cmdLoad.Enabled = True
                cmdFinish.Enabled = False
            Else
                txtMessage.Text = message
                txtMessage.Refresh()
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Sub UIUpdateFramelbl(ByVal message As String)
        Try

            lblFrame.Text = message
            lblFrame.Refresh()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Ind 0 to 2 selects a thumbnail. Any other value, such as the -1 used by FingerprintVerified,
    ''' updates only the large image, and only while LoadCurrentFingerPrint is True; the same Bitmap
    ''' object may be assigned to two boxes.
    ''' </summary>
    Sub UIUpdatePictureBox(ByVal Ind As Integer, ByVal Img As Bitmap)
        Try
            Dim img2 As Bitmap
            If LoadCurrentFingerPrint Then
                Dim img1 As Bitmap = Img
                CurrentFingerPrint.Image = img1
                CurrentFingerPrint.Refresh()


            End If

            img2 = Img
            If Ind = 0 Then
                picBoxFingerPrint1.Image = img2
                picBoxFingerPrint1.Refresh()

            ElseIf Ind = 1 Then

                picBoxFingerPrint2.Image = img2
                picBoxFingerPrint2.Refresh()
            ElseIf Ind = 2 Then

                picBoxFingerPrint3.Image = img2
                picBoxFingerPrint3.Refresh()
            End If


        Catch ex As Exception
            Log.WriteLine(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Draws a three-step meter by swapping empty and full images, showing each step up to qlty as
    ''' full. For qlty 2, steps 1 and 2 are full and step 3 is empty, with the label (2 out of 3).
    ''' Values above 3 show all steps full and are capped to 3 in the label, while 0 or less shows
    ''' all steps empty and prints the raw number.
    ''' </summary>
    Sub UISetQualityMeter(ByVal qlty As Integer)
        Try
            picBoxEmp1.Visible = True
            picBoxEmp2.Visible = True
            picBoxEmp3.Visible = True
            picBoxFull1.Visible = False
            picBoxFull2.Visible = False
            picBoxFull3.Visible = False

            If qlty >= 1 Then
                picBoxEmp1.Visible = False
                picBoxFull1.Visible = True
            End If
            If qlty >= 2 Then
                picBoxEmp2.Visible = False
                picBoxFull2.Visible = True
            End If
            If qlty >= 3 Then
                picBoxEmp3.Visible = False
                picBoxFull3.Visible = True
            End If
            ' Kept as a String so the label can be joined with +; the Integer is converted on
            ' assignment.
            Dim dispalyqlty As String
            If qlty > 3 Then
                dispalyqlty = 3
            Else
                dispalyqlty = qlty
            End If
            lblQualityMeter.Text = "(" + dispalyqlty + " out of 3" + ")"
            lblQualityMeter.Visible = True
            lblQualityMeter.Refresh()

            picBoxEmp1.Refresh()
            picBoxEmp2.Refresh()
            picBoxEmp3.Refresh()
            picBoxFull1.Refresh()
            picBoxFull2.Refresh()
            picBoxFull3.Refresh()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


#End Region

#Region " Updating UI Controls "

    ''' <summary>
    ''' Entry point for worker threads. Off the UI thread it queues UIUpdateMessageBox with
    ''' BeginInvoke and returns without waiting, so the caller carries on before the UI changes; on
    ''' the UI thread it runs immediately.
    ''' </summary>
    Public Sub UpdateMessageBox(ByVal message As String)
        Try

            If Me.InvokeRequired Then
                Dim d As New dlg_UpdateLabel(AddressOf UIUpdateMessageBox)
                Me.BeginInvoke(d, New Object() {message})
            Else
                UIUpdateMessageBox(message)
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same marshaling pattern, applied to the frame label.
    ''' </summary>
    Public Sub UpdateFramelbl(ByVal message As String)
        Try

            If Me.InvokeRequired Then
                Dim d As New dlg_UpdateLabel(AddressOf UIUpdateFramelbl)
                Me.BeginInvoke(d, New Object() {message})
            Else
                UIUpdateFramelbl(message)
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The index and Bitmap are packed into the argument array in the delegate's parameter order.
    ''' </summary>
    Public Sub UpdatePictureBox(ByVal Ind As Integer, ByVal Img As Bitmap)
        Try
            If Me.InvokeRequired Then
                Dim d As New dlg_UpdatePicBox(AddressOf UIUpdatePictureBox)
                Dim params() As Object = {Ind, Img}
                Me.BeginInvoke(d, params)
            Else
                UIUpdatePictureBox(Ind, Img)
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Private, and reached through the SetQualityMeter field from FingerprintEnrolled.
    ''' </summary>
    Private Sub UpdateQualityMeter(ByVal qlty As Integer)
        Try

            If Me.InvokeRequired Then
                Dim d As New dlg_SetQuality(AddressOf UISetQualityMeter)
                Me.BeginInvoke(d, New Object() {qlty})
            Else
                UISetQualityMeter(qlty)
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

#Region "Sample Capturing Code"

    ''' <summary>
    ''' AssignEvents wires this as FingerPrintCaptured. It only posts an interim wait message chosen
    ''' by EnrollmentAction, using the same Enrollment and Verification strings passed to SetAction,
    ''' and does nothing for any other action.
    ''' </summary>
    Public Sub SampledCaptured()
        Try

            If EnrollmentAction = "Enrollment" Then
                If (UpdateMessageTextBox IsNot Nothing) Then UpdateMessageTextBox.Invoke(CheckingImageQuality)

            ElseIf EnrollmentAction = "Verification" Then
                If (UpdateMessageTextBox IsNot Nothing) Then UpdateMessageTextBox.Invoke(GettingMatchingScore)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles one enrollment sample: the raw bytes are shown and graded by the CheckImageQuality
    ''' service, then either stored in slot templateNo or rejected with a Redo label for the same
    ''' slot. The service result is shifted up by one, so a returned -1 becomes 0 (server problem
    ''' message) and 0 becomes 1 (poor quality), while anything higher is accepted. A returned 2,
    ''' for example, becomes 3, fills the slot, advances templateNo and shows a full meter.
    ''' </summary>
    Public Sub FingerprintEnrolled(ByRef dest() As Byte)
        Try

            Dim width As Integer = 320
            Dim height As Integer = 480
            ' A 275000-byte buffer is decoded as 500 by 550 pixels (500 × 550 = 275000); any other
            ' length is decoded as 320 by 480.
            If dest.Length = 275000 Then  ' Digital Persona RAW Width And Height = 500 X 550 respectively
                width = 500
                height = 550
            End If

            Dim img As Bitmap = ImageProcessor.GetImageFromGrayscaleByteArray(dest, width, height)


            ' Shown in slot templateNo before grading, so a rejected sample still replaces that
            ' thumbnail until it is recaptured.
            If (UpdateImageBox IsNot Nothing) Then UpdateImageBox.Invoke(templateNo, img)


            Dim ReturnValue As Integer
            ReturnValue = daBoard.WS.MyService.CheckImageQuality(dest)
            ReturnValue += 1

            If (ReturnValue <= 1) Then

                If ReturnValue = 0 Then
                    If (UpdateMessageTextBox IsNot Nothing) Then UpdateMessageTextBox.Invoke(ProblemInWebService)
                Else
                    If (UpdateMessageTextBox IsNot Nothing) Then UpdateMessageTextBox.Invoke(PoorImageQuality)
                End If
                If (SetQualityMeter IsNot Nothing) Then SetQualityMeter.Invoke(ReturnValue)
                If templateNo = 0 Then '' set next frame
                    If (UpdateFrameLabel IsNot Nothing) Then UpdateFrameLabel.Invoke("Sample 1 Out of 3 (Redo)")
                ElseIf templateNo = 1 Then '' set next frame

                    If (UpdateFrameLabel IsNot Nothing) Then UpdateFrameLabel.Invoke("Sample 2 Out of 3 (Redo)")
                ElseIf templateNo = 2 Then
                    If (UpdateFrameLabel IsNot Nothing) Then UpdateFrameLabel.Invoke("Sample 3 Out of 3 (Redo)")
                End If
            Else


                ' The slot ends up holding the caller's array, because the empty array assigned
                ' first is replaced at once.
                _Imgs(templateNo) = New Byte(-1) {}
                _Imgs(templateNo) = dest
                numberOfGoodTemplates += 1
                If (UpdateMessageTextBox IsNot Nothing) Then UpdateMessageTextBox.Invoke(PutFingerIntoDevice)
                ' Mod 3 wraps after the third good sample: with slots 0, 1 and 2 filled,
                ' templateNo returns to 0 and a further sample overwrites slot 0.
                templateNo = (templateNo + 1) Mod 3

                If (SetQualityMeter IsNot Nothing) Then SetQualityMeter.Invoke(ReturnValue)

                If templateNo = 1 Then '' set next frame
                    If (UpdateFrameLabel IsNot Nothing) Then UpdateFrameLabel.Invoke("Sample 2 Out of 3")
                ElseIf templateNo = 2 Then
                    If (UpdateFrameLabel IsNot Nothing) Then UpdateFrameLabel.Invoke("Sample 3 Out of 3")
                ElseIf templateNo = 0 Then
                    If (UpdateFrameLabel IsNot Nothing) Then UpdateFrameLabel.Invoke("Sample 1 Out of 3")
                End If
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        Finally
            Try
                ' Forces a collection after every sample, whether it was accepted, rejected or
                ' failed.
                GC.Collect()
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Handles one verification sample: it is shown only in the large box, sent with the user and
    ''' organization keys to the Verify service, and the returned score is turned into text by
    ''' GetVerificationScore. The Finally always calls CancelOperations, so a verification ends
    ''' after one sample and _ISBusy is released even if the service throws.
    ''' </summary>
    Private Sub FingerprintVerified(ByRef dest() As Byte)
        Try

            Dim width As Integer = 320
            Dim height As Integer = 480
            If dest.Length = 275000 Then  ' Digital Persona RAW Width And Height = 500 X 550 respectively
                width = 500
                height = 550
            End If

            Dim img As Bitmap = ImageProcessor.GetImageFromGrayscaleByteArray(dest, width, height)

            If (UpdateImageBox IsNot Nothing) Then UpdateImageBox.Invoke(-1, img)

            'Run verification...
            Dim score As Integer
            score = daBoard.WS.MyService.Verify(_SelectedUserSys, g_OrganizationSys, dest)

            If (UpdateMessageTextBox IsNot Nothing) Then
                UpdateMessageTextBox.Invoke(GetVerificationScore(score))
            Else
                UIUpdateMessageBox(GetVerificationScore(score))
            End If


        Catch ex As Exception
            Log.WriteLine(ex)
        Finally
            Try
                CancelOperations()
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End Try
    End Sub

#End Region

#Region " FingerPrint Device "

    ''' <summary>
    ''' Loads the user's enrolled fingerprint images from the server and displays them
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadUserFingerPrints()

        ' Runs on LoadingImageThread. The service's array replaces _Imgs, each present image is
        ' decoded and posted to its thumbnail, and then UserRegisteredMessage or
        ' UserIsNotRegisetered sets the Enroll, Verify and Remove buttons.
        Try
6622:       If (UpdateMessageTextBox IsNot Nothing) Then UpdateMessageTextBox.Invoke(CheckUserRegisteration) '"Checking if user is registered for this feature, please wait.")
            If _Imgs Is Nothing Then ReDim _Imgs(2)

6626:       _Imgs = daBoard.WS.MyService.GetUserFingerPrintImages(_SelectedUserSys, g_OrganizationSys)

            ' AndAlso binds tighter than OrElse, so the test reads as "no array, or all three
            ' slots empty"; one or two present images count as registered.
            If _Imgs Is Nothing OrElse _Imgs(0) Is Nothing AndAlso _Imgs(1) Is Nothing AndAlso _Imgs(2) Is Nothing Then
6628:           If (UpdateMessageTextBox IsNot Nothing) Then UpdateMessageTextBox.Invoke(UserIsNotRegisetered) 'User does not have any fingerprints enrolled.

            Else
                If (UpdateMessageTextBox IsNot Nothing) Then UpdateMessageTextBox.Invoke("Loading ...")
6630:           Dim image1 As Byte() = _Imgs(0)
6632:           Dim image2 As Byte() = _Imgs(1)
6634:           Dim image3 As Byte() = _Imgs(2)
                Dim BitMap1 As Bitmap
                Dim BitMap2 As Bitmap
                Dim BitMap3 As Bitmap

                ' The size is chosen from the first image alone and applied to all three; when
                ' slot 0 is empty, the 320 by 480 default is used for the others.
                Dim width As Integer = 320
                Dim height As Integer = 480
                If image1 IsNot Nothing AndAlso image1.Length = 275000 Then  ' Digital Persona RAW Width And Height = 500 X 550 respectively
                    width = 500
                    height = 550
                End If

                If (Not image1 Is Nothing) Then
6636:               BitMap1 = ImageProcessor.GetImageFromGrayscaleByteArray(image1, width, height)
                    If (UpdateImageBox IsNot Nothing) Then UpdateImageBox.Invoke(0, BitMap1)
                End If

6638:           If (Not image2 Is Nothing) Then
6640:               BitMap2 = ImageProcessor.GetImageFromGrayscaleByteArray(image2, width, height)
                    If (UpdateImageBox IsNot Nothing) Then UpdateImageBox.Invoke(1, BitMap2)
                End If
6642:           If (Not image3 Is Nothing) Then
6644:               BitMap3 = ImageProcessor.GetImageFromGrayscaleByteArray(image3, width, height)
                    If (UpdateImageBox IsNot Nothing) Then UpdateImageBox.Invoke(2, BitMap3)
                End If

6646:           If (UpdateMessageTextBox IsNot Nothing) Then UpdateMessageTextBox.Invoke(UserRegisteredMessage)

            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        Finally
            Try
                ' Always runs, so LoadingFinished re-enables the picker, Enroll and Load after a
                ' success, an empty result or an exception.
                _ISBusy = False 'enable form functionality
                GC.Collect()
                If (UpdateMessageTextBox IsNot Nothing) Then UpdateMessageTextBox.Invoke(LoadingFinished)
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Clear small pictures and current enrolled finger data
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearPreviosEnrollmentData(Optional ByVal ClearSmallPics As Boolean = True)
        ' Called with False when capture starts so stored thumbnails stay visible, and with the
        ' default True by Load and Remove, which blanks them; the quality meter is hidden in both
        ' cases.
        ClearCurrentEnrolledFingerData()
        If ClearSmallPics Then
            picBoxFingerPrint2.Image = Nothing
            picBoxFingerPrint3.Image = Nothing
            picBoxFingerPrint1.Image = Nothing

            picBoxFingerPrint1.BackColor = Color.WhiteSmoke
            picBoxFingerPrint2.BackColor = Color.WhiteSmoke
            picBoxFingerPrint3.BackColor = Color.WhiteSmoke

            picBoxFingerPrint1.Refresh()
            picBoxFingerPrint2.Refresh()
            picBoxFingerPrint3.Refresh()
        End If
        picBoxEmp1.Visible = False
        picBoxEmp2.Visible = False
        picBoxEmp3.Visible = False
        picBoxFull1.Visible = False
        picBoxFull2.Visible = False
        picBoxFull3.Visible = False
        lblQualityMeter.Visible = False


        picBoxEmp1.Refresh()
        picBoxEmp2.Refresh()
        picBoxEmp3.Refresh()
        picBoxFull1.Refresh()
        picBoxFull2.Refresh()
        picBoxFull3.Refresh()
    End Sub

    Private Sub ClearCurrentEnrolledFingerData() ''Current Enrolled Finger Image  Clear Background
        CurrentFingerPrint.Image = Nothing
        CurrentFingerPrint.BackColor = Color.WhiteSmoke
        CurrentFingerPrint.Refresh()
    End Sub

#End Region

    ''' <summary>
    ''' Switching users stops any worker thread and any capture in progress, then resets the buttons
    ''' for a user whose state is not yet known: Verify is disabled and Remove hidden until Load
    ''' reports otherwise. Clearing _Imgs makes the next enrollment start with three empty slots.
    ''' </summary>
    Private Sub cmboUsers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboUsers.SelectedIndexChanged
        Try
            AbortAllThreads()
            If FPAuthenticationHandlers.SampleCaptured IsNot Nothing Then CancelOperations()

            If cmboUsers.SelectedIndex <> -1 AndAlso Not cmboUsers.SelectedValue Is Nothing Then
                cmdLoad.Enabled = True
                cmdEnroll.Enabled = True
                cmdVerify.Enabled = False
                cmdRemoveEnrollment.Visible = False
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Enroll, cmdEnroll, True)
                cmdEnroll.Tag = GlobalMessages.ButtonMessages.Enroll

                ' SelectedValue is the bound UserSys column, converted implicitly to Integer.
                _SelectedUserSys = cmboUsers.SelectedValue
                _Imgs = Nothing

            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#Region "new version "

    ''' <summary>
    ''' Scores below g_AcceptanceThresholdValue give the not-sufficient text and equal or higher
    ''' scores the sufficient one; either way the raw score is appended, so a score of 42 ends with
    ''' ( 42 ).
    ''' </summary>
    Private Function GetVerificationScore(ByVal score As Integer) As String

        If score < g_AcceptanceThresholdValue Then
            Return "The registered samples are not sufficient to uniquely identify you, please enroll again with higher quality sample or verify again ( " & score.ToString & " )"
        Else
            Return "The registered samples are sufficient to uniquely identify you ( " & score.ToString & " )"
        End If

    End Function


    ''' <summary>
    ''' The server call runs on DeleteEnrollmentThread, while the thumbnails and _Imgs are cleared
    ''' at once on the UI thread, before the result is known.
    ''' </summary>
    Private Sub cmdRemoveEnrollment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveEnrollment.Click
        Try
            _ISBusy = True
            DeleteEnrollmentThread = New Threading.Thread(AddressOf DeleteEnrollment)
            DeleteEnrollmentThread.Start()
            ClearPreviosEnrollmentData()
            _Imgs = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Success posts RemoveEnrollmentMessage, which hides Remove and relabels the button as Enroll;
    ''' otherwise the failure text is posted, and _ISBusy is cleared in every case.
    ''' </summary>
    Private Sub DeleteEnrollment()
        Try
            If daBoard.WS.MyService.RemoveEnrollment(_SelectedUserSys, g_OrganizationSys) = True Then
                If (UpdateMessageTextBox IsNot Nothing) Then UpdateMessageTextBox.Invoke(RemoveEnrollmentMessage)
            Else
                UpdateMessageTextBox.Invoke(RemoveEnrollmentFailed)
            End If


        Catch ex As Exception
            Log.WriteLine(ex)
        Finally
            _ISBusy = False
        End Try

    End Sub
    ''' <summary>
    ''' Disables every action that could overlap the load and turns off LoadCurrentFingerPrint so
    ''' loaded samples fill only the thumbnails. LoadUserFingerPrints on LoadingImageThread
    ''' re-enables the buttons through LoadingFinished, and if the thread cannot be started a
    ''' failure text is shown instead.
    ''' </summary>
    Private Sub cmdLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoad.Click
        Try

            cmdLoad.Enabled = False
            cmdEnroll.Enabled = False
            cmdVerify.Enabled = False
            cmdFinish.Enabled = False
            LoadCurrentFingerPrint = False
            Try
                ClearPreviosEnrollmentData()
                cmboUsers.Enabled = False
                LoadingImageThread = New Threading.Thread(AddressOf LoadUserFingerPrints)
                LoadingImageThread.Start()
            Catch ex As Exception
                Log.WriteLine(ex)
                txtMessage.Text = "Failed to load user data."
            End Try

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Clicking a thumbnail chooses which slot the next accepted enrollment sample replaces, so one
    ''' sample can be redone without restarting; _Imgs and the counter are left as they are.
    ''' </summary>
    Private Sub picBoxFingerPrint1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBoxFingerPrint1.Click, _
    picBoxFingerPrint2.Click, _
    picBoxFingerPrint3.Click
        Try

            If DirectCast(sender, PictureBox) Is picBoxFingerPrint1 Then
                templateNo = 0
                ' On the UI thread this calls UIUpdateFramelbl directly; Load creates the field
                ' before any click can arrive.
                UpdateFrameLabel.Invoke("Sample 1 Out of 3")
            ElseIf DirectCast(sender, PictureBox) Is picBoxFingerPrint2 Then
                templateNo = 1
                UpdateFrameLabel.Invoke("Sample 2 Out of 3")
            ElseIf DirectCast(sender, PictureBox) Is picBoxFingerPrint3 Then
                templateNo = 2
                UpdateFrameLabel.Invoke("Sample 3 Out of 3")
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stops capture by clearing SampleCaptured and the action, then posts OperationCancelled and
    ''' releases _ISBusy. Clearing SampleCaptured also lets the Activated handler restore the Close
    ''' label. Callers include Cancel, Finish, a user change and every finished verification.
    ''' </summary>
    Private Sub CancelOperations()
        FPAuthenticationHandlers.SampleCaptured = Nothing
        FPAuthenticationHandlers.SetAction("")

        If (UpdateMessageTextBox IsNot Nothing) Then UpdateMessageTextBox.Invoke(OperationCancelled)

        _ISBusy = False

    End Sub


    '' <summary>
    '' Updating ui controls using delegates so can be invoked from other threads 
    '' </summary>
    '' <remarks></remarks>
    Public Delegate Sub dlg_SetQuality(ByVal Quality As Integer)
    ''' <summary>
    ''' Signatures match the UI methods they wrap; Load binds the fields below to the marshaling
    ''' wrappers, so worker code can invoke them from any thread.
    ''' </summary>
    Public Delegate Sub dlg_UpdateLabel(ByVal message As String)
    Public Delegate Sub dlg_UpdatePicBox(ByVal Ind As Integer, ByVal img As Bitmap) '' Update for picBoxFingerPrint1, 2 ,3 and CurrentFingerPrint
    Private UpdateMessageTextBox As dlg_UpdateLabel
    Private UpdateFrameLabel As dlg_UpdateLabel '' indicates if now in frame 1 2 or3 or checking quality 
    Private SetQualityMeter As dlg_SetQuality '' shows the quality meter
    Private UpdateImageBox As dlg_UpdatePicBox '' should display fingerprint images

    ''' <summary>
    ''' Counts accepted samples since BeginEnrollment or BeginVerification reset it; it keeps
    ''' counting past 3 when slots are overwritten, and its only reader is the check that enables
    ''' Finish.
    ''' </summary>
    Private numberOfGoodTemplates As Integer
#End Region

#Region "AForge Capture"
    ''' <summary>
    ''' Same dimensions as the literals used when decoding samples: 320 by 480 by default and 500 by
    ''' 550 for 275000-byte buffers.
    ''' </summary>
    Const _FTRWidth = 320
    Const _FTRHeight = 480
    Const _DPWidth = 500
    Const _DPHeight = 550



#End Region

End Class
