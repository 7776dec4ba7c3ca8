' Confirmation screen of the guest kiosk flow: it lists the collected question answers for review
' and, on Confirm or on timeout, signs the current guest, patient or staff member in or out
' through stored procedures. A sign-in builds one eb_GuestLogin or eb_PatientLogin call from the
' current user and global options. It then uses the returned UserSys, ContactSys, GuestLogSys and
' StatusHistorySys to save images, answers, notifications and welcome messages. Credential
' webhooks, door access, label printing and the summary screen run only if the data layer recorded
' no SQL exception in exFromLoadSQL during the pass. GuestLogOff is the shared exit that closes
' the guest forms and returns to the main screen.
Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports HelperLibrary
Imports System.Net
Imports System.Threading

Public Class frmGuestConfirmation
    Inherits frmGuestBase

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The Tag decides what Back means. LoadConfirmationInfo sets it to Cancel once the user is
    ''' logged in, and then the whole guest session is torn down. Otherwise the user is sent back
    ''' one step, or to the sign-out flow when already signed in. Only that branch clears the global
    ''' form reference, because GuestLogOff clears it itself.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            ' Tag holds a ButtonMessages value set in the Load handler or in LoadConfirmationInfo,
            ' so both places must keep using the same enum values.
            If cmdBack.Tag = GlobalMessages.ButtonMessages.Cancel Then
                GuestLogOff()
            Else
                If o.CurrentUser.GuestSignedIn Then
                    o.LoadForm.GuestSignOut(Me)
                Else
                    o.LoadForm.GuestBackButton(False, Me)
                End If
                GuestConfirmationForm = Nothing
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the user back to re-enter their ID after a duplicate UserID was rejected. It scans the
    ''' questions being answered for the one mapped to the UserID column. It makes that question
    ''' current and opens the assign-ID form. Only the first match is used, and nothing happens when
    ''' there are no questions or none is mapped that way.
    ''' </summary>
    Public Sub GoToUserIDScreen()
        ' Look for UserID custom column
        If Not g_AnsweringQuestions Is Nothing AndAlso g_AnsweringQuestions.Count > 0 Then
            For i = 0 To g_AnsweringQuestions.Count - 1
                Dim q As BDQuestion = GetQuestionByIndex(i)
                If q.CustomColumn.MappedColumn = CustomColumnMappedColumn.UserIDComment Then
                    ' Found a USERID question
                    g_GuestCurrentQuestionIndex = i
                    o.LoadForm.AssignID(q, Me)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs both sign-out and sign-in, and is also called directly by HandleTimeOut with an
    ''' overriding statusSys or a failed-screening flag. A sign-out only records the OUT action. A
    ''' sign-in validates the name and DOB, sends the login procedure, then saves images and answers
    ''' keyed by the returned IDs. Whatever the path, the closing section checks exFromLoadSQL
    ''' before touching webhooks, doors or printing. Failure branches restore the buttons with
    ''' Visible = cmdBack.Enabled, so Confirm reappears only when Back is enabled.
    ''' </summary>
    Public Sub cmdConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs, Optional statusSys As Integer = -1, Optional isFailed As Boolean = False) Handles cmdConfirm.Click

        Try

            ' Cleared first so that only SQL errors raised during this click decide whether the
            ' post-sign-in steps run. The Finally block clears it again.
            o.DataAccess.exFromLoadSQL = Nothing

            ' Buttons and the countdown are hidden so a second click or a timeout cannot start
            ' another sign-in while this one runs.
            lblPleaseWait.Visible = True
            cmdBack.Visible = False
            cmdConfirm.Visible = False
            lblTimer.Visible = False

            ResetTimer()

            ' Forces a repaint so the please-wait label shows before the blocking database calls
            ' start.
            Update()

            ' A user who is already signed in is on the sign-out confirmation, so only the OUT
            ' action is sent and none of the sign-in bookkeeping below runs.
            If o.CurrentUser.GuestSignedIn Then

                ' sign out guest user
                ' changed to non-recording sign out as per client request. Either way any sign out should be fine since they just signed in moments ago.
                If g_GuestUserTypeOption = UserTypes.Patient Then
                    g_strSQL = "EXEC eb_PatientLogin	"
                Else
                    g_strSQL = "EXEC eb_GuestLogin	"
                End If
                g_strSQL = g_strSQL & "@Action = 'OUT', "
                g_strSQL = g_strSQL & "@OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys) & ", "
                g_strSQL = g_strSQL & "@UserSys = " & o.DataAccess.DBInNum(o.CurrentUser.UserSys) & ", "
                g_strSQL = g_strSQL & "@ContactSys = " & o.DataAccess.DBInNum(o.CurrentUser.ContactSys)
                o.DataAccess.ExecuteSQLFromWeb(g_strSQL)
                ' With deactivate-on-sign-out set, the credential webhook is called for this
                ' contact with the sign-out suffix. The PUT is fired without waiting, and the
                ' result is only logged when the task completes.
                If g_DeactivateOnSignOut = True Then
                    Dim endpointUrl = $"{g_strEIOBoardServer}api/v1/webhooks/auto-update-ac-credentials/{o.CurrentUser.ContactSys}/sign-out"
                    Log.WriteLine($"Sending to webhook/sign-out")
                    Dim webhookResult = ""
                    ' If we are to deactivate the cred on sign out, let's call the webhook endpoint
                    Using client As New WebClient()
                        Try
                            client.Headers.Add("x-hook-secret", "YOUR_WEBHOOK_SECRET")
                            Dim resultTask As Task(Of String) = client.UploadStringTaskAsync(endpointUrl, "PUT", "")

                            ' The continuation runs after the upload finishes. Reading Result
                            ' there rethrows any upload failure on the continuation, not in this
                            ' Try, so the Catch below only sees errors raised while starting the
                            ' request.
                            resultTask.ContinueWith(
                                Sub(t)
                                    Log.WriteLine("Made call to auto-update-ac-credentials: " & endpointUrl)
                                    Log.WriteLine("Result: " & resultTask.Result)
                                End Sub)

                        Catch ex As Exception
                            Log.WriteLine("Error calling webhook endpoint " & endpointUrl)
                            Log.WriteLine("Result: " & webhookResult)
                            Log.WriteLine(ex)
                            cmdBack.Visible = cmdBack.Enabled
                            cmdConfirm.Visible = cmdBack.Enabled
                        End Try
                    End Using
                End If
            Else
                ' Staff members who are not guests fall back to their full name, so the name check
                ' below can only fail for guests or for staff without a full name.
                If o.CurrentUser.GuestName = "" AndAlso Not o.CurrentUser.Guest Then
                    o.CurrentUser.GuestName = o.CurrentUser.FullName
                End If
                ' if guest name is required then show message
                If (o.CurrentUser.GuestName = "") Then
                    AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.GuestNameRequired), "Error", AdvMessageBoxIcon.Error)
                    cmdBack.Visible = cmdBack.Enabled
                    cmdConfirm.Visible = cmdBack.Enabled
                    Exit Sub
                ElseIf o.CurrentUser.GuestDOB = Nothing AndAlso QuestionRequired AndAlso o.CurrentUser.Guest Then
                    AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.GuestDOBRequired), "Error", AdvMessageBoxIcon.Error)
                    cmdBack.Visible = cmdBack.Enabled
                    cmdConfirm.Visible = cmdBack.Enabled
                    Exit Sub
                End If

                ' A sign-in is sent for anyone not yet logged in, and also for non-guest staff
                ' even if already logged in. The statement is built as one string of named
                ' parameters, each ending in a comma, and the unconditional @ContactSys goes last.
                If Not o.CurrentUser.LoggedIn OrElse Not o.CurrentUser.Guest Then
                    'sign in guest, or Patient
                    Dim firstName As String = String.Empty
                    Dim lastName As String = String.Empty

                    Dim blnCanDuplicateGuestName As Object = True

                    If g_GuestUserTypeOption = UserTypes.Patient Then
                        g_strSQL = "EXEC eb_PatientLogin	"
                    Else
                        g_strSQL = "EXEC eb_GuestLogin	"
                    End If
                    g_strSQL = g_strSQL & "@Action = 'IN', "
                    g_strSQL = g_strSQL & "@OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys) & ", "
                    g_strSQL = g_strSQL & "@UserSys = " & o.DataAccess.DBInNum(o.CurrentUser.UserSys) & ", "

                    ' Patients are sent as separate first and last names split at the last space.
                    ' For "Alpha Beta Gamma", LastIndexOf gives 10, so first is "Alpha Beta" and
                    ' last is "Gamma". A single word such as "Gamma" gives -1, so it becomes the
                    ' last name and the first name stays empty.
                    If g_GuestUserTypeOption = UserTypes.Patient Then
                        Dim patientName = o.CurrentUser.GuestName.Trim()

                        Dim index As Integer = patientName.Trim().LastIndexOf(" ")
                        If index > -1 Then
                            firstName = patientName.Substring(0, index).Trim()
                            lastName = patientName.Substring(index).Trim()
                        Else
                            lastName = patientName
                        End If

                        g_strSQL = g_strSQL & "@FirstName = " & o.DataAccess.DBIn(firstName) & ", "
                        g_strSQL = g_strSQL & "@LastName = " & o.DataAccess.DBIn(lastName) & ", "
                    Else
                        g_strSQL = g_strSQL & "@GuestName = " & o.DataAccess.DBIn(o.CurrentUser.GuestName) & ", "

                        ' Add company name if guest company question is displayed
                        Dim guestCompanyQuestion As BasicData.BDQuestion = g_BDGuestLoginQuestions.FirstOrDefault(Function(x) x.CustomColumn.MappedColumn = CustomColumnMappedColumn.CompanyName)
                        If Not guestCompanyQuestion Is Nothing Then
                            If guestCompanyQuestion.DisplayQuestion Then
                                g_strSQL = g_strSQL & "@CompanySys = " & o.DataAccess.DBInNum(o.CurrentUser.GuestCompanySys) & ", "
                                g_strSQL = g_strSQL & "@CompanyName = " & o.DataAccess.DBIn(o.CurrentUser.GuestCompany) & ", "
                            End If
                        End If

                        ' Duplicate names are allowed for anonymous visitors, and whenever
                        ' uniqueness is not judged by name alone.
                        If g_AnonymousVisitorName OrElse
                      (g_GuestUniqueVisitorFilter <> UniqueVisitorFilters.Name AndAlso blnCanDuplicateGuestName) Then
                            g_strSQL = g_strSQL & "@CanDuplicateGuestName = 1, "
                        End If

                        g_strSQL = g_strSQL & "@ToSeeContactSys = " & o.DataAccess.DBInNum(o.CurrentUser.GuestToSeeContactSys) & ", "
                        g_strSQL = g_strSQL & "@ToSeeGroupSys = " & o.DataAccess.DBInNum(o.CurrentUser.GuestToSeeGroupSys) & ", "
                        g_strSQL = g_strSQL & "@DeviceInfoSys = " & o.DataAccess.DBInNum(g_DeviceInfoSys) & ", "
                    End If

                    ' override current status
                    If statusSys > 0 Then
                        o.CurrentUser.StatusSys = statusSys
                    ElseIf isFailed Then
                        o.CurrentUser.StatusSys = g_lngOutStatusSys
                    Else
                        If o.CurrentUser.IsPreRegistration AndAlso g_GuestStatusAfterPreregisteredOption > 0 Then
                            o.CurrentUser.StatusSys = g_GuestStatusAfterPreregisteredOption
                        ElseIf g_ScreeningPassStatusSysGuest > 0 AndAlso o.CurrentUser.Guest Then
                            o.CurrentUser.StatusSys = g_ScreeningPassStatusSysGuest
                        ElseIf g_GuestStatusOption > 0 AndAlso o.CurrentUser.Guest Then
                            o.CurrentUser.StatusSys = g_GuestStatusOption
                        End If
                    End If
                    ' apply "In" status if CurrentUser.StatusSys = 0 or CurrentUser.StatusSys is not reset in above logics
                    If o.CurrentUser.StatusSys <= 0 Then
                        o.CurrentUser.StatusSys = g_lngInStatusSys
                    End If
                    g_strSQL = g_strSQL & "@StatusSys = " & o.DataAccess.DBInNum(o.CurrentUser.StatusSys) & ", "
                    ' The user's own status comment is preferred over the global comment, and at
                    ' most one @Comment is sent.
                    If Not String.IsNullOrEmpty(o.CurrentUser.StatusComment) Then
                        g_strSQL = g_strSQL & "@Comment = " & o.DataAccess.DBIn(o.CurrentUser.StatusComment) & ", "
                    ElseIf Not String.IsNullOrEmpty(g_Comment) Then
                        g_strSQL = g_strSQL & "@Comment = " & o.DataAccess.DBIn(g_Comment) & ", "
                    End If
                    ' When the status-location question is shown, only a location the user
                    ' actually picked (above zero) is sent. When it is hidden or missing, the
                    ' configured default location is used if one is set.
                    Dim questionDisplayStatus = g_BDGuestLoginQuestions.FirstOrDefault(Function(x) x.CustomColumn.MappedColumn = CustomColumnMappedColumn.StatusLocation)
                    If Not questionDisplayStatus Is Nothing AndAlso questionDisplayStatus.DisplayQuestion = True Then
                        If o.CurrentUser.StatusLocationSys > 0 Then
                            g_strSQL = g_strSQL & "@LocationSys = " & o.DataAccess.DBInNum(o.CurrentUser.StatusLocationSys) & ", "
                        End If
                    ElseIf g_GuestLocationOption > 0 Then
                        g_strSQL = g_strSQL & "@LocationSys = " & o.DataAccess.DBInNum(g_GuestLocationOption) & ", "
                    End If

                    ' Both branches send the DOB whenever it is set, so showing the DOB question
                    ' does not change what is sent.
                    Dim questionDisplayDOB = g_BDGuestLoginQuestions.FirstOrDefault(Function(x) x.CustomColumn.MappedColumn = CustomColumnMappedColumn.GuestDOB)
                    If Not questionDisplayDOB Is Nothing AndAlso questionDisplayDOB.DisplayQuestion = True Then
                        If Not o.CurrentUser.GuestDOB = Nothing Then
                            g_strSQL = g_strSQL & "@DOB = " & o.DataAccess.DBInDate(o.CurrentUser.GuestDOB) & ", "
                        End If
                    ElseIf Not o.CurrentUser.GuestDOB = Nothing Then
                        g_strSQL = g_strSQL & "@DOB = " & o.DataAccess.DBInDate(o.CurrentUser.GuestDOB) & ", "
                    End If

                    ' The government ID is quoted by doubling single quotes instead of going
                    ' through DBIn, and it is only sent for non-patient sign-ins that collect it
                    ' or use it for uniqueness.
                    If g_GuestUserTypeOption <> UserTypes.Patient Then
                        If (g_collectGovernmentID OrElse g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndGovernmentID) AndAlso blnCanDuplicateGuestName Then
                            g_strSQL = g_strSQL & "@GovernmentID = '" & Replace(o.CurrentUser.GuestGovernmentID, "'", "''") & "', "
                        End If
                    End If

                    ' Staff sign-ins carry the status-history key from the first ContactStatus row
                    ' when it parses as an integer. TryParse also stores that value on the current
                    ' user.
                    If Not o.CurrentUser.Guest Then
                        g_strSQL = g_strSQL & "@StaffFlag = 1, "
                        If (Not o.CurrentUser.ContactStatus Is Nothing) AndAlso o.CurrentUser.ContactStatus.Rows.Count > 0 Then
                            If Integer.TryParse(o.CurrentUser.ContactStatus.Rows(0)("StatusHistorySys").ToString, o.CurrentUser.StatusHistorySys) Then
                                g_strSQL = g_strSQL & "@StaffStatusHistorySys = " & o.DataAccess.DBInNum(o.CurrentUser.StatusHistorySys) & ", "
                            End If
                        End If
                    End If
                    If o.CurrentUser.Guest AndAlso g_GuestUserTypeOption <> UserTypes.Patient Then
                        g_strSQL = g_strSQL & "@GuestFlag = 1, "
                    End If
                    ' IsFailed and IsSuccessfulScreening are always sent as opposites for
                    ' non-patient sign-ins and are omitted for patients.
                    If g_GuestUserTypeOption <> UserTypes.Patient Then
                        If isFailed Then
                            g_strSQL = g_strSQL & "@IsFailed = 1, "
                        Else
                            g_strSQL = g_strSQL & "@IsFailed = 0, "
                        End If
                    End If
                    If g_GuestUserTypeOption <> UserTypes.Patient Then
                        If Not isFailed Then
                            g_strSQL = g_strSQL & "@IsSuccessfulScreening = 1, "
                        Else
                            g_strSQL = g_strSQL & "@IsSuccessfulScreening = 0, "
                        End If
                    End If
                    g_strSQL = g_strSQL & "@ContactSys = " & o.DataAccess.DBInNum(o.CurrentUser.ContactSys)
                    g_strSQL = g_strSQL & ", @SendAlert = 0"
                    If g_GuestUserTypeOption = UserTypes.Patient AndAlso g_AnonymousVisitorName Then
                        g_strSQL = g_strSQL & ", @AnonymousPatient = 1"
                    End If

                    Log.WriteLine("[VERBOSE]: " & Now.ToString() & " - Logging in Guest with SQL string: " & g_strSQL)

                    ' The result's first table is expected to hold one row with UserSys,
                    ' GuestLogSys and StatusHistorySys, and optionally ContactSys. Everything
                    ' saved below is keyed on those values.
                    Dim ds As DataSet = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)

                    Try
                        ' UserSys is zeroed first, so a call that returns no tables leaves the
                        ' user unsaved. The UserID update further down then skips because it
                        ' requires UserSys above zero.
                        o.CurrentUser.UserSys = 0
                        If ds.Tables.Count <> 0 Then
                            o.CurrentUser.UserSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("UserSys"))
                            If ds.Tables(0).Columns.Contains("ContactSys") Then o.CurrentUser.ContactSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("ContactSys"))
                            o.CurrentUser.LoggedIn = True

                            ' When image sending is on and scanner event data exists, the images
                            ' go to the document-scanner worker. If the worker is busy, the UI
                            ' thread pumps messages for up to 10000 ms of TickCount waiting for it
                            ' to finish. If it is still busy after that, the images are dropped
                            ' with a log entry.
                            If g_enableCR5400SendImage AndAlso
                               o.CurrentUser.GemaltoDataSent IsNot Nothing Then
                                Log.WriteLine("[CR5400] Preparing to upload image data.")
                                Dim imageData As New DAEIOBoard.BasicData.UploadImageData(o.CurrentUser.GuestPreviousImages, o.CurrentUser.GuestImages, CType(o.CurrentUser.GemaltoDataSent, EventArgs), o.CurrentUser.ContactSys, o.CurrentUser.UserSys, o.CurrentUser.GuestLogSys)
                                Log.WriteLine(String.Format("[CR5400] UploadImageData: {0}", imageData.ToString()))
                                ' The images are saved before the worker starts, and that does not
                                ' depend on whether the worker can take them.
                                SaveDocScannerImages(imageData)
                                If Not bwDocScanner.IsBusy Then
                                    bwDocScanner.RunWorkerAsync(imageData)
                                Else
                                    Log.WriteLine("Waiting for Doc Scanner and retrying...")
                                    Dim startTickCount As Integer = Environment.TickCount
                                    Dim writeMessage As Boolean = True
                                    Do While bwDocScanner.IsBusy AndAlso Environment.TickCount - startTickCount < 10000
                                        If writeMessage Then
                                            Log.WriteLine("Waiting for Doc Scanner")
                                            writeMessage = False
                                        End If
                                        Application.DoEvents()
                                    Loop
                                    If bwDocScanner.IsBusy Then
                                        Log.WriteLine("Doc Scanner still busy, image data not sent")
                                    Else
                                        bwDocScanner.RunWorkerAsync(imageData)
                                    End If
                                End If
                            ElseIf o.CurrentUser.GemaltoDataSent Is Nothing Then
                                Log.WriteLine("[CR5400] o.CurrentUser.GemaltoDataSent was Nothing")
                            End If

                            ' Save the images to the database
                            Try
                                ' Keys are copied to a list first because the loop writes back
                                ' into GuestImages through AddOrUpdate, which would otherwise
                                ' change the dictionary being enumerated.
                                Dim imageList As List(Of Integer) = o.CurrentUser.GuestImages.Keys.ToList
                                For Each key As Integer In imageList
                                    Dim questionKey As Integer = key  ' Must create a copy of key to use in the lambda function to avoid uploading/saving the last image for all questions
                                    Dim guestLoginQuestion = g_BDGuestLoginQuestions.FirstOrDefault(Function(x) x.QuestionSys = questionKey)
                                    If Not guestLoginQuestion Is Nothing Then
                                        Dim GuestImage As BDImage = o.CurrentUser.GuestImages(questionKey)
                                        ' Biometric images are also uploaded under their original
                                        ' file name before the database record handling below.
                                        If guestLoginQuestion.CustomColumn.SettingValueType = SettingValueTypes.Biometrics Then
                                            daBoard.UploadPicture(g_OrganizationSys, GuestImage.ImageData, GuestImage.FileName, False)
                                        End If
                                        Dim GuestPreviousImage As BDImage = Nothing
                                        o.CurrentUser.GuestPreviousImages.TryGetValue(questionKey, GuestPreviousImage)

                                        ' The previously stored image for this question is deleted
                                        ' when it has a real ImageSys. The delete passes the file
                                        ' name built from that ImageSys and the extension, and a
                                        ' flag telling whether it is a signature.
                                        If Not GuestPreviousImage Is Nothing AndAlso GuestPreviousImage.ImageSys <> 0 Then

                                            Log.WriteLine($"Deleting previous image with ImageSys: {GuestPreviousImage.ImageSys}")
                                            daBoard.DeleteImage(g_OrganizationSys,
                                                               GuestPreviousImage.ImageSys,
                                                               $"{GuestPreviousImage.ImageSys}{g_strSignatureFileExtension}",
                                                                    guestLoginQuestion.CustomColumn.SettingValueType = SettingValueTypes.Signature)
                                        End If

                                        ' An ImageSys of 0 marks an image not yet stored. AddImage
                                        ' creates the record and returns the new ImageSys, which
                                        ' also becomes the uploaded file name. For example, 512
                                        ' with the configured extension gives "512" followed by
                                        ' that extension. Writing the ImageSys back lets the
                                        ' answer code below find the stored image.
                                        If Not GuestImage Is Nothing AndAlso GuestImage.ImageSys = 0 Then
                                            ' add image first
                                            Dim defaultContactImage As Boolean = (guestLoginQuestion.CustomColumn.MappedColumn = CustomColumnMappedColumn.ContactImageSys OrElse
                                                                                  guestLoginQuestion.CustomColumn.MappedColumn = CustomColumnMappedColumn.GuestContactImageSys OrElse
                                                                                    guestLoginQuestion.CustomColumn.SettingValueType = SettingValueTypes.Biometrics AndAlso g_UseFaceEnrollmentAsContactPic)
                                            Dim imgSys As Integer = daBoard.AddImage(IIf(guestLoginQuestion.CustomColumn.SettingValueType = SettingValueTypes.Signature, "Signature", "Visitor"),
                                                                          g_strSignatureFileExtension, o.CurrentUser.UserSys, o.CurrentUser.ContactSys, guestLoginQuestion.CustomColumn.SettingValueType = SettingValueTypes.Signature,,
                                                                          defaultContactImage) _
                                                              .Tables(0).Rows(0)("ImageSys")
                                            Dim fullFileName As String = $"{imgSys}{g_strSignatureFileExtension}"
                                            Log.WriteLine($"Updated guest image in DB for Contact: {o.CurrentUser.ContactSys}. defaultContactImage is {defaultContactImage}. ImageSys is {imgSys}")
                                            daBoard.UploadPicture(g_OrganizationSys, GuestImage.ImageData, fullFileName, False)

                                            ' Finally, update the ImageSys
                                            GuestImage.ImageSys = imgSys

                                            DictionaryEx.AddOrUpdate(o.CurrentUser.GuestImages, questionKey, GuestImage)
                                        End If
                                    End If
                                Next
                            Catch ex As Exception
                                AdvMessageBox.Show(ex)
                                cmdBack.Visible = cmdBack.Enabled
                                cmdConfirm.Visible = cmdBack.Enabled
                            End Try

                            '____InsertUpdateQuestionAnswers() section
                            Dim iArrayList As New ArrayList(Of Integer)
                            Dim nArrayList As New ArrayList(Of Integer?)
                            Dim sArrayList As New ArrayList(Of String)
                            Dim dtArrayList As New ArrayList(Of Date?)
                            Dim enArrayList As New ArrayList(Of Integer?)
                            Dim ctmStatusHistorySys As Integer = 0
                            ' The status-history key is read only when the result also returned
                            ' ContactSys, and otherwise stays 0 for the answer and notification
                            ' calls.
                            If ds.Tables(0).Columns.Contains("ContactSys") Then ctmStatusHistorySys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("StatusHistorySys"))
                            o.CurrentUser.GuestLogSys = o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("GuestLogSys"))

                            ' Patients store each answer directly as a custom column value. The
                            ' statements are joined with newlines and sent in one batch together
                            ' with the optional group assignment, and nothing is sent when there
                            ' are neither answers nor a group.
                            If g_GuestUserTypeOption = UserTypes.Patient Then
                                g_strSQL = ""
                                Dim columnValueString As String = ""
                                'sort question answer datatable row and add custom column value to database.
                                For Each questionAnswer As System.Data.DataRow In g_GuestQuestionAnswers.Rows
                                    Dim questionSys As Integer = Convert.ToInt32(questionAnswer("QuestionSys"))
                                    Dim currentQuestion = g_BDGuestLoginQuestions.FirstOrDefault(Function(x) x.QuestionSys = questionSys)
                                    If g_strSQL.Length > 0 Then g_strSQL &= Environment.NewLine
                                    ' The value stored per answer depends on the question type:
                                    ' multi-select stores the chosen option key, image questions
                                    ' store the saved ImageSys, and attachments store the file
                                    ' key. Every other type stores the converted answer text.
                                    If currentQuestion.CustomColumn.SettingValueType = SettingValueTypes.MultiSelectDataCollectionItem AndAlso
                                        Not IsDBNull(questionAnswer("CustomColumnOptionSys")) AndAlso
                                        questionAnswer("CustomColumnOptionSys") > 0 Then
                                        columnValueString = Convert.ToString(questionAnswer("CustomColumnOptionSys"))
                                    ElseIf currentQuestion.CustomColumn.SettingValueType = SettingValueTypes.Signature OrElse
                                        currentQuestion.CustomColumn.SettingValueType = SettingValueTypes.Picture OrElse
                                        currentQuestion.CustomColumn.SettingValueType = SettingValueTypes.Webcam Then
                                        Dim img As BDImage = Nothing
                                        o.CurrentUser.GuestImages.TryGetValue(currentQuestion.QuestionSys, img)
                                        ' If no image was captured, columnValueString keeps the
                                        ' previous row's value, because it is declared outside the
                                        ' loop.
                                        If Not img Is Nothing Then columnValueString = Convert.ToString(img.ImageSys)
                                    ElseIf currentQuestion.CustomColumn.SettingValueType = SettingValueTypes.Attachment AndAlso currentQuestion.CustomColumn.FileSys > 0 Then
                                        ' for file type set user upload file to sys of eiof_file table
                                        columnValueString = Convert.ToString(currentQuestion.CustomColumn.FileSys)
                                    Else
                                        columnValueString = Convert.ToString(questionAnswer("CustomColumnValueToDBType"))
                                    End If

                                    g_strSQL &= "EXEC eb_InsertUpdateCustomColumnValues "
                                    g_strSQL = g_strSQL & "@CustomColumnSys = " & o.DataAccess.DBInNum(questionAnswer("CustomColumnSys")) & ", "
                                    g_strSQL = g_strSQL & "@ContactSys = " & o.DataAccess.DBIn(o.CurrentUser.ContactSys) & ", "
                                    g_strSQL = g_strSQL & "@UserSys = " & o.DataAccess.DBIn(o.CurrentUser.UserSys) & ", "
                                    g_strSQL = g_strSQL & "@StatusHistorySysIn = " & o.DataAccess.DBIn(ctmStatusHistorySys) & ", "
                                    g_strSQL = g_strSQL & "@ColumnValue = " & o.DataAccess.DBIn(columnValueString) & " "
                                Next

                                'Update Patient Group
                                If g_GuestGroupOption > 0 Then
                                    If g_strSQL.Length > 0 Then g_strSQL &= Environment.NewLine

                                    g_strSQL = g_strSQL & "EXEC eb_ContactGroupsAdd "
                                    g_strSQL = g_strSQL & "@ContactSys = " & o.DataAccess.DBIn(o.CurrentUser.ContactSys) & ", "
                                    g_strSQL = g_strSQL & "@UserSys = " & o.DataAccess.DBIn(o.CurrentUser.UserSys) & ", "
                                    g_strSQL = g_strSQL & "@GroupSys = " & o.DataAccess.DBIn(g_GuestGroupOption) & ", "
                                    g_strSQL = g_strSQL & "@OrgSys = " & o.DataAccess.DBIn(g_OrganizationSys) & " "
                                End If

                                If g_strSQL.Length > 0 Then o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                            Else
                                'sort question answer datatable row and add to arraylists
                                For Each questionAnswer As System.Data.DataRow In g_GuestQuestionAnswers.Rows
                                    Dim questionSys As Integer = Convert.ToInt32(questionAnswer("QuestionSys"))
                                    Dim currentQuestion = g_BDGuestLoginQuestions.FirstOrDefault(Function(x) x.QuestionSys = questionSys)
                                    ' Label questions are skipped unless they carry a non-empty
                                    ' value. Every other question type is always kept.
                                    If currentQuestion.CustomColumn.SettingValueType <> SettingValueTypes.Label OrElse
                                        (Not IsDBNull(questionAnswer("CustomColumnValueToDBType")) AndAlso
                                         questionAnswer("CustomColumnValueToDBType") <> "") Then
                                        iArrayList.Add(currentQuestion.QuestionSys)

                                        ' If a new user enrolls a fingerprint, we set their statusDate to make them available to have access.
                                        If currentQuestion.CustomColumn.SettingValueType = SettingValueTypes.Biometrics AndAlso Not IsDBNull(questionAnswer("Answer")) AndAlso questionAnswer("Answer") = "enrolled" Then
                                            If o.CurrentUser.BiometricID <> STRANGERID Then
                                                daBoard.InsertUpdateBiometrics(o.CurrentUser.BiometricSys, o.CurrentUser.BiometricID, Nothing, Nothing, o.CurrentUser.ContactSys, o.CurrentUser.GuestLogSys)
                                            End If
                                        End If

                                        If Not IsDBNull(questionAnswer("CustomColumnOptionSys")) AndAlso
                                             questionAnswer("CustomColumnOptionSys") > 0 Then
                                            nArrayList.Add(Convert.ToInt32(Convert.ToString(questionAnswer("CustomColumnOptionSys"))))
                                        Else
                                            nArrayList.Add(Nothing)
                                        End If

                                        ' check here for signature picture and if value is 0
                                        ' And then check again in eb_InsertUpdateQuestionAnswers, and just worry about updating answers from the table there.
                                        If currentQuestion.CustomColumn.SettingValueType = SettingValueTypes.Signature OrElse
                                            currentQuestion.CustomColumn.SettingValueType = SettingValueTypes.Picture OrElse
                                            currentQuestion.CustomColumn.SettingValueType = SettingValueTypes.Webcam Then
                                            Dim img As BDImage = Nothing
                                            o.CurrentUser.GuestImages.TryGetValue(currentQuestion.QuestionSys, img)

                                            ' A "0" value on an image question is replaced by the
                                            ' ImageSys saved earlier, so the stored answer points
                                            ' at the uploaded picture.
                                            If Not IsDBNull(questionAnswer("CustomColumnValueToDBType")) AndAlso
                                            questionAnswer("CustomColumnValueToDBType") = "0" AndAlso
                                            Not img Is Nothing AndAlso
                                            img.ImageSys <> 0 Then
                                                questionAnswer("CustomColumnValueToDBType") = img.ImageSys
                                            End If
                                        End If

                                        ' For attachments the answer holds the uploaded file key.
                                        ' It goes into its own list and also replaces the value
                                        ' column before that column is copied into the string
                                        ' list.
                                        If currentQuestion.CustomColumn.SettingValueType = SettingValueTypes.Attachment AndAlso
                                        Not IsDBNull(questionAnswer("Answer")) AndAlso
                                        questionAnswer("Answer") <> "" Then
                                            enArrayList.Add(Convert.ToInt32(questionAnswer("Answer")))
                                            ' for file type set user upload file to sys of eiof_file table
                                            questionAnswer("CustomColumnValueToDBType") = Convert.ToInt32(questionAnswer("Answer"))
                                        Else
                                            enArrayList.Add(Nothing)
                                        End If
                                        If questionAnswer("CustomColumnValueToDBType") Is DBNull.Value OrElse
                                            questionAnswer("CustomColumnValueToDBType") = Nothing Then
                                            sArrayList.Add(Nothing)
                                        Else
                                            sArrayList.Add(Convert.ToString(questionAnswer("CustomColumnValueToDBType")))
                                        End If
                                        ' The confirmation time becomes now when none was recorded
                                        ' or when the question was shown in this session. A
                                        ' previously confirmed, unshown answer keeps its original
                                        ' time.
                                        If questionAnswer("DateTimeVisitorConfirmed") Is DBNull.Value OrElse
                                            questionAnswer("DateTimeVisitorConfirmed") = Nothing OrElse
                                            currentQuestion.QuestionShown Then
                                            dtArrayList.Add(Date.Now)
                                        Else
                                            dtArrayList.Add(questionAnswer("DateTimeVisitorConfirmed"))
                                        End If
                                    End If
                                Next
                                daBoard.InsertUpdateQuestionAnswers(Nothing, iArrayList, o.CurrentUser.GuestLogSys, nArrayList, sArrayList, dtArrayList, enArrayList)

                                If g_GuestGroupOption > 0 Then
                                    daBoard.ContactGroupsAdd(CType(o.CurrentUser.ContactSys, Integer), g_GuestGroupOption, CType(o.CurrentUser.UserSys, Integer), g_OrganizationSys, False)
                                End If
                            End If

                            ' Pending sign-in notifications are queued for every sign-in that
                            ' returned tables, patients included, with the same status and the
                            ' host contact or group as the login.
                            g_strSQL = "Exec eb_InsertGuestSignInPendingNotifications "
                            g_strSQL = g_strSQL & "@ContactSys = " & o.DataAccess.DBIn(o.CurrentUser.ContactSys) & ", "
                            g_strSQL = g_strSQL & "@OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys) & ", "
                            g_strSQL = g_strSQL & "@StatusSys = " & o.DataAccess.DBInNum(o.CurrentUser.StatusSys) & ", "
                            g_strSQL = g_strSQL & "@StatusHistorySys = " & o.DataAccess.DBIn(ctmStatusHistorySys) & ", "
                            g_strSQL = g_strSQL & "@GuestLogSys = " & o.DataAccess.DBIn(o.CurrentUser.GuestLogSys) & ", "
                            g_strSQL = g_strSQL & "@ToSeeContactSys = " & o.DataAccess.DBInNum(o.CurrentUser.GuestToSeeContactSys) & ", "
                            g_strSQL = g_strSQL & "@ToSeeGroupSys = " & o.DataAccess.DBInNum(o.CurrentUser.GuestToSeeGroupSys) & ", "
                            g_strSQL = g_strSQL & "@DeviceInfoSys = " & o.DataAccess.DBInNum(g_DeviceInfoSys)

                            Log.WriteLine("[VERBOSE]: " & Now.ToString() & " - Adding Guest Sign In Notification with SQL string: " & g_strSQL)

                            o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)

                            ' Welcome messages go only to non-patient contacts. Guests get
                            ' template type 1 when visitor welcomes are on. Everyone else gets
                            ' template type 2 when staff welcomes are on.
                            If o.CurrentUser.ContactSys > 0 AndAlso g_GuestUserTypeOption <> UserTypes.Patient Then
                                If o.CurrentUser.Guest AndAlso g_SendWelcomeMessageVisitor Then
                                    g_strSQL = "EXEC eb_GenerateVisitorEmailFromCustomTemplate "
                                    g_strSQL = g_strSQL & "@OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys) & ", "
                                    g_strSQL = g_strSQL & "@TemplateTypeSys = " & o.DataAccess.DBInNum(1) & ", "
                                    g_strSQL = g_strSQL & "@ToContactSys = " & o.DataAccess.DBInNum(o.CurrentUser.ContactSys)
                                    o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                                ElseIf g_SendWelcomeMessageStaff Then
                                    g_strSQL = "EXEC eb_GenerateVisitorEmailFromCustomTemplate "
                                    g_strSQL = g_strSQL & "@OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys) & ", "
                                    g_strSQL = g_strSQL & "@TemplateTypeSys = " & o.DataAccess.DBInNum(2) & ", "
                                    g_strSQL = g_strSQL & "@ToContactSys = " & o.DataAccess.DBInNum(o.CurrentUser.ContactSys)
                                    o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        Log.WriteLine(ex)
                        cmdBack.Visible = cmdBack.Enabled
                        cmdConfirm.Visible = cmdBack.Enabled
                    End Try
                End If

                ' If UserID as changed, update the UserID as the student ID
                Try
                    ' The UserID is only pushed when it changed, is not blank, and does not equal
                    ' the UserSys number. For example, UserID "1042" with UserSys 1042 is skipped,
                    ' while "A17" is sent. A non-zero UserCount in the result means another user
                    ' already has that ID.
                    If o.CurrentUser.LoggedIn AndAlso o.CurrentUser.UserSys > 0 AndAlso Trim(o.CurrentUser.UserID) <> "" AndAlso (Not IsNumeric(o.CurrentUser.UserID) OrElse CDbl(o.CurrentUser.UserID) <> o.CurrentUser.UserSys) AndAlso o.CurrentUser.UserIdChanged Then
                        g_strSQL = "EXEC eb_UpdateUserID "
                        g_strSQL = g_strSQL & "@UserSys = " & o.DataAccess.DBInNum(o.CurrentUser.UserSys) & ", "
                        g_strSQL = g_strSQL & "@UserID = " & o.DataAccess.DBIn(o.CurrentUser.UserID)
                        Dim ds As DataSet = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                        If ds.Tables.Count <> 0 Then
                            If o.DataAccess.DBOLong(ds.Tables(0).Rows(0)("UserCount")) <> 0 Then
                                Const sTitle As String = "Try Again?"
                                ' Choosing Yes reopens the ID question and exits before any
                                ' webhook, door or printing step. Choosing No carries on with the
                                ' ID still unchanged.
                                If MsgBox("Sorry, the ID you entered already exists for another user." & vbCr & "You must enter a unique UserID." & vbCr & vbCr & "Would you like to try again?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, sTitle) = MsgBoxResult.Yes Then
                                    ' Try again
                                    GoToUserIDScreen()
                                    GuestConfirmationForm = Nothing
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Log.WriteLine(ex)
                    cmdBack.Visible = cmdBack.Enabled
                    cmdConfirm.Visible = cmdBack.Enabled
                End Try
            End If

            ' Everything below runs only if no SQL call during this click recorded an exception in
            ' the data layer.
            If o.DataAccess.exFromLoadSQL Is Nothing Then

                ' UpdateAccessCredentials for SignIn, Not Forced.

                If CheckAutoCredSettings() AndAlso Not isFailed Then
                    Dim endpointUrl = $"{g_strEIOBoardServer}api/v1/webhooks/auto-update-ac-credentials/{o.CurrentUser.ContactSys}/sign-in"
                    Log.WriteLine($"Sending to webhook/sign-in")
                    If o.CurrentUser.UserIdChanged Then endpointUrl += $"/{o.CurrentUser.UserID}"
                    Dim webhookResult = ""
                    Using client As New WebClient()
                        Try
                            client.Headers.Add("x-hook-secret", "YOUR_WEBHOOK_SECRET")
                            If g_LabelPrintingEnabled Then
                                If o.CurrentUser.Guest OrElse
                                    Not g_LabelPrintingNotForStaff Then
                                    client.UploadString(endpointUrl, "PUT", "")
                                    Exit Try
                                End If
                            End If

                            Dim resultTask As Task(Of String) = client.UploadStringTaskAsync(endpointUrl, "PUT", "")

                            resultTask.ContinueWith(
                                Sub(t)
                                    Log.WriteLine("Made call to auto-update-ac-credentials: " & endpointUrl)
                                    Log.WriteLine("Result: " & resultTask.Result)
                                End Sub)

                        Catch ex As Exception
                            Log.WriteLine("Error calling webhook endpoint " & endpointUrl)
                            Log.WriteLine("Result: " & webhookResult)
                            Log.WriteLine(ex)
                            cmdBack.Visible = cmdBack.Enabled
                            cmdConfirm.Visible = cmdBack.Enabled
                        End Try
                    End Using
                End If

                ' UpdateAccessCredentials for FailedScreening, Forced.
                If CheckAutoCredSettings() Then
                    If isFailed Then
                        Dim endpointUrl = $"{g_strEIOBoardServer}/api/v1/webhooks/auto-update-ac-credentials/{o.CurrentUser.ContactSys}/failed-screen"
                        Me.Update()
                        Log.WriteLine($"Sending to webhook/failed-screen")
                        Dim webhookResult = ""
                        Using client As New WebClient()
                            Try
                                client.Headers.Add("x-hook-secret", "YOUR_FAILED_SCREEN_WEBHOOK_SECRET")
                                Dim resultTask As Task(Of String) = client.UploadStringTaskAsync(endpointUrl, "PUT", "")

                                resultTask.ContinueWith(
                                    Sub(t)
                                        Log.WriteLine("Made call to auto-update-ac-credentials: " & endpointUrl)
                                        Log.WriteLine("Result: " & resultTask.Result)
                                    End Sub)

                            Catch ex As Exception
                                Log.WriteLine("Error calling webhook endpoint " & endpointUrl)
                                Log.WriteLine("Result: " & webhookResult)
                                Log.WriteLine(ex)
                                cmdBack.Visible = cmdBack.Enabled
                                cmdConfirm.Visible = cmdBack.Enabled
                            End Try
                        End Using
                    End If
                End If

                ' The code waits for the document-scanner worker before printing. It stops when
                ' the worker is idle, when the upload reports completion, or after
                ' g_IDCardScannerTimeout seconds: a setting of 15 allows 15000 TickCount ms.
                ' DoEvents keeps the UI responsive, which also means other events can run during
                ' the wait.
                Dim idCardScannerTimeoutTickCount = Environment.TickCount
                Dim writeMessage As Boolean = True

                ' After the above UpdateAccessCredential webhook functionality has been completed.
                Do While bwDocScanner.IsBusy AndAlso g_IDUploadComplete = False AndAlso Environment.TickCount - idCardScannerTimeoutTickCount < (g_IDCardScannerTimeout * 1000)
                    If writeMessage Then
                        Log.WriteLine("Waiting for Doc Scanner before printing")
                        writeMessage = False
                    End If
                    Application.DoEvents()
                Loop

                ' Sign-outs and failed screenings end here: door access is evaluated with the
                ' failed flag, and the session is logged off.
                If o.CurrentUser.GuestSignedIn OrElse isFailed Then
                    MainScreenForm.CheckDoorAccess(isFailed)
                    GuestLogOff()
                Else
                    ' Print label when guest is sign in successfully
                    If g_LabelPrintingEnabled Then
                        If o.CurrentUser.Guest OrElse
                            Not g_LabelPrintingNotForStaff Then
                            ' With print preview, the print worker is started only if no label is
                            ' already prepared and the worker is idle. The printing form then
                            ' takes over, and this form closes after 200 ms and clears its global
                            ' reference.
                            If g_LabelPrintingShowPrintPreview Then
                                'Open the print preview form before sending it to the printer.
                                If g_PrintingLabel Is Nothing AndAlso Not MainScreenForm.bwPrintLabel.IsBusy Then
                                    Log.WriteLine("Running print worker with preview")
                                    MainScreenForm.bwPrintLabel.RunWorkerAsync()
                                End If
                                o.LoadForm.GuestLabelPrinting()
                                CloseMyself(200)
                                GuestConfirmationForm = Nothing
                                Exit Sub
                            End If
                        End If
                    End If

                    If g_LabelPrintingEnabled Then
                        If o.CurrentUser.Guest OrElse
                            Not g_LabelPrintingNotForStaff Then
                            ' While the print worker is busy, a retry flag is set instead of
                            ' starting a second run. The Default cursor acts as the "not printing"
                            ' marker, and AppStarting is set when a print is started. The Finally
                            ' block below sets the cursor back to Default.
                            If MainScreenForm.bwPrintLabel.IsBusy AndAlso Not g_GuestSummaryEnabled Then
                                g_LabelPrintingRetryPrintAction = True
                            ElseIf Cursor.Current = Cursors.Default AndAlso Not g_GuestSummaryEnabled Then
                                Log.WriteLine("Running print worker without preview")
                                Thread.Sleep(500)
                                MainScreenForm.bwPrintLabel.RunWorkerAsync("Print,True")
                                Cursor.Current = Cursors.AppStarting
                            End If
                        End If
                    End If

                    ' With the summary enabled, the summary form takes over and the session is not
                    ' logged off here.
                    If g_GuestSummaryEnabled Then
                        o.LoadForm.GuestSummary()
                        CloseMyself(200)
                    Else
                        Call MainScreenForm.CheckDoorAccess(False)
                        ' Log-off is deferred while a label print is still running for a user who
                        ' gets labels. Users who get no label are logged off at once.
                        If Not MainScreenForm.bwPrintLabel.IsBusy OrElse Not (g_LabelPrintingEnabled AndAlso (o.CurrentUser.Guest OrElse Not g_LabelPrintingNotForStaff)) Then
                            GuestLogOff()
                        End If
                    End If
                    cmdBack.Visible = cmdBack.Enabled
                End If
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        Finally
            ' The Finally block always clears exFromLoadSQL and restores the cursor, including
            ' after the early exits above.
            Try
                If Not o.DataAccess.exFromLoadSQL Is Nothing Then
                    o.DataAccess.exFromLoadSQL = Nothing
                End If
                Cursor.Current = Cursors.Default
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Auto-credential management has separate switches for guests and staff, and the current
    ''' user's Guest flag picks which one applies.
    ''' </summary>
    Private Function CheckAutoCredSettings() As Boolean
        If o.CurrentUser.Guest AndAlso g_ScreeningAutoCredentialManagement Then Return True
        If Not o.CurrentUser.Guest AndAlso g_ScreeningAutoCredentialManagementStaff Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Prints the prepared global label directly. On failure it logs the printer, template and
    ''' visitor name instead of showing an error.
    ''' </summary>
    Private Sub PrintLabel()
        Dim visitorName As String = String.Empty
        Try
            Log.WriteLine("Guest Confirmation: Print Label")
            frmGuestLabelPrinting.Print(g_PrintingLabel, True)
        Catch ex As Exception
            If Not o Is Nothing AndAlso Not o.CurrentUser Is Nothing Then
                visitorName = o.CurrentUser.GuestName
            End If
            Dim message As String = "Error" & vbCrLf & AdvMessageBox.PrintExceptionRec(ex)
            Log.WriteLine($"[LabelPrinter]: Printer Name: {g_LabelPrintingPrinterName}, Template: {g_LabelPrintingTemplatePath}, Visitor Name: {visitorName}, Printing Status: {message}")
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the layout and captions. LoadConfirmationInfo fills the answer list, and the
    ''' sign-out and sign-in variants differ only in their messages.
    ''' </summary>
    Private Sub frmGuestConfirmation_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Me.DoubleBuffered = True
            Log.WriteLine("Loading GuestConfirmation Form")
            globalClass.ResizeFormControls(Me, 24)

            ' The right padding reserves room for the vertical scrollbar so it does not cover the
            ' labels, and horizontal scrolling is turned off.
            Dim verticalScrollBarWidth As Integer = SystemInformation.VerticalScrollBarWidth
            TableLayoutPanel1.Padding = New Padding(0, 0, verticalScrollBarWidth, 0)

            TableLayoutPanel1.HorizontalScroll.Enabled = False
            TableLayoutPanel1.HorizontalScroll.Visible = False
            ' A MaximumSize height of 0 leaves the height unlimited, so long text wraps within the
            ' panel width.
            lblConfirmInfo.MaximumSize = New Size(TableLayoutPanel1.Width - verticalScrollBarWidth, 0)
            lblPleaseWait.Visible = False

            ' Both buttons get their captions and Tags here. LoadConfirmationInfo may change Back
            ' into Cancel, and cmdBack_Click reads that Tag.
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestConfirmBack, cmdBack, True)
            cmdBack.Tag = GlobalMessages.ButtonMessages.GuestConfirmBack
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Confirm, cmdConfirm, True)
            cmdConfirm.Tag = GlobalMessages.ButtonMessages.Confirm

            lblWelcome.Text.Replace("Confirm", GlobalMessages.GetText(GlobalMessages.ButtonMessages.Confirm))

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorConfirmationLabel, lblConfirmInfo, True)

            LoadConfirmationInfo()

            If o.CurrentUser.GuestSignedIn Then
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseWaitWhileSigningOut, lblPleaseWait, True)
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.YouAreSigningOut, lblConfirmationTitle, True)
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PressConfirmToVerifyYouAreTryingToSignOut, lblWelcome, True)
            Else
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseWaitWhileSigningIn, lblPleaseWait, True)
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.YourInformation, lblConfirmationTitle, True)
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseVerifyTheInformationBelowAndClickConfirmToContinue, lblWelcome, True)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Timeout behaviour: the sign-out form confirms with the Out status. With the summary enabled,
    ''' the form is only hidden, and confirming continues only when label printing is on and the
    ''' timeout is above 1. Otherwise the timeout acts like pressing Confirm.
    ''' </summary>
    Private Sub HandleTimeOut() Handles MyBase.TimeOut
        If IsSignOutConfirmationForm Then
            cmdConfirm_Click(Nothing, EventArgs.Empty, g_lngOutStatusSys)
        ElseIf g_GuestSummaryEnabled Then
            Me.Visible = False
            If g_LabelPrintingEnabled AndAlso g_GuestConfirmTimeout > 1 Then
                cmdConfirm_Click(Nothing, EventArgs.Empty)
            End If
        Else
            cmdConfirm_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Only the displayed countdown is reset. The timer itself keeps its enabled state.
    ''' </summary>
    Protected Overrides Sub ResetTimer()
        lblTimer.Text = g_GuestConfirmTimeout
    End Sub

    ''' <summary>
    ''' A timeout of 0 or less disables the countdown completely, so the form waits for a button
    ''' press.
    ''' </summary>
    Protected Overrides Sub StartTimer()
        If g_GuestConfirmTimeout > 0 Then
            lblTimer.Text = g_GuestConfirmTimeout
            lblTimer.Visible = True
            timer.Enabled = True
        Else
            lblTimer.Visible = False
            timer.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Builds the question and answer label pairs from the global answers table and chooses Back or
    ''' Cancel for the left button. Rows with a blank question text are not shown.
    ''' </summary>
    Private Sub LoadConfirmationInfo()

        Try

            lblConfirmInfo.Text = ""

            If Not g_GuestQuestionAnswers Is Nothing Then

                Dim fwidth As Integer = GlobalMessages.GetRegistryWidth(GlobalMessages.LabelMessages.VisitorConfirmationLabel)
                Dim fheight As Integer = GlobalMessages.GetRegistryHeight(GlobalMessages.LabelMessages.VisitorConfirmationLabel)
                Dim fmargin As Integer = Math.Floor(fwidth * 0.1)

                Try

                    ' Name rows (first-last or last-first) are moved to the end of the table by
                    ' re-adding a copy of the row. The second search moves the first such row
                    ' again, so a name row ends up last even when it was not the first row.
                    ' Because labels are laid out in reverse table order below, this makes the
                    ' name show at the top.
                    Dim firstNameLastNameDr As System.Data.DataRow = g_GuestQuestionAnswers.AsEnumerable().FirstOrDefault()
                    If Not firstNameLastNameDr Is Nothing AndAlso Not IsDBNull(firstNameLastNameDr("MappedColumnName")) Then
                        If firstNameLastNameDr("MappedColumnName") = "FirstNameLastName" OrElse
                        firstNameLastNameDr("MappedColumnName") = "LastNameFirstName" Then
                            Dim newRow As System.Data.DataRow = g_GuestQuestionAnswers.NewRow()
                            newRow.ItemArray = CType(firstNameLastNameDr.ItemArray.Clone(), Object())

                            g_GuestQuestionAnswers.Rows.Remove(firstNameLastNameDr)
                            g_GuestQuestionAnswers.Rows.Add(newRow)
                        End If
                    End If

                    Dim firstNameLastNameVariableDr As System.Data.DataRow = g_GuestQuestionAnswers.AsEnumerable().Where(
                    Function(dr)
                        Return dr("MappedColumnName").ToString() = "FirstNameLastName" OrElse
                        dr("MappedColumnName").ToString() = "LastNameFirstName"
                    End Function).FirstOrDefault()
                    If Not firstNameLastNameVariableDr Is Nothing Then
                        Dim newRow As System.Data.DataRow = g_GuestQuestionAnswers.NewRow()
                        newRow.ItemArray = CType(firstNameLastNameVariableDr.ItemArray.Clone(), Object())
                        g_GuestQuestionAnswers.Rows.Remove(firstNameLastNameVariableDr)
                        g_GuestQuestionAnswers.Rows.Add(newRow)
                    End If

                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
                ' add confirm visitor info
                For Each dr As System.Data.DataRow In g_GuestQuestionAnswers.Rows

                    Dim label As String = Convert.ToString(dr("QuestionText")).Trim()

                    Dim nextDr As System.Data.DataRow = g_GuestQuestionAnswers.AsEnumerable().Where(
                    Function(dr2)
                        Return dr2("MappedColumnName").ToString() = "NextQuestionSys"
                    End Function).FirstOrDefault()
                    Dim value As String = ""

                    ' add new line after 60 chars are reached
                    label = InsertNewLine(label)
                    If Not String.IsNullOrWhiteSpace(label) Then
                        Dim questionSys As Integer = Convert.ToInt32(dr("QuestionSys"))
                        Dim blQuestion As BDQuestion = g_BDGuestLoginQuestions.FirstOrDefault(Function(x) x.QuestionSys = questionSys)

                        ' add question
                        Dim lblQuestion As New Label() With
                        {
                        .Size = New System.Drawing.Size(fwidth, fheight),
                        .Text = label,
                        .Margin = New System.Windows.Forms.Padding(5, 5, 5, 5),
                        .Padding = New Padding(15, 10, 10, 10),
                        .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                        }
                        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorConfirmationLabel, lblQuestion, False)

                        ' Images count as captured when they are already stored (ImageSys above 0)
                        ' or still held in memory. The message shown tells signatures apart from
                        ' pictures.
                        If blQuestion.CustomColumn.SettingValueType = SettingValueTypes.Signature OrElse
                           blQuestion.CustomColumn.SettingValueType = SettingValueTypes.Picture OrElse
                           blQuestion.CustomColumn.SettingValueType = SettingValueTypes.Webcam Then
                            Dim img As BDImage = Nothing
                            o.CurrentUser.GuestImages.TryGetValue(blQuestion.QuestionSys, img)
                            If Not img Is Nothing AndAlso (img.ImageSys > 0 OrElse img.ImageData IsNot Nothing) Then
                                value = IIf(blQuestion.CustomColumn.SettingValueType = SettingValueTypes.Signature,
                                 GlobalMessages.GetText(GlobalMessages.LabelMessages.SignatureCapturedSuccessfully),
                                 GlobalMessages.GetText(GlobalMessages.LabelMessages.PictureCapturedSuccessfully)
                                 ).ToString()
                            End If

                        ElseIf blQuestion.CustomColumn.SettingValueType = SettingValueTypes.Attachment Then
                            value = "Accepted"
                        ElseIf blQuestion.CustomColumn.SettingValueType = SettingValueTypes.DisplayInfoScreen Then
                            value = "Displayed"
                        ElseIf blQuestion.CustomColumn.SettingValueType = SettingValueTypes.Biometrics Then
                            ' Biometric answers show "Enrolled" or "Declined" for the two known
                            ' values and the raw answer otherwise.
                            If dr("Answer") = "enrolled" Then
                                value = "Enrolled"
                            ElseIf dr("Answer") = "declined" Then
                                value = "Declined"
                            Else
                                value = Convert.ToString(dr("Answer"))
                            End If
                        Else
                            If Convert.ToString(dr("Answer")) <> "" Then
                                value = Convert.ToString(dr("Answer"))
                            End If
                        End If
                        Dim lblAnswer As New Label() With
                    {
                        .Size = New System.Drawing.Size(fwidth, fheight),
                        .Margin = New System.Windows.Forms.Padding(5, 5, 5, 5),
                        .Padding = New Padding(15, 10, 10, 10),
                        .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                    }
                        If value <> "" Then
                            lblAnswer.Text = value
                        Else
                            lblAnswer.Text = "Did not provide"
                        End If
                        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.VisitorConfirmationLabel, lblAnswer, False)
                        ' Each label is added and then brought to the front, which moves it to
                        ' child index 0. The answer is added first and the question second, so the
                        ' question comes first, and each later row is placed before the earlier
                        ' ones.
                        TableLayoutPanel1.Controls.Add(lblAnswer)
                        lblAnswer.BringToFront()
                        TableLayoutPanel1.Controls.Add(lblQuestion)
                        lblQuestion.BringToFront()
                    End If
                Next
            End If

            ' Once logged in, going back is no longer possible, so the button becomes Cancel,
            ' which logs the session off.
            If o.CurrentUser.LoggedIn Then
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Cancel, cmdBack, True)
                cmdBack.Tag = GlobalMessages.ButtonMessages.Cancel
            Else
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestConfirmBack, cmdBack, True)
                cmdBack.Tag = GlobalMessages.ButtonMessages.GuestConfirmBack
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    Public Delegate Sub myDelegate()

    ''' <summary>
    ''' Tears down the guest session. It stops the countdown, resets the ID-upload flag for the next
    ''' guest, and closes each guest form still open, clearing its global reference. It then logs
    ''' off and returns to the main screen unless the summary screen is in use. Most closes sit in
    ''' their own Try so one failure does not stop the rest.
    ''' </summary>
    Private Sub GuestLogOff()

        timer.Stop()
        g_IDUploadComplete = False

        If Not AssignIDForm Is Nothing Then
            Try
                AssignIDForm.Close()
                AssignIDForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        If Not GuestToSeeForm Is Nothing Then
            Try
                GuestToSeeForm.Close()
                GuestToSeeForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        If Not GuestCompanyForm Is Nothing Then
            Try
                GuestCompanyForm.Close()
                GuestCompanyForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        If Not GuestSignInForm Is Nothing Then
            Try
                GuestSignInForm.Close()
                GuestSignInForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        If Not GuestSignOutForm Is Nothing Then
            Try
                GuestSignOutForm.Close()
                GuestSignOutForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        ' The guest login form is kept open when it is the configured start-up form, because it is
        ' the screen to return to.
        If Not GuestLoginForm Is Nothing AndAlso g_StartUpForm <> "Guest Login" AndAlso g_StartUpForm <> "Visitor Login" Then
            Try
                GuestLoginForm.Close()
                GuestLoginForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        If Not EmployeeLoginForm Is Nothing Then
            EmployeeLoginForm.Close()
            EmployeeLoginForm = Nothing
        End If
        If Not GuestQuestionTemperatureForm Is Nothing Then
            Try
                GuestQuestionTemperatureForm.Close()
                GuestQuestionTemperatureForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        ' The True argument is passed into the shared log-off routine.
        LogOff(True)

        ' In the temperature sensor's debug mode, each log-off requests one more scan.
        If Not g_TemperatureSensorService Is Nothing AndAlso g_TemperatureSensorService.IsInDebug Then
            g_TemperatureSensorService.RequestedScanCount += 1
        End If
        ' Go back to main screen
        If Not g_GuestSummaryEnabled Then
            ShowDefaultMainScreen(False, False, Me, False)
        End If
        GuestConfirmationForm = Nothing

    End Sub

End Class
