' Handles the kiosk main screen's queued badge scans, hand-off to the offline mustering app, guest
' sign-in from scanned ID documents, label printing and the scheduled face sync. A timer drains
' UserIdQueue one item per tick. Each item is either forwarded to the mustering app through the
' AppUtility service client, or logged in online or against the offline cache, or dropped. Label
' printing runs through the bwPrintLabel BackgroundWorker, whose argument has the form
' "Action[,SignOut]". DoWork lazily builds the shared g_PrintingLabel, formats it and then prints
' it, and RunWorkerCompleted can queue a "Print,True" rerun. The face sync timer combines a
' configured HH:mm time, a network check and user idle time to decide when to show the sync
' dialog.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports EioboardAppUtilityService
Imports DevExpress.XtraReports.UI
Imports DevExpress.Utils.Drawing
Imports DAEIOBoard.TrayServiceReference
Imports HelperLibrary
Imports DAEIOBoard
Imports System.ComponentModel
Imports System.IO
Imports System.Data
Imports System.ServiceModel
Imports DAEIOBoard.APIInterface

Imports Microsoft.VisualBasic
Imports KioskGemalto
Imports System.ServiceModel.Web
Imports ElreVex.APIDAEIOBoard
Imports System.Threading.Tasks
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports System.Threading
Imports DAEIOBoard.BasicData

Partial Public Class frmMainScreen
    Inherits frmBase
    Implements TrayServiceReference.IEBServiceCallback
    Implements IHandleService


#Region "Elements"


#End Region

    ''' <summary>
    ''' Makes the mustering app visible. When none of its processes are running, it starts the
    ''' executable and then asks the AppUtility service to activate it; otherwise it only asks for
    ''' activation. When vshostEnabled is True, a process named with the ".vshost" suffix also
    ''' counts as running.
    ''' </summary>
    Private Sub InternalOpenMustering(Optional ByVal vshostEnabled As Boolean = True)
        Dim EIOBoardOfflineProcess As String = "EIOBoardOffline"

        Dim p() As Process = Process.GetProcessesByName(EIOBoardOfflineProcess)

        If vshostEnabled AndAlso p.Length = 0 Then
            p = Process.GetProcessesByName(EIOBoardOfflineProcess & ".vshost")
        End If

        If (p.Length = 0) Then
            ' ExecutablePath includes the file name, so the first ".." strips the exe and the
            ' second climbs one folder. For example, C:\App\Kiosk\kiosk.exe resolves to C:\App\,
            ' and the mustering folder is looked up as a sibling of the kiosk folder.
            Dim muster = Path.GetFullPath(Path.Combine(Path.GetFullPath(Path.Combine(Application.ExecutablePath, "..\..\")), "Sytaria Workplace Emergency Mustering\")) & EIOBoardOfflineProcess & ".exe"
            Main.Log.WriteLine(String.Format("{0}: Opening Mustering App: looking in location: {1}", Date.Now.ToString(), muster))
            If (File.Exists(muster)) Then
                'Change to process outside of UI thread to not block processing the queued event during load
                Call Process.Start(muster)

                ' Activation runs on a pool thread, so a freshly started process that is not yet
                ' listening does not block this caller. An EndpointNotFoundException in that case
                ' is logged as a plain message rather than as an exception.
                Task.Run(Sub()
                             Try
                                 g_AppUtilityServiceClientManagerForMustering.AppUtilityServiceClient.ActivateApp("mustering")
                             Catch ex As EndpointNotFoundException
                                 Main.Log.WriteLine("No endpoint was found for mustering, meaning mustering is likely not running.", False)
                             Catch ex As System.Exception
                                 Main.Log.WriteLine(ex, True)
                             End Try
                         End Sub)
            Else
                Main.Log.WriteLine(String.Format("[Warning]: Could not find SW Mustering file '{0}'", muster))
            End If
        Else
            Main.Log.WriteLine(String.Format("{0}: Mustering Process found. Calling AppUtil Service", Date.Now.ToString()))
            ' This branch calls ActivateApp synchronously with no local Try, so a failure here
            ' propagates to the caller.
            g_AppUtilityServiceClientManagerForMustering.AppUtilityServiceClient.ActivateApp("mustering")
        End If


    End Sub

    ''' <summary>
    ''' Reacts only to the "kiosk" app id, compared case-insensitively; any other id is just logged.
    ''' It forces this window to the foreground and, unless the configured startup form is "main",
    ''' also shows the default main screen.
    ''' </summary>
    Private Sub AppUtilityServiceHostManager_ActivateAppReceived(sender As Object, e As ActivateAppEventArgs)
        Try
            Main.Log.WriteLine(String.Format("[AppUtilityServiceClientManager]: ActivateAppReceived AppId: {0}", e.AppId))
            If String.Equals(e.AppId, "kiosk", StringComparison.InvariantCultureIgnoreCase) Then
                Win32.ForceActivate(Me.Handle)
                If Main.g_StartUpForm.ToLower().Equals("main") = False Then

                    Main.ShowDefaultMainScreen(False, False, Nothing, False)
                End If
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmMainScreen_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim _RowsInGrid As Integer = 1
        _RowsInGrid += 1

    End Sub

    Private Sub frmMainScreen_Invalidated(sender As Object, e As System.Windows.Forms.InvalidateEventArgs) Handles Me.Invalidated
    End Sub

    ''' <summary>
    ''' The timer is stopped while an item is handled so ticks cannot overlap, and it is restarted
    ''' at the end even after a caught exception. At most one queued item is consumed per tick.
    ''' </summary>
    Private Sub tmrQueueCheck_Tick(sender As Object, e As System.EventArgs)
        tmrQueueCheck.Stop()
        Try
            ' Count is read outside the lock, and each Dequeue is wrapped in SyncLock because the
            ' queue is shared with whatever fills it.
            If UserIdQueue.Count > 0 Then
                If ShouldForwardEventToMustering() Then
                    Dim id As String
                    SyncLock UserIdQueue
                        id = UserIdQueue.Dequeue().UserId
                    End SyncLock
                    g_AppUtilityServiceClientManagerForMustering.AppUtilityServiceClient.SendData(id)
                Else
                    ' An item is processed only when no user is logged in or held, no assign-ID
                    ' form is open and no door control send is in progress. If this is not the
                    ' case and g_QuickSignInOut is off, the item is discarded further down; with
                    ' g_QuickSignInOut on it stays queued for a later tick.
                    If (Not o.CurrentUser.LoggedIn AndAlso o.CurrentUser.UserSys <= 0 AndAlso AssignIDForm Is Nothing AndAlso Not g_SendingDoorControl) Then
                        'NO EMPLOYEE ID WAS HELD IN MEMORY 
                        'YOU ARE NOT ATTEMPTING TO LOAD A DIFFERENT SCREEN AND THERE ARE NO BUILT IN CONTROLS LOADED IN THE CONTROL PANEL ON THE MAIN SCREEN
                        processingCard = True
                        Dim item As UserIdQueueItem
                        SyncLock UserIdQueue
                            item = UserIdQueue.Dequeue()
                        End SyncLock
                        Dim strValue As String = item.UserId
                        ' The reader's port is remembered for door control, and it is cleared
                        ' again when authentication fails.
                        g_DoorControlSentByPortName = item.PortName
                        Main.Log.WriteLine("User ID " & strValue & " was scanned")
                        'Close if employee login form is open.
                        lblErrorMessage.Invoke(New cmdEmployeeLoginDelegate(AddressOf cmdEmployeeLogin_Click), Nothing, Nothing)
                        ' With a PIN required, the scanned id is only handed to the PIN prompt; no
                        ' login is attempted in this tick.
                        If (g_blnPINRequiredWithBadge = True) Then
                            o.LoadForm.GetActiveEmployeeLoginForm().lblErrorMessage.Invoke(New RequestPINForLoginDelegate(AddressOf RequestPINForLogin), strValue)
                        Else
                            o.LoadForm.GetActiveEmployeeLoginForm().lblErrorMessage.Invoke(New myDelegate(AddressOf CommunicatingWithServerMessage))
                            Dim isOnline As Boolean = False

                            ' Once g_ConnectionInteruption is set, the network check is skipped
                            ' and isOnline stays False, so every scan takes the offline-cache path
                            ' until the flag is cleared.
                            If (Not g_ConnectionInteruption) Then
                                Dim errorMessage As Object = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
                                isOnline = errorMessage Is Nothing

                                If Not isOnline Then
                                    ' Change(interval, -1) schedules tmrOfflineCacheCheck as a
                                    ' one-shot timer; -1 is Timeout.Infinite, so the timer does
                                    ' not repeat.
                                    MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
                                    g_ConnectionInteruption = True
                                    Main.Log.WriteLine($"[{Date.Now.ToString()}]Connection error: Failed net check on MainScreen COMDataReceived")
                                    Main.Log.WriteLine(errorMessage)
                                End If
                            End If

                            If isOnline Then

                                'NOT OFFLINE  PROCESS LIVE DATA
                                g_CardSwiped = True
                                ' Login returns False when the credentials are not accepted. Only
                                ' then does the code consider card enrollment or the failure
                                ' handling below.
                                Dim [continue] As Boolean = Login(strValue, item.PortName, item.ComOption)
                                If [continue] = False Then
                                    Dim enrollingCard As Boolean = False
                                    If Not frmLocked.IsCurrentInstanceVisible AndAlso g_AssignAuthenticationToCard Then
                                        ' Enrollment is offered only for magnetic stripe, prox and
                                        ' HID readers, and only when card assignment is enabled
                                        ' and the lock screen is not showing. Face scanner and
                                        ' other inputs go straight to the failure path.
                                        If (item.ComOption = COMM_OPTION_MAGREADER OrElse item.ComOption = COMM_OPTION_PCPROX OrElse item.ComOption = COMM_OPTION_HID) Then
                                            o.LoadForm.GetActiveEmployeeLoginForm().lblErrorMessage.Invoke(New myDelegate(AddressOf ClearStatusMessage))
                                            MainScreenForm.Invoke(New AssignCardDelegate(AddressOf ShowUserNamePasswordFomForCardEnrollment), strValue, item.PortName, item.ComOption)

                                            enrollingCard = True
                                        End If
                                    End If
                                    ' On a plain failure, the door-control port and any face-scan
                                    ' temperature are reset before the failure message is shown.
                                    ' The open forms are closed unless the lock screen is visible.
                                    If Not enrollingCard Then
                                        Try
                                            'not trying again to ask for card
                                            g_DoorControlSentByPortName = String.Empty
                                            'reset temperature if there was a scan.
                                            If item.ComOption.Equals(COMM_OPTION_FACE_SCANNER) Then
                                                o.CurrentUser.ScannedTemperatureInfo = Nothing
                                            End If

                                            Dim d As myDelegate = New myDelegate(AddressOf AuthenticationFailed)

                                            lblErrorMessage.Invoke(d)

                                            'if the lockscreen is active don't close it.
                                            If Not frmLocked.IsCurrentInstanceVisible Then
                                                lblErrorMessage.Invoke(New closeAllDelegate(AddressOf CloseAllFormsAfterLoggingIn), True)
                                            End If
                                        Catch ex As Exception
                                            Main.Log.WriteLine(ex)
                                        End Try
                                    End If



                                Else
                                    CloseLoginForm()
                                End If
                            Else

                                'OFFLINE LOAD DATA FROM CACHE
                                If g_EnableOfflineCaching Then
                                    Dim fail As Boolean = True
                                    ' Offline login does a linear scan of the cached
                                    ' OrganizationUsers table, comparing strValue as a string
                                    ' against UserId, or against UserPIN when PIN-only validation
                                    ' is on. The first matching row wins. For example, scanning
                                    ' "1042" matches the row whose UserId text is "1042" and
                                    ' copies its ContactSys, UserSys and name into CurrentUser.
                                    Dim ds As DataSet = LoadFromCache(DAEIOBoard.DSName.OrganizationUsers)
                                    'go through user info cached and find the user we are looking for
                                    If (Not ds Is Nothing AndAlso ds.Tables.Count > 0) Then
                                        Dim column As String = "UserId"
                                        If g_blnValidateUserLoginAgainstUserPINOnly = True Then
                                            column = "UserPIN"
                                        End If
                                        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                                            If (ds.Tables(0).Rows(i)(column).ToString = strValue) Then
                                                'NOTE: we are checking the Userid against the UserId String. o.CurrentUser.UserSys is a number. ContactSys can get confused and pull the wrong cache information
                                                o.CurrentUser.ContactSys = CLng(ds.Tables(0).Rows(i)("ContactSys"))
                                                o.CurrentUser.UserSys = CLng(ds.Tables(0).Rows(i)("UserSys"))
                                                o.CurrentUser.FirstName = CStr(ds.Tables(0).Rows(i)("FirstName"))
                                                o.CurrentUser.LastName = CStr(ds.Tables(0).Rows(i)("LastName"))

                                                ' The status name is taken from the first
                                                ' EmployeeStatusLookup row whose UserSys equals the
                                                ' matched user's UserSys. If no row matches,
                                                ' StatusName is left unchanged.
                                                Dim dsStatus As DataSet = LoadFromCache(DAEIOBoard.DSName.EmployeeStatusLookup)
                                                If Not dsStatus Is Nothing AndAlso dsStatus.Tables.Count > 0 Then
                                                    For x As Integer = 0 To dsStatus.Tables(0).Rows.Count - 1
                                                        If (dsStatus.Tables(0).Rows(x)("UserSys") = o.CurrentUser.UserSys) Then
                                                            o.CurrentUser.StatusName = CStr(dsStatus.Tables(0).Rows(x)("Status"))
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                                fail = False
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        'FAIL: user not found 
                                        CloseLoginForm()
                                    End If
                                    ' fail stays True when the cache is empty or has no matching
                                    ' row, so those cases set the "not found" message and close
                                    ' the login form.
                                    Dim error_msg As String = "User not found in offline cache."
                                    If fail = False Then
                                        DoLoginSuccess()
                                    Else
                                        'FAIL: user not found 
                                        SetErrorMessage(error_msg)
                                        CloseLoginForm()
                                    End If


                                Else
                                    'FAIL: caching not enabled
                                    CloseLoginForm()
                                End If
                            End If
                        End If
                        'end on no employee held in memory and you arent trying to load a new screen
                        processingCard = False
                    ElseIf Not g_QuickSignInOut Then
                        SyncLock UserIdQueue
                            UserIdQueue.Dequeue()
                        End SyncLock
                    End If
                End If
            End If

        Catch ex As Exception
            Main.Log.WriteLine(ex)
            processingCard = False
            CloseLoginForm()
        End Try
        tmrQueueCheck.Start()
    End Sub
    ''' <summary>
    ''' Returns True only when forwarding is enabled, no form of this application is active, and the
    ''' first process named EIOBoardOffline is the foreground process. Unlike InternalOpenMustering,
    ''' this check does not look for the ".vshost" name.
    ''' </summary>
    Private Function ShouldForwardEventToMustering() As Boolean
        If g_ForwardComDataToMustering = False Then
            Return False
        End If

        ' A non-Nothing ActiveForm means this application has focus, so scans are kept here even
        ' if mustering is running.
        If Form.ActiveForm IsNot Nothing Then
            Return False
        End If

        Dim p = Process.GetProcessesByName("EIOBoardOffline")
        If p IsNot Nothing AndAlso p.Length > 0 Then
            Dim id As Integer = p.FirstOrDefault().Id
            If id > 0 AndAlso Win32.IsForegroundProcess(id) Then
                Main.Log.WriteLine("It was determined that Mustering is active so event is being forwarded to mustering")
                Return True
            End If
            Return False
        End If
        Return False
    End Function

    ''' <summary>
    ''' Handles a parsed ID document. It is re-posted to the UI thread when raised elsewhere, and it
    ''' does nothing while the connection is marked interrupted or the event carries no data.
    ''' </summary>
    Private Sub Main_DocScannerIDParsed(sender As Object, e As HelperLibrary.EventArgs(Of KioskGemalto.DataSendEventArgs))
        Try
            If (Me.IsDisposed) Then
                Exit Sub
            End If
            Main.Log.WriteLine("Doc Scanner - Start ID Parsed.")

            If (Me.InvokeRequired) Then
                Me.BeginInvoke(New EventHandler(AddressOf Main_DocScannerIDParsed), sender, e)
                Exit Sub
            End If

            Dim canProceed As Boolean = Not g_ConnectionInteruption
            canProceed = canProceed AndAlso e IsNot Nothing AndAlso e.Tag IsNot Nothing
            If canProceed Then
                ' There are three outcomes. When a full name was parsed, guest login is enabled
                ' and no card is mid-swipe, a guest sign-in starts. When no name was parsed, a
                ' warning box is shown. Otherwise, when a name is present but guest login is off
                ' or a swipe is in progress, g_CardSwiped is reset.
                If Not String.IsNullOrWhiteSpace(e.Tag.Data.FirstNameLastName) AndAlso g_GuestLoginEnabled AndAlso Not g_CardSwiped Then
                    Main.Log.WriteLine(String.Format("Doc Scanner - Signing in Visitor with Full Name Parsed: {0}", e.Tag.Data.FirstNameLastName))
                    o.CurrentUser.Guest = True
                    ' Setting g_CardSwiped here keeps a second document event from starting
                    ' another guest sign-in before this one is finished.
                    g_CardSwiped = True
                    o.CurrentUser.GuestName = o.Functions.FormatProperCase(e.Tag.Data.FirstNameLastName)
                    o.CurrentUser.FirstName = o.Functions.FormatProperCase(e.Tag.Data.FirstName)
                    o.CurrentUser.LastName = o.Functions.FormatProperCase(e.Tag.Data.LastName)
                    o.CurrentUser.GuestDOB = e.Tag.Data.DOB
                    If Not String.IsNullOrWhiteSpace(e.Tag.Data.GovernmentID) Then
                        o.CurrentUser.GuestGovernmentID = e.Tag.Data.GovernmentID
                    End If
                    ' The whole scan payload is kept on the user. The following checks only log
                    ' missing image data and do not stop the sign-in.
                    o.CurrentUser.GemaltoDataSent = e.Tag
                    If e.Tag IsNot Nothing Then
                        If o.CurrentUser.GemaltoDataSent.Data IsNot Nothing Then
                            If String.IsNullOrWhiteSpace(o.CurrentUser.GemaltoDataSent.Data.ImageData) Then
                                Main.Log.WriteLine("[CR5400] o.CurrentUser.GemaltoDataSent.Data.ImageData is Nothing")
                            End If
                        Else
                            Main.Log.WriteLine("[CR5400] o.CurrentUser.GemaltoDataSent.Data is Nothing")
                        End If
                    Else
                        Main.Log.WriteLine("[CR5400] KioskGemalto.DataSendEventArgs was nothing.")
                    End If
                    Me.Activate()
                    o.LoadForm.GuestLogin(Nothing)
                ElseIf String.IsNullOrWhiteSpace(e.Tag.Data.FirstNameLastName) Then
                    AdvMessageBox.Show(
                        vbCrLf + vbCrLf &
                        "Unrecognized Card Type" & vbCrLf & vbCrLf &
                        "The card data could not be read. " & vbCrLf & vbCrLf &
                        "Please drop your government issued identification into the reader.",
                        "Unrecognized Card Type",
                        AdvMessageBoxIcon.Exclamation
                        )
                Else
                    g_CardSwiped = False
                End If
            End If
            Main.Log.WriteLine("Doc Scanner - End ID Parsed.")
        Catch ex As Exception
            Main.Log.WriteLine("Doc Scanner ID Parsed Exception.")
            Main.Log.WriteLine(ex)
        End Try
    End Sub

#Region "Label Printing"

    ''' <summary>
    ''' When raised on the worker thread, the handler re-posts itself with BeginInvoke and returns.
    ''' The worker therefore completes at once, and the printing work below runs on the UI thread.
    ''' </summary>
    Public Sub BwLabelPrint_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwPrintLabel.DoWork

        Try
            If (Me.IsDisposed) Then
                Exit Sub
            End If

            If (Me.InvokeRequired) Then
                Me.BeginInvoke(New DoWorkEventHandler(AddressOf BwLabelPrint_DoWork), sender, e)
                Exit Sub
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

        ' The retry flag is cleared at the start of every run, so RunWorkerCompleted re-queues
        ' only if the flag is set again after this point.
        g_LabelPrintingRetryPrintAction = False
        If Not g_LabelPrintingEnabled Then Exit Sub
        Dim Timing As DateTime = DateTime.Now
        Dim strs As String() = Nothing
        Dim printSignOutBool As Boolean = Nothing

        'Sometimes we won't have a o.CurrentUser.LogSys because of a failed signin (i.e. not SWS, use of offline cache). Set Visitor name to GuestName
        If Not e Is Nothing AndAlso Not e.Argument Is Nothing Then
            ' The argument is split on commas. For example, "Print,True" gives strs(0) = "Print"
            ' and printSignOutBool = True, and "Confirmed" prepares the label without printing it.
            ' An empty action is replaced with "Nothing", which matches no stage below.
            strs = e.Argument.Split(New Char() {","c})

            If strs.Length <= 0 OrElse String.IsNullOrWhiteSpace(strs.GetValue(0)) Then
                strs(0) = "Nothing"
            End If

            If strs.Length > 1 AndAlso Not String.IsNullOrWhiteSpace(strs.GetValue(1)) Then
                printSignOutBool = CBool(strs.GetValue(1))
            Else
                printSignOutBool = False
            End If
        End If

        Try
            ' When g_LabelPrintingNotForStaff is set, user type 1 exits before any preparation.
            If o.CurrentUser.UserTypeSys = 1 AndAlso g_LabelPrintingNotForStaff = True Then Exit Sub
            ' Setup happens once, because g_PrintingLabel is kept across runs. A missing printer
            ' name or template turns printing off, prompts the user and throws into the Catch
            ' below, which leaves g_PrintingLabel as Nothing so the later stages do nothing.
            If g_PrintingLabel Is Nothing Then
                Main.Log.WriteLine("g_PrintingLabel was nothing. Preparing label.")
                If String.IsNullOrWhiteSpace(g_LabelPrintingPrinterName) Then
                    g_LabelPrintingEnabled = False
                    AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.PleaseContactAnAdministratorToConfigureThePrinter))
                    Throw New NullReferenceException(GlobalMessages.GetText(GlobalMessages.PromptMessages.PrinterNameCannotBeBlank))
                End If
                If String.IsNullOrWhiteSpace(g_LabelPrintingTemplatePath) Then
                    g_LabelPrintingEnabled = False
                    AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.PleaseContactAnAdministratorToConfigureAPrintingTemplate))
                    Throw New NullReferenceException(GlobalMessages.GetText(GlobalMessages.PromptMessages.PrintingTemplateCannotBeFound))
                End If
                ' Printer names without the native-driver suffix use the DevExpress
                ' TemplateSelector. Names with the suffix use PrintingLabel directly, with the
                ' suffix stripped and a template file that must exist.
                If Not g_LabelPrintingPrinterName?.IndexOf(" (DYMO Native)") >= 0 Then
                    'For Generic Printing PrintingLabel
                    Try
                        Dim _userInfo As New DAEIOBoard.BasicData.BDUserInfo With {
                            .ContactSys = -1,
                            .GuestLogSys = -1,
                            .OrganizationSys = g_OrganizationSys
                        }

                        g_devExpressXReport = New PrintingLabels.Forms.TemplateSelector(_userInfo, daBoard.WS.URL, g_LabelPrintingTemplatePath)
                        g_devExpressXReport.PrepareGenericPrinting()
                        g_PrintingLabel = New PrintingLabels.PrintingLabel
                        ' On the generic path the label counts as initialized at once; IsFormatted
                        ' is the only gate the print stage checks.
                        g_PrintingLabel.IsInitialized = True ' we set initialized and then check our value via IsFormatted during the print action.
                        g_devExpressXReport.ContactSys = o.CurrentUser.ContactSys
                        g_devExpressXReport.GuestLogSys = o.CurrentUser.GuestLogSys
                    Catch ex As Exception
                        Main.Log.WriteLine(DateTime.Now.ToString & " Label Preparations")
                        Main.Log.WriteLine(ex)
                    End Try
                Else

                    If String.IsNullOrWhiteSpace(g_LabelPrintingTemplatePath) OrElse Not System.IO.File.Exists(g_LabelPrintingTemplatePath) Then
                        g_LabelPrintingEnabled = False
                        AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.PleaseContactAnAdministratorToConfigureAPrintingTemplate))
                        Throw New NullReferenceException(GlobalMessages.GetText(GlobalMessages.PromptMessages.PrintingTemplateCannotBeFound))
                    End If

                    g_PrintingLabel = New PrintingLabels.PrintingLabel
                    'Leave .Replace(" (DYMO Native)", "") here. Do not remove. It will cause dymo printing to fail.
                    g_PrintingLabel.Initialize(g_LabelPrintingPrinterName.Replace(" (DYMO Native)", ""), g_LabelPrintingTemplatePath)
                End If

                ' When ContactSys is below 100, the run exits after setup; the prepared label
                ' stays in place for the next run.
                If o.CurrentUser.ContactSys < 100 Then Exit Sub

            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

        Try
            ' The format stage runs only while the label is not yet formatted, and only for
            ' "Confirmed" or "Print". The generic path just flags the label as formatted, while
            ' the native path re-initializes it if needed and fills the template.
            If Not g_PrintingLabel Is Nothing AndAlso
                g_PrintingLabel.IsFormatted = False AndAlso
                Not e.Argument Is Nothing Then

                If (strs(0) = "Confirmed" OrElse strs(0) = "Print") Then
                    If o.CurrentUser.ContactSys < 100 Then Exit Sub 'Should be set and greater than 1 under staff badging

                    If Not g_LabelPrintingPrinterName?.IndexOf(" (DYMO Native)") >= 0 Then
                        g_PrintingLabel.IsFormatted = True
                    Else
                        Main.Log.WriteLine("Loading template data for DYMO")
                        If Not g_PrintingLabel.IsInitialized Then
                            Main.Log.WriteLine("re-initializing print template")
                            'new printing library has Template path so initialize label
                            g_PrintingLabel.Initialize(g_LabelPrintingTemplatePath)
                        End If
                        frmGuestLabelPrinting.FormatTemplate(g_PrintingLabel)
                    End If
                End If
            End If
        Catch ex As Exception
            ' A preparation failure is logged and shown with the printer, template and visitor
            ' name. The Try that follows still runs but prints nothing unless the label is already
            ' formatted.
            Main.Log.WriteLine(ex)
            'NOT printing during printer detection.
            Dim errorMessage As String = "Printer Preparation Error: " & vbCrLf & AdvMessageBox.PrintExceptionRec(ex)

            Dim msg = String.Format("[LabelPrinter Work Completed]: Printer Name: {0}, Template: {1}, Visitor Name: {2}, Printing Status: {3}", g_LabelPrintingPrinterName, g_LabelPrintingTemplatePath, o.CurrentUser.FullName, errorMessage)
            Main.Log.WriteLine(msg)
            AdvMessageBox.Show(msg, "Printer Preparation Failed")
        End Try

        Try
            ' Printing needs the "Print" action and a formatted label. "Confirmed" alone therefore
            ' never prints, and an earlier "Confirmed" lets a later "Print" skip the format stage.
            If Not e.Argument Is Nothing AndAlso strs(0) = "Print" AndAlso
                Not g_PrintingLabel Is Nothing AndAlso
                g_PrintingLabel.IsFormatted = True Then

                Dim failure As String

                If Not g_LabelPrintingPrinterName?.IndexOf(" (DYMO Native)") >= 0 Then
                    ' ContactSys and GuestLogSys are refreshed before each generic print, because
                    ' the report object persists between runs while the current user changes.
                    g_devExpressXReport.ContactSys = o.CurrentUser.ContactSys
                    g_devExpressXReport.GuestLogSys = o.CurrentUser.GuestLogSys
                    g_devExpressXReport.PrintToGenericPrinter(g_LabelPrintingPrinterName)
                    Main.Log.WriteLine("Handle Generic Label Printing Through DevExpress. Span: " & DateTime.Now.Subtract(Timing).ToString & g_devExpressXReport.ContactSys & " FULL: " & o.CurrentUser.FullName & "  " & g_devExpressXReport.GuestLogSys)
                    ' IsFormatted is True at this point, so this sets IsInitialized to False.
                    ' IsFormatted remains True, so later "Print" runs go straight to printing.
                    g_PrintingLabel.IsInitialized = Not g_PrintingLabel.IsFormatted
                Else
                    frmGuestLabelPrinting.Print(g_PrintingLabel, True)
                End If

                ' With the sign-out flag, the user is logged off and the default main screen is
                ' shown after the print is sent.
                If printSignOutBool = True Then
                    CloseAllForms()

                    LogOff(True) 'just play safe, always clear/dispose the current employee data when LogOff

                    ShowDefaultMainScreen(False, False, Nothing, False)
                End If

                'Check Error Log for printing error by checking the PrintingLabel's PrintResult 
                failure = ""
                ' Print errors are read back only on the native path; on the generic path failure
                ' stays empty.
                If g_LabelPrintingPrinterName?.IndexOf(" (DYMO Native)") > 0 Then
                    failure = frmGuestLabelPrinting.CheckErrors(True, False)
                End If

                If Not String.IsNullOrEmpty(failure) Then
                    AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.VisitorSignedInSuccessfullyAndFailedToPrint) & Environment.NewLine & "Error: " & failure, "Warning", AdvMessageBoxIcon.Warning)
                Else
                    'Print was successful. Checking for Label Alerts
                    If g_LabelAlertsEnabled AndAlso
                            Not String.IsNullOrEmpty(g_LabelAlertsEmailAddress) Then

                        'Update Settings Based on Label Count
                        If g_LabelPrintingPrinterName.Replace(" (DYMO Native)", "").Contains("550") Then
                            Dim labelCount As Integer = g_PrintingLabel.GetConsumables()
                            'Check if zero. It may be zero and empty due to DYMO printing issues. This will lock to prevent continuous sending emails
                            My.Settings.LabelAlertCount = CInt(IIf(labelCount >= 0, labelCount, My.Settings.LabelAlertCount))
                            My.Settings.Save()
                        Else
                            ' Other printers count down one label per print. The email fires only
                            ' when the count equals the warning level exactly. For example, with a
                            ' stored count of 51 and a warning level of 50, this print makes it 50
                            ' and sends one email, and the next print makes it 49 and sends none.
                            My.Settings.LabelAlertCount -= 1
                            My.Settings.Save()

                            If My.Settings.LabelAlertCount = g_LabelAlertsLowLabelWarning Then
                                g_strSQL = "EXEC eb_SendEmail @EmailAddress = " & o.DataAccess.DBIn(g_LabelAlertsEmailAddress, False, False, False, False) & ", @Subject = 'Printer Low on Labels', @EmailBody = 'Label Printer Alert. The Printer, " & g_LabelPrintingPrinterName.Replace(" (DYMO Native)", "").Replace("'", "''") & ", connected to Kiosk: " & Environment.MachineName.Replace("'", "''") & " is low on labels.', @FromName = 'Sytaria Label Alert', @FromAddress = 'noreply@sytaria.com'"

                                If Not g_adminUser Is Nothing Then
                                    ' When an admin user is known, its UserSys is appended as an
                                    ' extra procedure parameter; in either case the statement is
                                    ' terminated with ";".
                                    g_strSQL = g_strSQL & ", @UserSys = " & g_adminUser.UserSys & ";"
                                Else
                                    g_strSQL += ";"
                                End If

                                o.DataAccess.ExecuteSQLFromWeb_Async(g_strSQL)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
            Dim errorMessage As String = "Printing Error: " & vbCrLf & AdvMessageBox.PrintExceptionRec(ex)

            'NOT printing during printer detection.
            Dim msg = String.Format("[LabelPrinter Finalized Printing]: Printer Name: {0}, Template: {1}, Visitor Name: {2}, Printing Status: {3}", g_LabelPrintingPrinterName.Replace(" (DYMO Native)", ""), g_LabelPrintingTemplatePath, o.CurrentUser.FullName, errorMessage)
            Main.Log.WriteLine(msg)
            AdvMessageBox.Show(msg, "Printing Failed")

            bwPrintLabel.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Re-posts itself to the UI thread like DoWork. If the retry flag was set, it starts another
    ''' run with "Print,True", which prints and then signs out; otherwise it records the time in
    ''' timeSinceLastFaceID.
    ''' </summary>
    Public Sub BwLabelPrint_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwPrintLabel.RunWorkerCompleted
        Try
            If (Me.IsDisposed) Then
                Exit Sub
            End If

            If (Me.InvokeRequired) Then
                Me.BeginInvoke(New RunWorkerCompletedEventHandler(AddressOf BwLabelPrint_RunWorkerCompleted), sender, e)
                Exit Sub
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

        If g_LabelPrintingRetryPrintAction Then
            MainScreenForm.bwPrintLabel.RunWorkerAsync("Print,True")
        Else
            timeSinceLastFaceID = DateTime.Now
        End If

    End Sub

#End Region

#Region "FaceSync Functions"

    ''' <summary>
    ''' A sync is attempted when a retry is pending or the clock matches the configured minute. Any
    ''' tick within that minute qualifies.
    ''' </summary>
    Public Sub g_FaceSyncTimer_Elapsed(sender As Object, e As System.Timers.ElapsedEventArgs)

        Dim nowTime As DateTime = DateTime.Now

        If _retryFaceSync = True OrElse IsItTime(nowTime) Then
            ' A failed network check marks the connection interrupted, schedules the one-shot
            ' offline check and sets a retry. When the connection is already marked interrupted,
            ' the check is skipped and the sync proceeds.
            If (Not g_ConnectionInteruption) Then
                Dim networkError = daBoard.CheckNetwork_Async(Main.g_LoadAsyncTimeout)

                If Not networkError Is Nothing Then
                    MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
                    g_ConnectionInteruption = True
                    Main.Log.WriteLine("Connection error: Failed NetCheck in FaceSyncTimer")
                    Main.Log.WriteLine(networkError)
                    _retryFaceSync = True
                    Exit Sub
                End If
            End If

            ' Sync runs only after user input has been idle longer than _idleWaitMS; otherwise
            ' _retryFaceSync makes every later tick try again.
            If Win32.GetIdleTime() > _idleWaitMS Then
                DoFaceSync()
            Else
                _retryFaceSync = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Parses g_TimeForFaceSyncString as "H:M" and compares it to the current hour and minute. For
    ''' example, "23:05" is True for the whole minute 23:05. Malformed or out-of-range values such
    ''' as "7" or "24:00" are always False, leaving only the retry path.
    ''' </summary>
    Private Function IsItTime(nowTime As DateTime) As Boolean
        Dim booResult As Boolean
        Dim faceSyncTime() As String = g_TimeForFaceSyncString.Split(CChar(":"))
        Dim hour As Integer
        Dim minute As Integer
        If faceSyncTime.Length = 2 AndAlso
            Integer.TryParse(faceSyncTime(0), hour) AndAlso
            Integer.TryParse(faceSyncTime(1), minute) AndAlso
            hour >= 0 AndAlso hour <= 23 AndAlso
            minute >= 0 AndAlso minute <= 59 AndAlso
            nowTime.Hour = hour AndAlso nowTime.Minute = minute Then

            booResult = True
        Else
            booResult = False
        End If
        Return booResult
    End Function
    ''' <summary>
    ''' The retry flag is cleared before the modal dialog is shown; ShowDialog blocks this thread
    ''' until the dialog closes. CloseWhenComplete lets the dialog close itself when the sync
    ''' finishes.
    ''' </summary>
    Private Sub DoFaceSync()

        _retryFaceSync = False

        Dim faceSync As New FaceSyncDialog()

        faceSync.CloseWhenComplete = True

        faceSync.ShowDialog()
        faceSync.Dispose()

    End Sub


#End Region

End Class
