' Synchronises face enrollments between a face scanner reached through g_TempSensorWebSocket and
' the organisation's biometric records in the database, and shows progress in this dialog. Loading
' the form starts a chain of background workers. bwGetUserList asks the device for its user list
' and waits until ScannerDataReceived gets the reply. ScannerDataReceived then starts
' bwGetBiometrics to read the DB records, and when that finishes bwFaceSync runs with both lists
' in one shared FaceSyncEventArgs. bwFaceSync removes retired users from the device, pushes
' missing ones with their downloaded photos, and collects device users the DB lacks; those are
' then fetched one at a time through getuserinfo replies, and the chain finishes in
' FaceSyncComplete, which reads the shared error and cancel flags.
Imports System.ComponentModel
Imports System.Threading
Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports Sytaria.IDCheck
Imports HelperLibrary
Imports TemperatureServiceHost
Public Class FaceSyncDialog
    ''' <summary>
    ''' When True, FaceSyncComplete closes the dialog right after writing the outcome to the label.
    ''' </summary>
    Public CloseWhenComplete As Boolean = False
    Public wasErrorDuringFaceSync As Boolean = False
    ''' <summary>
    ''' Reset when a sync actually starts; FaceSyncComplete reports elapsed seconds from this value.
    ''' </summary>
    Public faceSyncStartDateTime As DateTime = Date.Now
    ''' <summary>
    ''' Holds only the latest error message, so later errors overwrite earlier ones;
    ''' FaceSyncComplete shows it in preference to the cancel or success text.
    ''' </summary>
    Public faceSyncError As String = ""
    Public faceSyncCancelled As Boolean = False
    ''' <summary>
    ''' Set on the UI thread by ScannerDataReceived and polled by the bwGetUserList worker to end
    ''' its wait; it also tells bwGetUserList_RunWorkerCompleted whether the chain has already moved
    ''' on.
    ''' </summary>
    Public dataReceivedFromScanner As Boolean = False
    ''' <summary>
    ''' Counts failed device pushes in one bwFaceSync pass; the total is logged after the loop.
    ''' </summary>
    Private faceSyncErrorCount As Integer = 0
    ''' <summary>
    ''' Device enrollment IDs with no DB biometric record, filled by FaceScannerSyncDoWork and
    ''' consumed in order by OnUserDataReceived through currentUserIdPointer.
    ''' </summary>
    Private userIDsToAdd As New List(Of String)
    Private currentUserIdPointer As Integer = 0
    ''' <summary>
    ''' Built by ScannerDataReceived with the device list, completed with DB records by
    ''' bwGetBiometrics, then handed to bwFaceSync.
    ''' </summary>
    Private faceData As FaceSyncEventArgs

    ''' <summary>
    ''' Kept in a field so the delegate attached in bwFaceSync_RunWorkerCompleted can be detached in
    ''' OnUserDataReceived and FormClosed.
    ''' </summary>
    Private userInfoRequestSentHandler As EventHandler(Of FaceDataEventArgs) = Nothing

    Private Sub FaceSyncDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        globalClass.ResizeFormControls(Me, 16.0F)
        Thread.Sleep(20)

        PerformFaceEnrollmentSync()
    End Sub

    Public Sub PerformFaceEnrollmentSync()
        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.FaceAutoSyncMessage, lblFaceScannerStatus, True)

        Try
            ' Flags are reset so that a repeated call does not report the previous run's outcome.
            wasErrorDuringFaceSync = False
            faceSyncCancelled = False
            faceSyncError = ""
            dataReceivedFromScanner = False
            faceSyncErrorCount = 0

            ' Without a positive organisation no worker starts and FaceSyncComplete is never
            ' reached, so the label keeps the auto-sync message.
            If g_OrganizationSys <= 0 Then Return

            ' The socket is needed for device requests and daBoard for every DB and image call
            ' later in the chain.
            If g_TempSensorWebSocket IsNot Nothing AndAlso g_TempSensorWebSocket.Running AndAlso daBoard IsNot Nothing Then
                FaceScannerLog.WriteLine("Beginning Face Enrollment Sync")
                faceSyncStartDateTime = Date.Now

                bwGetUserList.RunWorkerAsync()
            Else
                lblFaceScannerStatus.Text = "Could not connect to face scanner."
                FaceScannerLog.WriteLine("Could not connect to face scanner.")
            End If
        Catch ex As Exception
            lblFaceScannerStatus.Text = ex.Message
            lblFaceScannerStatus.ForeColor = Color.Red
        End Try
    End Sub


    Private Sub ScannerDataReceived(sender As Object, e As UserListEventArgs)
        ' Detached first so that only one user list reply drives the chain; the re-entry through
        ' BeginInvoke runs this again, and removing an already removed handler does nothing.
        RemoveHandler g_TempSensorWebSocket.UserListRequestSent, AddressOf ScannerDataReceived

        If IsDisposed Then Return
        ' When raised off the UI thread, the call is re-posted to the UI thread before it touches
        ' form state or starts the next worker.
        If InvokeRequired Then
            BeginInvoke(New ScannerDataReceivedInvoker(AddressOf ScannerDataReceived), sender, e)
            Return
        End If

        Try
            ' Setting this ends the spin-wait in bwGetUserList_DoWork, whose completion then
            ' leaves the chain to continue from here.
            dataReceivedFromScanner = True
            FaceScannerLog.WriteLine($"Received {e.UserIds.Count} users on device.")
            faceData = New FaceSyncEventArgs With {.UserIds = e.UserIds}
            bwGetBiometrics.RunWorkerAsync()
        Catch ex As Exception
            wasErrorDuringFaceSync = True
            faceSyncError = ex.Message
            FaceScannerLog.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancellation only reaches bwFaceSync's loops; during any other stage, including the
    ''' getuserinfo sequence, the form is closed instead, and FormClosed detaches the reply handler.
    ''' </summary>
    Public Sub CancellFaceSync()
        faceSyncCancelled = True
        If bwFaceSync.IsBusy Then
            bwFaceSync.CancelAsync()
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs on the bwFaceSync thread. It first walks the DB records to bring the device in line,
    ''' then walks the device users to collect those the DB lacks; both loops stop early when
    ''' cancellation is pending.
    ''' </summary>
    Public Sub FaceScannerSyncDoWork(FaceEventArgs As FaceSyncEventArgs)
        Try
            'This thread will delete users on the local scanner that no longer exist in DB,
            'And sync users from Cloud not currently in the local scanner,
            'We don't check for name equality because we found it to be buggy, 
            'Names seem to continually change across the board,
            'And some don't even match between DB and Device
            bwFaceSync.ReportProgress(0, "Syncing Device with Cloud user data.")
            faceSyncErrorCount = 0
            Dim counter As Integer = 0
            For Each bm In FaceEventArgs.BiometricIds
                If bwFaceSync.CancellationPending Then
                    FaceScannerLog.WriteLine("FaceID Sync Cancelled")
                    Exit For
                End If
                counter += 1

                ' Records without a ContactSys only count toward progress and are neither deleted
                ' nor pushed.
                If Not bm.ContactSys.HasValue OrElse bm.ContactSys.Value = 0 Then
                    ' VB's / yields a Double that is rounded on assignment, so record 2 of 3 gives
                    ' 66.67, stored as 67.
                    Dim pctCompl As Integer = counter * 100 / FaceEventArgs.BiometricIds.Count
                    bwFaceSync.ReportProgress(pctCompl)
                    Continue For
                End If

                'Check if we have to delete the user from Device
                Dim x As UserRecord = FaceEventArgs.UserIds.Find(Function(y) y.enrollid.ToString() = bm.BiometricID)
                ' A user that is on the device but no longer current is removed from the scanner.
                ' Matching is by enrollment ID text only, and names are ignored.
                If x IsNot Nothing AndAlso Not bm.CurrentValue Then
                    g_TempSensorWebSocket.deleteuser(CInt(bm.BiometricID), 13)
                    FaceScannerLog.WriteLine($"User with BiometricID: {bm.BiometricID} was flagged for deletion and has been removed from the Scanner.")
                ElseIf x Is Nothing AndAlso bm.CurrentValue Then
                    'If we reach this step, we know there is a user that needs to be added
                    Dim enrollmentId As Integer
                    ' IDs that are not integers cannot be device enrollment IDs and are skipped,
                    ' which also skips this record's progress report.
                    If Not Integer.TryParse(bm.BiometricID, enrollmentId) Then Continue For
                    FaceScannerLog.WriteLine($"User with BiometricID: {bm.BiometricID} not found on device. Attempting to Sync.")
                    Dim bytes() As Byte = Nothing
                    Try
                        ' A failed download is logged and treated like a missing image, so one bad
                        ' record does not stop the loop.
                        bytes = daBoard.DownloadImage(CInt(g_OrganizationSys), "BioId_" & bm.BiometricID & ".jpeg")
                    Catch ex As Exception
                        bytes = Nothing
                        FaceScannerLog.WriteLine($"Exception getting image data for BioID: {bm.BiometricID}, ContactSys: {bm.ContactSys}")
                        FaceScannerLog.WriteLine(ex)
                    End Try

                    If bytes IsNot Nothing Then
                        Dim img64 As String = Convert.ToBase64String(bytes)

                        ' The reply flags are cleared before each request so that a flag left by
                        ' the previous user cannot end the wait below at once.
                        g_TempSensorWebSocket.UserInfoFlag = False
                        g_TempSensorWebSocket.UserInfoError = False
                        g_TempSensorWebSocket.ErrorReasonCode = -1
                        g_TempSensorWebSocket.ResponseMessage = ""

                        Dim t1 As Integer = Environment.TickCount
                        g_TempSensorWebSocket.setuserinfo(enrollmentId, bm.ContactName, 50, 0, 0.0, img64)

                        ' Busy-polls the flags the socket sets on reply, for at most 10000 ms of
                        ' TickCount; the loop holds this worker thread, not the UI thread.
                        Do Until g_TempSensorWebSocket.UserInfoFlag OrElse g_TempSensorWebSocket.UserInfoError OrElse Environment.TickCount - t1 >= 10000
                        Loop
                        ' The timeout is tested first, so a wait that reached 10 s is reported as
                        ' a timeout even if a flag was also set.
                        If Environment.TickCount - t1 >= 10000 Then
                            faceSyncError = "There was an error during the sync. Operation timed out."
                            wasErrorDuringFaceSync = True
                            FaceScannerLog.WriteLine("148: There was an error during the sync. Operation timed out.")
                            faceSyncErrorCount += 1
                        ElseIf g_TempSensorWebSocket.UserInfoError Then
                            faceSyncError = $"There was an error during the sync. Error code: {g_TempSensorWebSocket.ErrorReasonCode}; Message: {g_TempSensorWebSocket.ResponseMessage}."
                            wasErrorDuringFaceSync = True
                            FaceScannerLog.WriteLine($"153: There was an error during the sync. Error code: {g_TempSensorWebSocket.ErrorReasonCode}; Message: {g_TempSensorWebSocket.ResponseMessage}.")
                            faceSyncErrorCount += 1
                        End If
                    Else
                        FaceScannerLog.WriteLine($"No image data found in blob for BioID: {bm.BiometricID}, ContactSys: {bm.ContactSys}")
                    End If
                End If
                ' Reported for every record that reaches this point, whether it was deleted,
                ' pushed or left alone.
                Dim pctCompl2 As Integer = (counter * 100 / FaceEventArgs.BiometricIds.Count)
                bwFaceSync.ReportProgress(pctCompl2)
            Next
            FaceScannerLog.WriteLine($"There were {faceSyncErrorCount} errors during the sync.")
            'We need to look for users that should be added, and add it to a list we will iterate over that will sequentially call GetUserInfo() to sync image data
            userIDsToAdd.Clear()
            ' The list is rebuilt on every pass, and the pointer restarts at its first entry for
            ' OnUserDataReceived.
            currentUserIdPointer = 0
            For Each user In FaceEventArgs.UserIds
                If bwFaceSync.CancellationPending Then Exit For
                ' A device user counts as missing only when no DB record at all has its ID,
                ' including records skipped above for lacking a ContactSys.
                Dim biom = FaceEventArgs.BiometricIds.Find(Function(y) y.BiometricID = user.enrollid.ToString())
                If biom Is Nothing Then userIDsToAdd.Add(CStr(user.enrollid))
            Next
        Catch ex As Exception
            wasErrorDuringFaceSync = True
            faceSyncError = ex.Message
            FaceScannerLog.WriteLine(ex)
        End Try
    End Sub

    Private Sub bwFaceSync_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwFaceSync.DoWork
        FaceScannerSyncDoWork(DirectCast(e.Argument, FaceSyncEventArgs))
    End Sub

    Private Sub bwFaceSync_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bwFaceSync.ProgressChanged
        ' Runs on the UI thread, so the controls can be set directly.
        progBarFaceSync.Value = e.ProgressPercentage
        ' Only the opening report carries text, so reports that carry just a percentage leave the
        ' label as it is.
        If e.UserState IsNot Nothing Then lblFaceScannerStatus.Text = e.UserState.ToString()
    End Sub

    Private Sub bwFaceSync_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwFaceSync.RunWorkerCompleted
        'If the user information is on device but is not present in the DB, we need to updated the DB with this new information
        'we will sequentially call GetUserInfo, for each user present on device that we need to add to the cloud
        If userIDsToAdd.Count > 0 Then
            progBarFaceSync.Value = 0
            lblFaceScannerStatus.Text = "Syncing Users on Device with Cloud."
            If userInfoRequestSentHandler Is Nothing Then userInfoRequestSentHandler = AddressOf OnUserDataReceived
            AddHandler g_TempSensorWebSocket.UserInfoRequestSent, userInfoRequestSentHandler
            ' Only the first ID is requested here; each reply handled in OnUserDataReceived
            ' requests the next, so requests go out one at a time.
            g_TempSensorWebSocket.getuserinfo(CInt(userIDsToAdd(currentUserIdPointer)), 50)
        Else
            FaceSyncComplete()
        End If
    End Sub

    ''' <summary>
    ''' Handles one getuserinfo reply, records that device user in the DB with its picture when
    ''' possible, then requests the next queued ID or finishes the sync.
    ''' </summary>
    Private Sub OnUserDataReceived(sender As Object, e As FaceDataEventArgs)
        ' A reply that arrives after disposal only detaches the handler, so the request chain
        ' stops there.
        If IsDisposed Then
            RemoveHandler g_TempSensorWebSocket.UserInfoRequestSent, userInfoRequestSentHandler
            Return
        End If
        If InvokeRequired Then
            BeginInvoke(New OnUserDataReceivedInvoker(AddressOf OnUserDataReceived), sender, e)
            Return
        End If
        ' A Nothing reply skips the DB work but still advances the pointer below.
        If e IsNot Nothing Then
            'Lookup ContactSys based on UserID in event args
            'This assumes that the UserID is globally unique in our DB as of the writing of this code
            '(Device sends us -1 for OrganizationSys)
            Dim contactSys As Integer = 0
            Dim userSys As Integer = 0
            ' The device's user ID is looked up as a login ID within the current organisation; the
            ' first row supplies ContactSys and UserSys, and a missing column leaves its value at
            ' 0.
            Dim ds As DataSet = daBoard.LoginIDCheck(e.UserId, "", 1, CInt(g_OrganizationSys), Nothing, False)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                If ds.Tables(0).Columns.Contains("ContactSys") Then
                    contactSys = CInt(ds.Tables(0).Rows(0)("ContactSys"))
                End If
                If ds.Tables(0).Columns.Contains("UserSys") Then
                    userSys = CInt(ds.Tables(0).Rows(0)("UserSys"))
                End If
            End If
            ' ContactSys is needed for the biometric row and UserSys for the image record; without
            ' both, this device user is skipped.
            If contactSys > 0 AndAlso userSys > 0 Then
                Dim retval As DataSet = daBoard.InsertUpdateBiometrics(Nothing, e.UserId, e.Name, CInt(g_OrganizationSys), contactSys, Nothing)
                If retval IsNot Nothing Then
                    If e.Image IsNot Nothing Then
                        ' For user 42 the name is BioId_42 plus g_strGuestPictureFileExtension,
                        ' matching the BioId_ naming that FaceScannerSyncDoWork downloads by.
                        Dim x As String = String.Format("BioId_{0}{1}", e.UserId, g_strGuestPictureFileExtension)
                        'Add Image to Database
                        Dim resp As DataSet = daBoard.AddImage(x, g_strSignatureFileExtension, userSys, contactSys, False, Nothing, False)
                        ' The picture is uploaded only after a row for the image record comes
                        ' back.
                        If resp IsNot Nothing AndAlso resp.Tables.Count > 0 AndAlso resp.Tables(0).Rows.Count > 0 Then
                            Dim imageSys As Integer = CInt(resp.Tables(0).Rows(0).Item("ImageSys"))
                            'Upload Image to Cloud
                            daBoard.UploadPicture(CInt(g_OrganizationSys), e.Image, x, False)
                        Else
                            FaceScannerLog.WriteLine($"No image record was created for BioID: {e.UserId}, ContactSys: {contactSys}")
                        End If
                    End If
                End If
            End If
        End If
        ' Reached for every reply, including skipped ones; with 4 queued IDs the first reply sets
        ' the bar to 25.
        currentUserIdPointer += 1
        Dim pctCompl As Integer = currentUserIdPointer * 100 / userIDsToAdd.Count
        progBarFaceSync.Value = pctCompl
        If currentUserIdPointer < userIDsToAdd.Count Then
            g_TempSensorWebSocket.getuserinfo(CInt(userIDsToAdd(currentUserIdPointer)), 50)
        Else
            ' Detached before finishing so that late replies cannot re-enter this method.
            RemoveHandler g_TempSensorWebSocket.UserInfoRequestSent, userInfoRequestSentHandler
            FaceSyncComplete()
        End If
    End Sub

    ''' <summary>
    ''' Writes the outcome, with an error taking precedence over cancellation and cancellation over
    ''' success; the elapsed time is measured from faceSyncStartDateTime.
    ''' </summary>
    Private Sub FaceSyncComplete()
        ' After this the button still calls CancellFaceSync, which closes the form because
        ' bwFaceSync is no longer busy.
        btnCancel.Text = "Done"

        If wasErrorDuringFaceSync Then
            lblFaceScannerStatus.Text = faceSyncError
        ElseIf faceSyncCancelled Then
            lblFaceScannerStatus.Text = $"Sync was cancelled. Total time: {(Date.Now.Subtract(faceSyncStartDateTime).TotalSeconds)} seconds."
        Else
            lblFaceScannerStatus.Text = $"Sync Complete! Total time: {(Date.Now.Subtract(faceSyncStartDateTime).TotalSeconds)} seconds."
            FaceScannerLog.WriteLine($"Face Scanner Sync Complete")
        End If
        If CloseWhenComplete Then
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        CancellFaceSync()
    End Sub

    Private Sub FaceSyncDialog_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' A dialog closed while device replies are pending lets go of the socket event.
        If g_TempSensorWebSocket IsNot Nothing AndAlso userInfoRequestSentHandler IsNot Nothing Then RemoveHandler g_TempSensorWebSocket.UserInfoRequestSent, userInfoRequestSentHandler
    End Sub

    ''' <summary>
    ''' Runs on a worker thread. The handler is attached before getuserlist so a quick reply is not
    ''' missed, and the thread then spins for up to 60000 ms of TickCount waiting for
    ''' dataReceivedFromScanner.
    ''' </summary>
    Private Sub bwGetUserList_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwGetUserList.DoWork
        AddHandler g_TempSensorWebSocket.UserListRequestSent, AddressOf ScannerDataReceived
        g_TempSensorWebSocket.getuserlist()
        Dim t1 As Integer = Environment.TickCount
        Do Until dataReceivedFromScanner OrElse (Environment.TickCount - t1 >= 60000)
        Loop
        If (Environment.TickCount - t1 >= 60000) Then
            ' On timeout the handler is detached so a late reply cannot start the next stage after
            ' the error has been reported.
            RemoveHandler g_TempSensorWebSocket.UserListRequestSent, AddressOf ScannerDataReceived
            faceSyncError = "Did not receive info from the scanner. Operation timed out."
            wasErrorDuringFaceSync = True
            FaceScannerLog.WriteLine("Did not receive info from the scanner. Operation timed out.")
        End If
    End Sub

    Private Sub bwGetUserList_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwGetUserList.RunWorkerCompleted
        ' On success ScannerDataReceived has already started the next stage, so completion is
        ' reported here only after a timeout.
        If Not dataReceivedFromScanner Then FaceSyncComplete()
    End Sub
    Private Sub bwGetBiometrics_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwGetBiometrics.DoWork
        FaceScannerLog.WriteLine($"Requesting Biometric data for org: {g_OrganizationSys}")
        ' Runs on a worker thread and writes into the shared faceData built by
        ' ScannerDataReceived; an exception here arrives as e.Error in RunWorkerCompleted.
        Dim listBioData As List(Of BDBiometrics) = daBoard.GetBiometrics(CInt(g_OrganizationSys)).ToList(Of BDBiometrics)()
        FaceScannerLog.WriteLine($"Received {listBioData.Count} Biometrics from DB")
        faceData.BiometricIds = listBioData
    End Sub

    Private Sub bwGetBiometrics_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwGetBiometrics.RunWorkerCompleted
        ' A failed DB read ends the sync here, and bwFaceSync never starts.
        If e.Error IsNot Nothing Then
            wasErrorDuringFaceSync = True
            faceSyncError = e.Error.Message
            FaceScannerLog.WriteLine(e.Error)
            FaceSyncComplete()
            Return
        End If
        ' Passing faceData as the argument gives bwFaceSync both the device list and the DB
        ' records.
        bwFaceSync.RunWorkerAsync(faceData)
    End Sub

    ''' <summary>
    ''' Used with BeginInvoke to re-enter the event handlers on the UI thread.
    ''' </summary>
    Private Delegate Sub ScannerDataReceivedInvoker(ByVal sender As Object, ByVal e As UserListEventArgs)
    Private Delegate Sub OnUserDataReceivedInvoker(ByVal sender As Object, ByVal e As FaceDataEventArgs)
End Class

''' <summary>
''' Carries the device's user list and the DB biometric records from the fetching stages into the
''' bwFaceSync worker.
''' </summary>
Public Class FaceSyncEventArgs
    Public UserIds As List(Of UserRecord)
    Public BiometricIds As List(Of BDBiometrics)
End Class
