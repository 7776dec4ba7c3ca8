' Stores scanned ID images for a contact and hosts a local temperature-sensor web service. The
' document-scanner worker runs under a lock on currentUser. It first loads the contact's existing
' cropped, front and back images from the database when none are cached. It then walks the
' prepared scans and, per image kind and its settings, deletes the old record, adds a new one and
' uploads the bytes. InitializeTempSensorService must run before ForwardTempDataAsync, because it
' creates the shared HttpClient that forwarding posts through.
Imports System.IO
Imports System.Net.Mail
Imports System.Text
Imports System.Threading
Imports CefSharp
Imports DAEIOBoard.BasicData
Imports ElreVex.BoardLayout2
Imports ElreVex.Toolbox
Imports HelperLibrary
Imports TemperatureServiceHost
Imports System.ComponentModel
Imports System.ServiceModel
Imports System.ServiceModel.Web
Imports System.Net.Http
Imports Newtonsoft.Json

Partial Module Main

	''' <summary>
	''' Numbering starts at 1, so NameAndDOB is 2 and NameAndGovernmentID is 5, and 0 matches no
	''' member.
	''' </summary>
	Public Enum UniqueVisitorFilters
    Name = 1
    NameAndDOB
    NameAndCompany
    NameAndPhone
    NameAndGovernmentID
  End Enum
	Public Enum frmUserNamePasswordType
    CardLogin
  End Enum

	''' <summary>
	''' Eight 16-bit fields in calendar order, from year down to milliseconds.
	''' </summary>
	Public Structure SYSTEMTIME
		Public wYear As Short
		Public wMonth As Short
		Public wDayOfWeek As Short
		Public wDay As Short
		Public wHour As Short
		Public wMinute As Short
		Public wSecond As Short
		Public wMilliseconds As Short
	End Structure

	'next 4 are CR5400 variables

	Public Sub BwDocScanner_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
		' Serializes this worker with any other code locking the same object; a Nothing
		' currentUser makes SyncLock throw before any work starts.
		SyncLock (currentUser)
			Dim myInfo As UploadImageData = DirectCast(e.Argument, UploadImageData)
			Dim userSys As Integer = -1
			Try
				Log.WriteLine("[CR5400] BwDocScanner started")
				If (myInfo.ContactSys > 0) Then
					If g_enableCR5400SendImage Then
						' With a Nothing list, the null-conditional Count yields Nothing and the
						' test is False, so loading happens only for an existing but empty list.
						If (myInfo.PreviousImageList?.Count < 1) Then
							'Get previous image data
							Log.WriteLine("[CR5400] Loading previous image data")
							' userSys stays -1 when UserSys is 0, and that value is passed to the
							' picture query.
							If (myInfo.UserSys <> 0) Then
								Integer.TryParse(myInfo.UserSys, userSys)
							End If
							Dim listImage As New List(Of BDImage)
							Try
								listImage = DataSetEx.ToList(Of BDImage)(daBoard.GetMyPictures(myInfo.ContactSys, userSys)).ToList()

							Catch ex As Exception
								Log.WriteLine(ex)
							End Try
							' The uploaded file name's prefix decides which image-kind key each
							' stored picture is filed under; other prefixes are ignored.
							For Each image In listImage
								If image.UploadedFileName.StartsWith("Cropped") Then
									myInfo.PreviousImageList.AddOrUpdate(g_ImageFilenameCroppedID, image)
								ElseIf image.UploadedFileName.StartsWith("Front") Then
									myInfo.PreviousImageList.AddOrUpdate(g_ImageFilenameID, image)
								ElseIf image.UploadedFileName.StartsWith("Back") Then
									myInfo.PreviousImageList.AddOrUpdate(g_BackImageFilenameID, image)
								End If
							Next
						End If
					End If

				End If
			Catch ex As Exception
				Log.WriteLine(ex)
			End Try

			Try
				' Only prepared entries with keys below 1000 are processed here.
				Dim list As List(Of Integer) = myInfo.PreparedImageList.Keys.Where(Function(key)
																																						 Return key < 1000
																																					 End Function).ToList()
				Dim preImage As New BDImage
				For Each key In list
					' Looks up the stored image of the same kind, so the branches below can decide
					' whether to replace it.
					myInfo.PreviousImageList.TryGetValue(key, preImage)
					If (key = g_ImageFilenameCroppedID) AndAlso (g_croppedIDSettings.StoreImage) Then
						If myInfo.ContactSys < 1 Then
							Log.WriteLine("[Async Doc Scanner Argument Exception]: Current user logged out mid processing")
							Continue For
						End If
						If preImage IsNot Nothing Then
							' An existing image is kept, and the scan skipped, when its ImageSys
							' is 0 or when neither ReplaceExisting nor OnlyIfNewer is set;
							' OnlyIfNewer alone allows replacement, since no date comparison is
							' made. With no stored image, the scan is always added.
							If preImage?.ImageSys = 0 _
								 Or (Not g_croppedIDSettings.ReplaceExisting AndAlso Not g_croppedIDSettings.OnlyIfNewer) Then
								Continue For
							End If
						End If
						If Not preImage Is Nothing Then
							Log.WriteLine("[CR5400] Deleting old cropped image")
							daBoard.DeleteImage(g_OrganizationSys, preImage.ImageSys, preImage.FileName, False)
						End If
						' preImage is reused from here on to hold the newly scanned image rather
						' than the old one.
						Call myInfo.PreparedImageList.TryGetValue(key, preImage)

						If preImage Is Nothing Then
							Log.WriteLine("[Async Doc Scanner Argument Exception]: Current user logged out/Guest Images cleared mid processing")
							' Return leaves the whole Sub, so remaining keys are not processed and
							' g_IDUploadComplete is not set on this path.
							Return
						End If
						Log.WriteLine("[CR5400] Adding cropped image to DB")
						' AddImage's first result row supplies the new ImageSys, which then names
						' the stored file; for example, ImageSys 512 becomes "512" followed by the
						' guest picture extension.
						Integer.TryParse(daBoard.AddImage(preImage.UploadedFileName, g_strGuestPictureFileExtension, myInfo.UserSys, myInfo.ContactSys, False,
																							 Nothing, g_croppedIDSettings.MakeDefault).Tables(0).Rows(0).Item("ImageSys"), preImage.ImageSys)
						Log.WriteLine("[CR5400] Uploading cropped image to storage")
						daBoard.UploadPicture(g_OrganizationSys, preImage.ImageData, String.Format("{0}{1}", preImage.ImageSys, g_strGuestPictureFileExtension), False)
					ElseIf (key = g_ImageFilenameID) AndAlso (g_frontIDSettings.StoreImage) Then
						If myInfo.ContactSys < 1 Then
							Log.WriteLine("[Async Doc Scanner Argument Exception]: Current user logged out mid processing")
							Continue For

						End If
						If preImage IsNot Nothing Then

							If preImage?.ImageSys = 0 _
								 Or (Not g_frontIDSettings.ReplaceExisting AndAlso Not g_frontIDSettings.OnlyIfNewer) Then
								Continue For
							End If
						End If
						If Not preImage Is Nothing Then
							Log.WriteLine("[CR5400] Deleting old Front image")
							daBoard.DeleteImage(g_OrganizationSys, preImage.ImageSys, preImage.FileName, False)
						End If
						Call myInfo.PreparedImageList.TryGetValue(key, preImage)

						If preImage Is Nothing Then
							Log.WriteLine("[Async Doc Scanner Argument Exception]: Current user logged out/Guest Images cleared mid processing")
							Return
						End If
						Log.WriteLine("[CR5400] Adding Front image to DB")
						Integer.TryParse(daBoard.AddImage(preImage.UploadedFileName, g_strGuestPictureFileExtension, myInfo.UserSys, myInfo.ContactSys, False,
																												 Nothing, g_frontIDSettings.MakeDefault).Tables(0).Rows(0).Item("ImageSys"), preImage.ImageSys)
						Log.WriteLine("[CR5400] Uploading Front image to storage")
						daBoard.UploadPicture(g_OrganizationSys, preImage.ImageData, String.Format("{0}{1}", preImage.ImageSys, g_strGuestPictureFileExtension), False)
					ElseIf (key = g_BackImageFilenameID) AndAlso (g_backIDSettings.StoreImage) Then
						If myInfo.ContactSys < 1 Then
							Log.WriteLine("[Async Doc Scanner Argument Exception]: Current user logged out mid processing")
							Continue For
						End If
						If preImage IsNot Nothing Then
							If preImage?.ImageSys = 0 _
								 Or (Not g_backIDSettings.ReplaceExisting AndAlso Not g_backIDSettings.OnlyIfNewer) Then
								Continue For
							End If
						End If
						If Not preImage Is Nothing Then
							Log.WriteLine("[CR5400] Deleting old Back image")
							daBoard.DeleteImage(g_OrganizationSys, preImage.ImageSys, preImage.FileName, False)
						End If
						Call myInfo.PreparedImageList.TryGetValue(key, preImage)

						If preImage Is Nothing Then
							Log.WriteLine("[Async Doc Scanner Argument Exception]: Current user logged out/Guest Images cleared mid processing")
							Return
						End If
						Log.WriteLine("[CR5400] Adding Back image to DB")
						Integer.TryParse(daBoard.AddImage(preImage?.UploadedFileName, g_strGuestPictureFileExtension, myInfo.UserSys, myInfo.ContactSys, False,
																												 Nothing, g_backIDSettings.MakeDefault).Tables(0).Rows(0).Item("ImageSys"), preImage.ImageSys)
						Log.WriteLine("[CR5400] Uploading Back image to storage")
						daBoard.UploadPicture(g_OrganizationSys, preImage?.ImageData, String.Format("{0}{1}", preImage?.ImageSys, g_strGuestPictureFileExtension), False)

					End If
					' Cleared so the next key's lookup cannot carry this image over.
					preImage = Nothing
				Next

			Catch ex As Exception
				Log.WriteLine(ex)
			End Try
		End SyncLock
		Log.WriteLine("[CR5400] BwDocScanner Done")
		' Set after the lock is released, on every path that does not return early, so waiting
		' code can see the upload pass has finished.
		g_IDUploadComplete = True

	End Sub

	Public Sub BwDocScanner_RunworkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
	End Sub

	#Region "  Temp Sensor and Service Initialize   "

	Public Async Sub InitializeTempSensorService()
		Try

			' An open host from an earlier call is closed first so a new host can listen on the
			' same port.
			If g_TemperatureSensorService IsNot Nothing AndAlso g_TempSensorServiceHost IsNot Nothing Then
				If g_TempSensorServiceHost.State = CommunicationState.Opened Then
					g_TempSensorServiceHost.Close()
				End If
			End If
			Try
				If TempScannerLog IsNot Nothing Then
					TempScannerLog.Dispose()
				End If

				' Any previous log is disposed and replaced, so each initialization writes through
				' a fresh LogReport.
				TempScannerLog = New LogReport
				Dim tempScannerLogPath As String = Path.Combine(Application.StartupPath, $"{System.Reflection.Assembly.GetExecutingAssembly.GetName.Name}TempScanner.log")

				Try
					' The size limit is 10485760 bytes (10 MiB); if the startup folder is not
					' writable, the log moves to the user's application data folder.
					TempScannerLog.SetWorkingFile(tempScannerLogPath, 10485760)
				Catch ex As UnauthorizedAccessException
					'File Access Error, change file to new location
					tempScannerLogPath = Path.Combine(Application.UserAppDataPath, $"{System.Reflection.Assembly.GetExecutingAssembly.GetName.Name}TempScanner.log")
					TempScannerLog.SetWorkingFile(tempScannerLogPath, 10485760)
				End Try

				' No cached items, so entries are not held in memory before writing.
				TempScannerLog.MaxCachedItems = 0
				TempScannerLog.IsLogToFileEnabled = g_TempScannerLogging
			Catch ex As Exception
        AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
			End Try

			g_TemperatureSensorService = New TempSensorService With {
				.IsInDebug = g_TempScannerDebug,
				.SignInsBeforeLogClear = g_TSDebugSignInsBeforeLogClear
			}
			' The service object is hosted as a singleton at the root of localhost on the
			' configured port.
			g_TempSensorServiceHost = New WebServiceHost(g_TemperatureSensorService, New Uri($"http://localhost:{g_TemperatureServicePort}/"))
			' An empty relative address puts the REST endpoint at that base URI.
			g_TempServiceEndpoint = g_TempSensorServiceHost.AddServiceEndpoint(GetType(ITempSensorService), New WebHttpBinding, "")

			If g_TempSensorServiceHost.State <> CommunicationState.Opened Then
				g_TempSensorServiceHost.Open()
				' Handlers are attached to the new singleton only after Open, and only when this
				' call opened the host.
				AddHandler CType(g_TempSensorServiceHost.SingletonInstance, TempSensorService).TempLogMessage, AddressOf frmMainScreen_TempLogMessage
				AddHandler CType(g_TempSensorServiceHost.SingletonInstance, TempSensorService).TempDataReceived, AddressOf frmMainScreen_TempDataReceived
				AddHandler CType(g_TempSensorServiceHost.SingletonInstance, TempSensorService).TempCommunicationLogMessage, AddressOf frmMainScreen_TempCommunicationLogMessage

			End If

			g_TempServiceClient = New HttpClient

			Log.WriteLineIf(g_EnableLog, "Temp Sensor Server Host Initialized")
			RenewTempCollectionTimer()
		Catch ex As Exception
			' On any failure the half-built host is aborted and the error logged instead of shown.
			g_TempSensorServiceHost?.Abort()

			Log.WriteLine(ex)

		End Try

		' Set whether or not initialization succeeded.
		tempsInitialized = True
  End Sub

  Private Async Function ForwardTempDataAsync(ByVal tempData As ProcessedTemperatureData) As Task
    Try
      ' The processed reading is sent as a UTF-8 JSON body.
      Dim content = New StringContent(JsonConvert.SerializeObject(tempData), Encoding.UTF8, "application/json")
      Dim response As HttpResponseMessage = Await g_TempServiceClient.PostAsync(g_ScreeningForwardAddress, content)

      ' Non-success responses are logged with their body text; no exception is raised for them.
      If response.IsSuccessStatusCode Then
        Log.WriteLine("Forwarded Temp Event Successfully")
      Else
        Dim responseString As String = Await response.Content.ReadAsStringAsync()
        Log.WriteLine("Temp Event Not Forwarded Successfully: " & responseString)
      End If
    Catch ex As Exception
      Log.WriteLine("Error forwarding Temperature Event")
      Log.WriteLine(ex)
    End Try
  End Function
#End Region

End Module
