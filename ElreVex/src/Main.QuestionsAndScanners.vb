' Supports the kiosk's guest question flow, language reset, the face and temperature scanner
' pipeline, and ID document image storage, all through module-level globals. The answering list is
' a stack of QuestionSys values kept in step with g_GuestCurrentQuestionIndex: Reset seeds it with
' the first guest question, each Add pushes and increments, and Remove pops and decrements.
' Temperature readings arrive through web socket events and are buffered in tempsReceived. A 100
' ms timer waits until a tick sees no new readings, then reduces the burst to one event.
' ProcessTempEvent sends that event to the temperature question form, to the face ID sign-in queue
' or to temperature forwarding. Document scanner settings are read from a registry JSON value into
' three globals, which SaveDocScannerImages then checks before preparing cropped, front and back
' ID images.
Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports HelperLibrary
Imports TemperatureServiceHost
Imports System.ServiceModel

Partial Module Main

    ''' <summary>
    ''' Guards the lookups below that index or search g_BDGuestLoginQuestions; false both when the
    ''' list is Nothing and when it has zero items.
    ''' </summary>
    Public ReadOnly Property HasGuestLoginQuestions As Boolean
        Get
            If g_BDGuestLoginQuestions IsNot Nothing AndAlso g_BDGuestLoginQuestions.Count > 0 Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property HasAnsweringQuestions As Boolean
        Get
            If g_AnsweringQuestions IsNot Nothing AndAlso g_AnsweringQuestions.Count > 0 Then
                Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Creates the list if needed, empties it, then seeds position 0 with the first guest question
    ''' so that position 0 always means the start of the flow. g_GuestCurrentQuestionIndex is left
    ''' unchanged here.
    ''' </summary>
    Public Sub ResetAnsweringQuestionsList()
        If g_AnsweringQuestions Is Nothing Then g_AnsweringQuestions = New List(Of Integer)
        If g_AnsweringQuestions IsNot Nothing Then g_AnsweringQuestions.Clear()
        If HasGuestLoginQuestions Then g_AnsweringQuestions.Add(g_BDGuestLoginQuestions(0).QuestionSys)
    End Sub

    ''' <summary>
    ''' Pushes a QuestionSys and advances the index counter by one, so the counter moves with each
    ''' push, including a 0 end marker.
    ''' </summary>
    Public Sub AddQuestionToAnsweringQuestionsList(ByVal questionSys As Integer)
        ' A missing list is rebuilt and seeded first, so the pushed value lands at position 1,
        ' after the first question.
        If g_AnsweringQuestions Is Nothing Then ResetAnsweringQuestionsList()
        g_AnsweringQuestions.Add(questionSys)
        g_GuestCurrentQuestionIndex += 1
    End Sub

    ''' <summary>
    ''' Follows an explicit branch when nextQuestionSys resolves to a known question. GetQuestion
    ''' returns Nothing for 0, negatives and unknown values, and in those cases the flow falls back
    ''' to list order after questionSys.
    ''' </summary>
    Public Sub AddNextQuestionToAnsweringQuestionsList(ByVal questionSys As Integer, ByVal nextQuestionSys As Integer)
        If GetQuestion(nextQuestionSys) IsNot Nothing Then
            AddQuestionToAnsweringQuestionsList(nextQuestionSys)
        Else
            AddNextQuestionInListToAnsweringQuestionsList(questionSys)
        End If
    End Sub

    ''' <summary>
    ''' Pushes the question that follows questionSys in list order, or 0 when there is none. Example
    ''' with list QuestionSys [5, 8, 12]: questionSys 8 gives idx 1, so 12 is pushed; questionSys 12
    ''' gives idx 2, Count 3 is not greater than 3, so 0 is pushed.
    ''' </summary>
    Public Sub AddNextQuestionInListToAnsweringQuestionsList(ByVal questionSys As Integer)
        If HasGuestLoginQuestions AndAlso questionSys > 0 Then
            ' With no match the lookup yields Nothing, and IndexOf reports that as -1, which the
            ' check below rejects.
            Dim idx As Integer = g_BDGuestLoginQuestions.IndexOf(g_BDGuestLoginQuestions.Where(Function(q) q.QuestionSys = questionSys)?.FirstOrDefault())
            If idx <> -1 AndAlso g_BDGuestLoginQuestions.Count > idx + 1 Then
                Dim nextQuestion As BDQuestion = g_BDGuestLoginQuestions(idx + 1)
                If nextQuestion IsNot Nothing Then
                    AddQuestionToAnsweringQuestionsList(nextQuestion.QuestionSys)
                    Exit Sub
                End If
            End If
        End If
        ' The 0 acts as an end marker: GetQuestionByIndex maps it to Nothing, while the index
        ' counter still advances.
        AddQuestionToAnsweringQuestionsList(0)
    End Sub

    ''' <summary>
    ''' Undoes one Add, stepping back one question. It can also pop the seeded first entry and leave
    ''' the list empty.
    ''' </summary>
    Public Sub RemoveLastQuestionFromAnsweringQuestionsList()
        If HasAnsweringQuestions Then
            g_AnsweringQuestions.RemoveAt(g_AnsweringQuestions.Count - 1)
            g_GuestCurrentQuestionIndex -= 1
        End If
    End Sub

    ''' <summary>
    ''' Returns -1 for any position outside the list. This keeps "no such position" apart from the 0
    ''' end marker stored inside the list.
    ''' </summary>
    Public Function GetQuestionSys(ByVal index As Integer) As Integer
        If HasAnsweringQuestions AndAlso index >= 0 AndAlso index < g_AnsweringQuestions.Count Then
            Return g_AnsweringQuestions.Item(index)
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Linear search by QuestionSys; returns Nothing for values of 0 or less, for an empty list,
    ''' and when nothing matches.
    ''' </summary>
    Public Function GetQuestion(ByVal questionSys As Integer) As BDQuestion
        If HasGuestLoginQuestions AndAlso questionSys > 0 Then
            Return g_BDGuestLoginQuestions.Where(Function(q) q.QuestionSys = questionSys)?.FirstOrDefault()
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Resolves a position in the answered path to its question; positions holding 0 or less
    ''' resolve to Nothing.
    ''' </summary>
    Public Function GetQuestionByIndex(ByVal index As Integer) As BDQuestion
        If HasAnsweringQuestions AndAlso index >= 0 AndAlso index < g_AnsweringQuestions.Count Then
            Dim questionSys As Integer = g_AnsweringQuestions.Item(index)
            If questionSys > 0 Then
                Return GetQuestion(questionSys)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns False only when the guest is signed in, is not a pre-registration, and sign-out is
    ''' enabled; in every other case the sign-in flow is used.
    ''' </summary>
    Public Function ShouldDoSignIn() As Boolean
        If o.CurrentUser.GuestSignedIn = False Then
            Return True
        ElseIf o.CurrentUser.IsPreRegistration = True Then
            Return True
        ElseIf g_GuestSignOutEnabled = False Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Switches the active locale back to the configured default; values of 1 or less mean no
    ''' locale (Nothing).
    ''' </summary>
    Public Sub ResetLocalization()
        Dim previousLocalization As BasicData.BDLocale = g_ActiveLocalization
        Dim currentLocalization As BasicData.BDLocale = Nothing
        If g_DefaultLocalization > 1 Then
            ' The locale collection is keyed by the number's string form, e.g. 3 is looked up as
            ' "3".
            currentLocalization = colAvailableLocales.Item(CStr(g_DefaultLocalization))
            Log.WriteLine("[VERBOSE]: " & Now.ToString & " - Main - " & System.Reflection.MethodInfo.GetCurrentMethod().Name & String.Format(" Default Localization: {0}", g_DefaultLocalization))
        End If

        ' Three change cases follow: different LocaleSys, Nothing to a locale, and a locale to
        ' Nothing. When both sides are Nothing, or both share a LocaleSys, nothing is changed.
        Dim localizationChanged As Boolean = False

        If g_ActiveLocalization IsNot Nothing AndAlso currentLocalization IsNot Nothing Then
            If g_ActiveLocalization.LocaleSys <> currentLocalization.LocaleSys Then
                localizationChanged = True
            End If
        End If

        If currentLocalization IsNot Nothing AndAlso g_ActiveLocalization Is Nothing Then
            localizationChanged = True
        End If

        If currentLocalization Is Nothing AndAlso g_ActiveLocalization IsNot Nothing Then
            localizationChanged = True
        End If
        If localizationChanged Then
            g_ActiveLocalization = currentLocalization
            ' Cached staff questions are dropped only on a real change, so they are not reused
            ' under the other locale.
            g_BDStaffLoginQuestionsCache = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the face scanner log and disposes any previous one first. Any exception outside the
    ''' path fallback is shown in an error box rather than thrown.
    ''' </summary>
    Public Sub InitializeFaceScannerLog()
        Try
            If FaceScannerLog IsNot Nothing Then
                FaceScannerLog.Dispose()
            End If
            FaceScannerLog = New LogReport
            ' File name is the executing assembly's name followed by FaceScanner.log; an assembly
            ' named Kiosk would write KioskFaceScanner.log next to the executable.
            Dim filepath As String = IO.Path.Combine(Application.StartupPath, String.Format("{0}FaceScanner.log", Reflection.Assembly.GetExecutingAssembly().GetName().Name))
            Try
                FaceScannerLog.SetWorkingFile(filepath, 10485760L)
            Catch ex As UnauthorizedAccessException
                ' When the startup folder is not writable, the same file name is used under the
                ' per-user application data folder.
                filepath = IO.Path.Combine(Application.UserAppDataPath, String.Format("{0}FaceScanner.log", Reflection.Assembly.GetExecutingAssembly().GetName().Name))
                FaceScannerLog.SetWorkingFile(filepath, 10485760L)
            End Try
            FaceScannerLog.MaxCachedItems = 0
            ' Writing to file follows the face ID setting, so the log writes nothing to disk while
            ' face ID is off.
            FaceScannerLog.IsLogToFileEnabled = g_AllowFaceID
        Catch ex As Exception
            AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Tears down any open service host and running socket server, then builds a fresh service and
    ''' socket on g_TemperatureServicePort and wires its events. On failure the socket is stopped
    ''' and the error logged. tempsInitialized is set to true on both paths.
    ''' </summary>
    Public Sub InitializeTempSensorServiceWebSocket()
        Try
            If g_TemperatureSensorService IsNot Nothing AndAlso g_TempSensorServiceHost IsNot Nothing AndAlso g_TempSensorServiceHost.State = CommunicationState.Opened Then
                Log.WriteLineIf(g_EnableLog, "Closing the existing Temp Sensor Server Host")
                g_TempSensorServiceHost.Close()
                g_TemperatureSensorService = Nothing
            End If
            If g_TempSensorWebSocket IsNot Nothing AndAlso g_TempSensorWebSocket.IsWsServerRunning() Then
                Try
                    Log.WriteLineIf(g_EnableLog, "Stopping the existing Web Socket Server Host")
                    StopTempSensorServiceWebSocket()
                Catch ex As Exception
                    g_TemperatureSensorService = Nothing
                    g_TempSensorWebSocket = Nothing
                End Try
            End If

            Log.WriteLineIf(g_EnableLog, "Initializing Web Socket Server Host")
            g_TemperatureSensorService = New TempSensorService

            g_TempSensorWebSocket = New TempSensorWebSocket(g_TemperatureServicePort)
            ' Each handler is removed before it is added, which keeps exactly one subscription per
            ' event on this socket instance.
            RemoveHandler g_TempSensorWebSocket.TempSensorFailedToStart, AddressOf frmMainScreen_TempFailedToStart
            RemoveHandler g_TempSensorWebSocket.TempDataReceived, AddressOf frmMainScreen_TempDataReceived
            RemoveHandler g_TempSensorWebSocket.TempLogMessage, AddressOf frmMainScreen_TempLogMessage
            RemoveHandler g_TempSensorWebSocket.SwitchTempSerivceModel, AddressOf frmMainScreen_SwitchTempSerivceModel
            AddHandler g_TempSensorWebSocket.TempSensorFailedToStart, AddressOf frmMainScreen_TempFailedToStart
            AddHandler g_TempSensorWebSocket.TempDataReceived, AddressOf frmMainScreen_TempDataReceived
            AddHandler g_TempSensorWebSocket.TempLogMessage, AddressOf frmMainScreen_TempLogMessage
            AddHandler g_TempSensorWebSocket.SwitchTempSerivceModel, AddressOf frmMainScreen_SwitchTempSerivceModel

            Log.WriteLineIf(g_EnableLog, "Web Socket Server Host Initialized")

            ' Replaces the burst timer while the socket is rebuilt; a burst already in progress
            ' keeps collecting on the new timer.
            RenewTempCollectionTimer()
        Catch ex As Exception
            StopTempSensorServiceWebSocket()
            Log.WriteLine(ex)
        End Try
        tempsInitialized = True
    End Sub

    Private Sub frmMainScreen_TempFailedToStart(ByVal sender As Object, e As EventArgs)
        Log.WriteLineIf(g_EnableLog, "Failed to connect to temp sensor")
    End Sub

    ''' <summary>
    ''' Stops the server only if it is running, then clears the reference. If WsServerStop throws,
    ''' the reference is kept and the exception is only logged.
    ''' </summary>
    Public Sub StopTempSensorServiceWebSocket()
        Try
            If g_TempSensorWebSocket IsNot Nothing AndAlso g_TempSensorWebSocket.IsWsServerRunning() = True Then
                g_TempSensorWebSocket.WsServerStop()
            End If
            g_TempSensorWebSocket = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the 100 ms timer that collects a burst of readings. A previous timer is released; the
    ''' new one is started here only when the previous one was still collecting a burst.
    ''' </summary>
    Private Sub RenewTempCollectionTimer()
        ' The running state is read before the old timer is stopped, because stopping it would
        ' lose that state.
        Dim collecting As Boolean = tempCollectionTimer IsNot Nothing AndAlso tempCollectionTimer.Enabled
        If tempCollectionTimer IsNot Nothing Then
            tempCollectionTimer.Stop()
            ' Detaching before Dispose keeps ticks from the old timer out of
            ' tempCollectionTimer_Elapsed.
            RemoveHandler tempCollectionTimer.Elapsed, AddressOf tempCollectionTimer_Elapsed
            tempCollectionTimer.Dispose()
        End If
        tempCollectionTimer = New Timers.Timer(100)
        ' AutoReset keeps the timer ticking every 100 ms until Elapsed sees that the burst has
        ' ended and stops it.
        tempCollectionTimer.AutoReset = True
        AddHandler tempCollectionTimer.Elapsed, AddressOf tempCollectionTimer_Elapsed
        If collecting Then tempCollectionTimer.Start()
    End Sub

    ''' <summary>
    ''' A burst ends when a tick sees the same count as the previous tick, meaning no reading
    ''' arrived for 100 ms. Example: the first tick sees 3 readings against tempsInQueue 0 and
    ''' stores 3; the next tick still sees 3 and processes the burst. The chosen ID is the newest
    ''' non-stranger ID, and the chosen reading is the highest valid one, or else the last invalid
    ''' one.
    ''' </summary>
    Private Sub tempCollectionTimer_Elapsed(ByVal sender As Object, ByVal e As Timers.ElapsedEventArgs)
        If tempsInQueue = tempsReceived.Count Then
            tempCollectionTimer.Stop()
            Dim bestTempEvent As TempDataReceivedEventArgs = Nothing
            Dim invalidTempEvent As TempDataReceivedEventArgs = Nothing
            ' If no reading carries a real ID, the processed event keeps the stranger ID.
            Dim bestUserId As String = STRANGERID
            Dim multipleUserScans As Boolean = False
            ' A burst with no real ID sends its event on with STRANGERID and this fixed timestamp.
            Dim userScanDate As DateTime = New DateTime(2000, 01, 01)
            For Each tempEvent In tempsReceived
                If Not String.IsNullOrWhiteSpace(tempEvent.UserId) AndAlso tempEvent.UserId <> STRANGERID Then
                    ' A second, different real ID marks a conflict, and the newer timestamp wins.
                    ' Example: A at 10:00:01, then B at 10:00:02, leaves B and sets
                    ' multipleUserScans.
                    If bestUserId <> STRANGERID AndAlso tempEvent.UserId <> bestUserId Then
                        TempScannerLog.WriteLine(String.Format("Multiple user IDs received from scanner. Keeping newest ID; {0} at {1} vs {2} at {3}", bestUserId, userScanDate, tempEvent.UserId, tempEvent.TimeStamp))
                        multipleUserScans = True
                        If tempEvent.TimeStamp > userScanDate Then
                            bestUserId = tempEvent.UserId
                            userScanDate = tempEvent.TimeStamp
                        End If
                    Else
                        bestUserId = tempEvent.UserId
                        userScanDate = tempEvent.TimeStamp
                    End If
                End If

                If IsTempValid(tempEvent) Then
                    ' Valid readings are ranked by Fahrenheit even when validity was checked in
                    ' Celsius.
                    If (bestTempEvent Is Nothing OrElse tempEvent.Fahrenheit > bestTempEvent.Fahrenheit) Then
                        bestTempEvent = tempEvent
                    End If
                Else
                    ' Only the last invalid reading, in arrival order, is kept as the fallback.
                    invalidTempEvent = tempEvent
                End If
            Next
            ' With conflicting IDs the scanner log is cleared. If the setting is on, the burst is
            ' dropped, and an error is shown only while the guest login form is open. Otherwise
            ' the flag is cleared and the newest ID is processed.
            If multipleUserScans Then
                If g_TempSensorWebSocket IsNot Nothing AndAlso g_TempSensorWebSocket.IsWsServerRunning() Then
                    g_TempSensorWebSocket.cleanlog()   'clean the log
                End If

                If g_IgnoreMultipleFaceScansReceived Then   'instead of processing the wrong user ID, ignore it.
                    If GuestLoginForm IsNot Nothing Then
                        Try
                            AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.LabelMessages.FaceLoginError))
                        Catch ex As Exception 'Older dll compatibility so the error message does not stop autologin
                            Log.WriteLine(ex)
                        End Try
                    End If
                Else
                    multipleUserScans = False 'process the userID anyway
                End If

            End If
            ' A valid reading takes priority over an invalid one. Either way its ID and timestamp
            ' are replaced with the burst's chosen ID and scan time before routing.
            If Not multipleUserScans AndAlso bestTempEvent IsNot Nothing Then
                bestTempEvent.UserId = bestUserId
                bestTempEvent.TimeStamp = userScanDate
                ProcessTempEvent(bestTempEvent)
            ElseIf Not multipleUserScans AndAlso invalidTempEvent IsNot Nothing Then
                invalidTempEvent.UserId = bestUserId
                invalidTempEvent.TimeStamp = userScanDate
                ProcessTempEvent(invalidTempEvent)
            End If
            ' Resetting both counters lets the next reading start a new burst.
            tempsInQueue = 0
            tempsReceived.Clear()
        Else
            ' Stores this tick's count so the next tick can tell whether more readings arrived.
            tempsInQueue = tempsReceived.Count
        End If
    End Sub

    ''' <summary>
    ''' Checks the reading in the scale being displayed, with both bounds inclusive. Example with
    ''' Celsius shown, min 35 and max 42: 42.0 is valid and 42.1 is not.
    ''' </summary>
    Private Function IsTempValid(ByVal tempEvent As TempDataReceivedEventArgs) As Boolean

        If g_ShowCelsius Then
            If tempEvent.Celsius > g_MaxValidTemperature OrElse tempEvent.Celsius < g_MinValidTemperature Then
                Return False
            End If
        Else
            If tempEvent.Fahrenheit > g_MaxValidTemperature OrElse tempEvent.Fahrenheit < g_MinValidTemperature Then
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub frmMainScreen_TempLogMessage(ByVal sender As Object, ByVal e As TempLogMessageEventArgs)
        Log.WriteLine(e.Message)
        ' Log messages mark communication with the local clock, while data events use the
        ' reading's own timestamp.
        dtLastTempScannerCommunication = Date.Now
    End Sub

    ''' <summary>
    ''' Buffers every reading and starts the burst timer if it is idle; the burst logic in Elapsed
    ''' decides what gets processed.
    ''' </summary>
    Private Sub frmMainScreen_TempDataReceived(ByVal sender As Object, ByVal e As TempDataReceivedEventArgs)
        dtLastTempScannerCommunication = e.TimeStamp
        tempsReceived.Add(e)
        If Not tempCollectionTimer.Enabled Then tempCollectionTimer.Start()
    End Sub

    ''' <summary>
    ''' Detaches the data, log and mode-switch handlers from the old socket, stops it, and runs
    ''' InitializeTempSensorService on a long-running task so this handler returns at once.
    ''' </summary>
    Private Sub frmMainScreen_SwitchTempSerivceModel(ByVal sender As Object, ByVal e As TempLogMessageEventArgs)
        Log.WriteLine(sender.ToString())
        Log.WriteLine(e.Message)
        '下面的代码是切换温度服务模式的时候，需要先关闭之前的连接，然后再重新连接
        If g_TempSensorWebSocket IsNot Nothing Then
            RemoveHandler g_TempSensorWebSocket.TempDataReceived, AddressOf frmMainScreen_TempDataReceived
            RemoveHandler g_TempSensorWebSocket.TempLogMessage, AddressOf frmMainScreen_TempLogMessage
            RemoveHandler g_TempSensorWebSocket.SwitchTempSerivceModel, AddressOf frmMainScreen_SwitchTempSerivceModel
        End If
        Try
            StopTempSensorServiceWebSocket()
            Task.Factory.StartNew(Sub()
                                      InitializeTempSensorService()
                                  End Sub, TaskCreationOptions.LongRunning)
        Catch ex As Exception
            'Don't allow the form to freeze up if something goes wrong here.
            Log.WriteLineIf(Main.g_EnableLog, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes to the temperature scanner log and keeps the last message object.
    ''' </summary>
    Private Sub frmMainScreen_TempCommunicationLogMessage(ByVal sender As Object, ByVal e As TempLogMessageEventArgs)
        TempScannerLog.WriteLine(e.Message)
        lastTempCommunicationLogMessage = e
    End Sub

    ''' <summary>
    ''' Routes one processed reading. While a question form that needs a temperature is open, that
    ''' form gets the reading, debounced, and nothing else happens. Otherwise, with no admin form
    ''' open, a real face ID may be queued for sign-in, and the reading may be forwarded, each with
    ''' its own debounce clock.
    ''' </summary>
    Private Sub ProcessTempEvent(ByVal tempEvent As TempDataReceivedEventArgs)
        FaceScannerLog.WriteLine(String.Format("ProcessTempEvent, ID: {0}", tempEvent.UserId))

        Dim tempScannerHandled As Boolean = False

        If GuestQuestionTemperatureForm IsNot Nothing AndAlso Not GuestQuestionTemperatureForm.IsDisposed AndAlso
                        GuestQuestionTemperatureForm.Question IsNot Nothing AndAlso
                        GuestQuestionTemperatureForm.Question.RequiresTemperature Then
            tempScannerHandled = True
            ' Debounce: with tempSensorDebounce at 2000, a second reading 1.5 s after the last one
            ' shown is ignored.
            If DateTime.Now.Subtract(timeSinceLastScan) > TimeSpan.FromMilliseconds(tempSensorDebounce) Then
                timeSinceLastScan = DateTime.Now
                ' The value is sent in the same scale IsTempValid used.
                If g_ShowCelsius Then
                    GuestQuestionTemperatureForm.SetTemperature(tempEvent.Celsius)
                Else
                    GuestQuestionTemperatureForm.SetTemperature(tempEvent.Fahrenheit)
                End If
            End If
        End If
        If Not tempScannerHandled AndAlso AdminForm Is Nothing Then
            'ID Scan
            If g_AllowFaceID AndAlso Not String.IsNullOrWhiteSpace(tempEvent.UserId) AndAlso Not tempEvent.UserId.Equals(STRANGERID) Then
                'are we signed out?
                If MainScreenForm IsNot Nothing AndAlso Not MainScreenForm.IsDisposed AndAlso Not IsSomeoneSignedIn() AndAlso Not MainScreenForm.bwPrintLabel.IsBusy Then
                    'have we not just put something on the queue?
                    If (DateTime.Now.Subtract(timeSinceLastFaceID) > TimeSpan.FromMilliseconds(tempSensorDebounce)) Then
                        timeSinceLastFaceID = DateTime.Now
                        ' The reading and biometric ID are stored on the current user before the
                        ' item is queued.
                        o.CurrentUser.ScannedTemperatureInfo = tempEvent
                        Dim queuedItem As New UserIdQueueItem()
                        queuedItem.UserId = tempEvent.UserId
                        'our user is signing in
                        o.CurrentUser.BiometricID = tempEvent.UserId

                        queuedItem.ComOption = ComPortHelper.ComPortOptions.FaceScannerLogin

                        FaceScannerLog.WriteLine("Processing Face Scanner Event")
                        ' Locks the queue object while adding, because this path runs on the
                        ' timer's thread rather than the UI thread.
                        SyncLock MainScreenForm.UserIdQueue
                            MainScreenForm.UserIdQueue.Enqueue(queuedItem)
                        End SyncLock
                    End If
                End If
            End If
        End If

        ' Forwarding shares timeSinceLastScan with the temperature-form path, and it can run in
        ' the same call that queued a face ID sign-in.
        If Not tempScannerHandled AndAlso AdminForm Is Nothing Then
            'temp request
            If Not String.IsNullOrWhiteSpace(g_ScreeningForwardAddress) AndAlso
            DateTime.Now.Subtract(timeSinceLastScan) > TimeSpan.FromMilliseconds(tempSensorDebounce) Then
                timeSinceLastScan = DateTime.Now
                ForwardTempDataAsync(New ProcessedTemperatureData() With {.Celsius = tempEvent.Celsius,
                                                                          .Fahrenheit = tempEvent.Fahrenheit,
                                                                          .UserId = tempEvent.UserId})
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sign-in state is judged only by a non-empty guest name.
    ''' </summary>
    Private Function IsSomeoneSignedIn() As Boolean
        If Not String.IsNullOrEmpty(o.CurrentUser.GuestName) Then
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' Sends a fixed sample reading through the forwarding path.
    ''' </summary>
    Private Sub TestTempForwarding()
        ForwardTempDataAsync(New ProcessedTemperatureData() With {.Celsius = 30, .Fahrenheit = 98, .UserId = 1234})
    End Sub

    ''' <summary>
    ''' Reads a JSON array from the registry in which position 0 is the cropped image, 1 the front
    ''' and 2 the back. Any slot that is missing or null gets a default with StoreImage False, so
    ''' images are not stored.
    ''' </summary>
    Public Sub LoadDocScannerStoreImageSettings()
        Try
            Dim savedIDstoreImageSettings As New List(Of BasicData.BDImage.IDImageExtendedProperty)(3)
            Dim registrySettingJSON As String = GetRegistrySettingValue("DocScannerStoreImageSettings", "", EBRegistryKey)
            ' When the deserialized list is Nothing, the ?( ) lookups below yield Nothing and all
            ' three defaults apply. An array shorter than three items makes the indexing throw;
            ' the exception is logged, and the later settings keep their previous values.
            savedIDstoreImageSettings = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of BasicData.BDImage.IDImageExtendedProperty))(registrySettingJSON)

            'Handle Properties if not set, but default to not storing images entirely

            If savedIDstoreImageSettings?(0) IsNot Nothing Then
                g_croppedIDSettings = savedIDstoreImageSettings(0)
            Else
                g_croppedIDSettings = New BasicData.BDImage.IDImageExtendedProperty With {.StoreImage = False, .ReplaceExisting = False, .OnlyIfNewer = True, .MakeDefault = True}
            End If

            If savedIDstoreImageSettings?(1) IsNot Nothing Then
                g_frontIDSettings = savedIDstoreImageSettings(1)
            Else
                g_frontIDSettings = New BasicData.BDImage.IDImageExtendedProperty With {.StoreImage = False, .ReplaceExisting = False, .OnlyIfNewer = False, .MakeDefault = False}
            End If

            If savedIDstoreImageSettings?(2) IsNot Nothing Then
                g_backIDSettings = savedIDstoreImageSettings(2)
            Else
                g_backIDSettings = New BasicData.BDImage.IDImageExtendedProperty With {.StoreImage = False, .ReplaceExisting = False, .OnlyIfNewer = True, .MakeDefault = False}
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub SaveDocScannerImages(ByRef eUploadImageData_event As UploadImageData)
        ' Arrays start empty and names blank; a blank name later blocks storing an image whose
        ' data was absent.
        Dim frontImageByteData() As Byte = Array.Empty(Of Byte)
        Dim croppedImageByteData() As Byte = Array.Empty(Of Byte)
        Dim backImageByteData() As Byte = Array.Empty(Of Byte)
        Dim frontImageFilename As String = ""
        Dim croppedImageFilename As String = ""
        Dim rearImageFilename As String = ""
        Dim concattedImageFilename As String = ""

        Dim previousBDImage As BasicData.BDImage = Nothing
        Dim previousImageFound As Boolean

        ' Runs only when CR5400 image sending is enabled and front image data is present. For each
        ' of cropped, front and back, in that order, a previous image in the same slot decides
        ' whether the new one is added to PreparedImageList.
        Dim docScanData As KioskGemalto.DataSendEventArgs = CType(eUploadImageData_event.EventArgs, KioskGemalto.DataSendEventArgs)

        Try
            If Main.g_enableCR5400SendImage AndAlso Not String.IsNullOrWhiteSpace(docScanData.Data.ImageData) Then 'CR5400, avoid log of image empty

                'concatted Base Image Unique Filename for this iteration of scanning
                concattedImageFilename = docScanData.Data.GovernmentID.Substring(0, Math.Min(docScanData.Data.GovernmentID.Length, 20)).Replace(" ", "-") + "_exp_" + docScanData.Data.ExpiryDate.ToShortDateString.Replace("/", "-")

                'get Cropped image, should be capped already by the imageData parser
                If Not String.IsNullOrWhiteSpace(docScanData.Data.CroppedImageData) Then 'avoid log of image empty
                    ' Json.NET reads a byte array from a base64 JSON string.
                    croppedImageByteData = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Byte())(docScanData.Data.CroppedImageData)
                    If croppedImageByteData IsNot Nothing Then
                        'Save the Cropped Image Filename
                        croppedImageFilename = "Cropped_" + concattedImageFilename 'Example: Cropped_FWST20000M_exp_9-25-2022
                    End If
                End If

                'get the Front Image
                If Not String.IsNullOrWhiteSpace(docScanData.Data.ImageData) Then 'avoid log of image empty
                    frontImageByteData = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Byte())(docScanData.Data.ImageData)

                    If frontImageByteData IsNot Nothing Then 'avoid log of image empty
                        'Save the Front Image Filename
                        frontImageFilename = "Front_" + concattedImageFilename 'Example: Front_FWST20000M_exp_9-25-2022
                    End If
                End If

                'get the Rear Image
                If Not String.IsNullOrWhiteSpace(docScanData.Data.ImageDataRear) Then 'avoid log of image empty
                    backImageByteData = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Byte())(docScanData.Data.ImageDataRear)

                    If backImageByteData IsNot Nothing Then 'avoid log of image empty
                        'Save the Back Image Filename
                        rearImageFilename = "Back_" + concattedImageFilename 'Example: Back_FWST20000M_exp_9-25-2022
                    End If
                End If

                Log.WriteLine("Doc Scanner Image Parsing.")

                'IF Save cropped id property enabled and Cropped Data Is Not nothing then save the cropped image
                If g_croppedIDSettings.StoreImage AndAlso Not String.IsNullOrWhiteSpace(croppedImageFilename) Then

                    ' A logged-out user is only logged; preparation continues.
                    If o.CurrentUser.ContactSys < 1 Then Log.WriteLine("[Save Doc Scanner Argument Exception]: Current user logged out mid-process")

                    ' Skip rule: with a previous image and ReplaceExisting off, OnlyIfNewer skips
                    ' when the previous name is Nothing or already ends with this document's base
                    ' name; without OnlyIfNewer it always skips. Example: previous
                    ' "Cropped_AB-123_exp_9-25-2022" skips, while a renewed expiry is stored.
                    previousImageFound = eUploadImageData_event.PreviousImageList.TryGetValue(g_ImageFilenameCroppedID, previousBDImage)
                    If previousImageFound Then
                        If previousImageFound AndAlso (g_croppedIDSettings.ReplaceExisting) Then
                        Else
                            If g_croppedIDSettings.OnlyIfNewer Then
                                ' Trace: if the name is Nothing, Not Nothing stays Nothing,
                                ' GetValueOrDefault gives False, and the outer Not gives True, so
                                ' the image is skipped. If EndsWith is True, the result is also
                                ' True (skip). If EndsWith is False, the result is False (store).
                                If Not (Not previousBDImage.UploadedFileName?.EndsWith(concattedImageFilename)).GetValueOrDefault Then
                                    GoTo StoreFront
                                End If
                            Else
                                GoTo StoreFront
                            End If
                        End If
                    End If
                    eUploadImageData_event.PreparedImageList.Add(g_ImageFilenameCroppedID, New BasicData.BDImage With {.ImageData = croppedImageByteData, .UploadedFileName = croppedImageFilename})
                    Log.WriteLine($"[CR5400] Saving Cropped Image as {g_ImageFilenameCroppedID}")
                End If
' Reached either after the cropped image is added or by skipping it.
StoreFront:
                'If Save Front Image Settings then save the Front Image
                If g_frontIDSettings.StoreImage AndAlso Not String.IsNullOrWhiteSpace(frontImageFilename) Then

                    'Refresh the previous Image
                    previousBDImage = Nothing

                    If o.CurrentUser.ContactSys < 1 Then Log.WriteLine("[Save Doc Scanner Argument Exception]: Current user logged out mid-process")

                    previousImageFound = eUploadImageData_event.PreviousImageList.TryGetValue(g_ImageFilenameID, previousBDImage)
                    If previousImageFound Then
                        If previousImageFound AndAlso (g_frontIDSettings.ReplaceExisting) Then
                        Else
                            If g_frontIDSettings.OnlyIfNewer Then
                                If Not (Not previousBDImage.UploadedFileName?.EndsWith(concattedImageFilename)).GetValueOrDefault Then
                                    GoTo StoreBack
                                End If
                            Else
                                GoTo StoreBack
                            End If
                        End If
                    End If
                    eUploadImageData_event.PreparedImageList.Add(g_ImageFilenameID, New BasicData.BDImage With {.ImageData = frontImageByteData, .UploadedFileName = frontImageFilename})
                    Log.WriteLine($"[CR5400] Saving Front Image as {g_ImageFilenameID}")
                End If
' Reached either after the front image is added or by skipping it.
StoreBack:
                If g_backIDSettings.StoreImage AndAlso Not String.IsNullOrWhiteSpace(rearImageFilename) Then

                    'Refresh the previous Image
                    previousBDImage = Nothing

                    If o.CurrentUser.ContactSys < 1 Then Log.WriteLine("[Save Doc Scanner Argument Exception]: Current user logged out mid-process")

                    previousImageFound = eUploadImageData_event.PreviousImageList.TryGetValue(g_BackImageFilenameID, previousBDImage)
                    If previousImageFound Then
                        If previousImageFound AndAlso (g_backIDSettings.ReplaceExisting) Then
                        Else
                            If g_backIDSettings.OnlyIfNewer Then
                                If Not (Not previousBDImage.UploadedFileName?.EndsWith(concattedImageFilename)).GetValueOrDefault Then
                                    ' Back is the last slot, so leaving the Sub just skips it.
                                    Exit Sub
                                End If
                            Else
                                Exit Sub
                            End If
                        End If
                    End If
                    eUploadImageData_event.PreparedImageList.Add(g_BackImageFilenameID, New BasicData.BDImage With {.ImageData = backImageByteData, .UploadedFileName = rearImageFilename})
                    Log.WriteLine($"[CR5400] Saving Back Image as {g_BackImageFilenameID}")
                End If
            Else
                Log.WriteLine("[CR5400] CR5400 disabled or no Image Data")
            End If
        Catch ex As Exception
            Log.WriteLine("[Document Parsing Error]: Failed to Update the Guest images from the Document Scanner's Image")
            Log.WriteLine(ex)
        End Try
    End Sub

End Module
