' Handles kiosk activation requests, builds the list of people or groups a guest can ask to see,
' converts older registry settings into a database guest profile, and wraps cache loading and
' saving with error reporting. Activation first tries the form held by
' FPAuthenticationHandlers.ActiveForm, then the main screen, and otherwise shows a default main
' screen. The guest list is stored in shared module state and loaded only once per reset. Registry
' values record whether the profile conversion and the question profile migration have already
' run.
Imports HelperLibrary
Imports CefSharp
Imports CefSharp.WinForms

Imports Sytaria.IDCheck
Imports System.Runtime.InteropServices
Imports SignaturePlus
Imports EBLP
Imports EBInstaller
Imports Microsoft.Win32
Partial Module Main

    Private Sub g_AppUtilityServiceClientManager_ActivateAppReceived(sender As Object, e As EioboardAppUtilityService.ActivateAppEventArgs) Handles g_AppUtilityServiceClientManager.ActivateAppReceived
        Try
            Main.Log.WriteLine($"[AppUtilityServiceClientManager]: ActivateAppReceived AppId: {e.AppId}")
            ' Only the "kiosk" app id, in any letter case, causes an activation; other ids are
            ' only logged.
            If String.Equals(e.AppId, "kiosk", StringComparison.InvariantCultureIgnoreCase) Then
                ' An open authentication form takes priority over the main screen, and disposed
                ' forms are skipped so a closed form is never reactivated.
                If FPAuthenticationHandlers.ActiveForm IsNot Nothing AndAlso Not FPAuthenticationHandlers.ActiveForm.IsDisposed Then
                    ActivateForm(FPAuthenticationHandlers.ActiveForm)
                ElseIf MainScreenForm IsNot Nothing AndAlso Not MainScreenForm.IsDisposed Then
                    MainScreenForm.ActivateApplication()
                Else
                    ShowDefaultMainScreen(False, False, Nothing, False)
                End If
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub
    Public Sub ActivateForm(form As Form)
        If form IsNot Nothing AndAlso Not form.IsDisposed Then
            ' BeginInvoke queues Activate on the form's UI thread and returns without waiting,
            ' because WinForms controls must be touched from the thread that created them.
            If form.InvokeRequired Then
                form.BeginInvoke(New MethodInvoker(Sub()
                                                       form.Activate()
                                                   End Sub))
            Else
                form.Activate()
            End If
        End If
    End Sub

    Public Sub SetGuestHereToSeeProfileDetails()
        ' Loads only when no list is cached yet and a profile exists, so later calls reuse the
        ' same table; setting g_GuestHereToSeeList to Nothing forces a reload.
        If g_GuestHereToSeeList Is Nothing AndAlso g_GuestHereToSeeProfile IsNot Nothing Then
            Dim ds As DataSet

            ' When ShowAll is false, the list comes from the profile's own detail rows; otherwise
            ' it covers the whole organization, as chosen by FilterType.
            If Not CBool(g_GuestHereToSeeProfile("ShowAll")) Then
                ds = daBoard.GetGuestHereToSeeProfileDetails(g_GuestHereToSeeProfileSys)
                If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                    g_GuestHereToSeeList = ds.Tables(0)
                Else
                    g_GuestHereToSeeList = Nothing
                End If
            Else
                Dim filterType As DAEIOBoard.VisitorContactToSeeOptions = g_GuestHereToSeeProfile("FilterType")
                ' For Individuals the text becomes "EXEC eb_GetUserStatuses  @OrganizationSys =
                ' <org>, @UserTypeSys = 1"; for any other filter it is "EXEC
                ' eb_GetOrganizationGroups  @OrganizationSys = <org>" with no user type.
                g_strSQL = $"EXEC {IIf(filterType = DAEIOBoard.VisitorContactToSeeOptions.Individuals, "eb_GetUserStatuses", "eb_GetOrganizationGroups")}"
                g_strSQL = g_strSQL + " " + " @OrganizationSys = " + o.DataAccess.DBInNum(g_OrganizationSys, False)
                g_strSQL = g_strSQL & IIf(filterType = DAEIOBoard.VisitorContactToSeeOptions.Individuals, ", @UserTypeSys = 1", "")

                Try
                    ds = o.DataAccess.LoadSQLFromWeb(g_strSQL)

                    If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                        g_GuestHereToSeeList = ds.Tables(0)
                        If filterType = DAEIOBoard.VisitorContactToSeeOptions.Groups Then
                            ' Group rows are renamed from Name to GroupName so that readers of the
                            ' list find group names under that column.
                            g_GuestHereToSeeList.Columns("Name").ColumnName = "GroupName"
                        End If
                    End If
                Catch ex As Exception
                    Log.WriteLine(ex)
                    AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
                    ' Returning here skips the exFromLoadSQL check below, because the exception
                    ' has already been shown.
                    Return
                End Try
            End If

            ' The data access layer can record a load error in exFromLoadSQL instead of throwing,
            ' so that error is shown here after either branch.
            If o.DataAccess.exFromLoadSQL IsNot Nothing Then
                AdvMessageBox.Show(o.DataAccess.exFromLoadSQL)
            End If
        End If
    End Sub
    Public Sub ConvertOldGuestHereToSeeProfile()
        Dim GuestHereToSeeProfileToReturn As Integer = 0
        Dim ProfileName As String = "Converted Profile"
        Dim FilterType As Integer = GetRegistrySettingValue("GuestContactToSeeOption", 1, EBRegistryKey) 'old contacttoseeoption
        Dim ShowEmailSetting As Integer = GetRegistrySettingValue("GuestContactToSeeDisplayOption", 1, EBRegistryKey)
        Dim WhoDoYouWantToSeeDefaultSearch As Integer = 1
        ' The registry flag is stored as a Boolean and converted to 1 or 0 for the insert.
        Dim CanBringGuests As Integer = CInt(IIf(CBool(GetRegistrySettingValue("GuestContactStatusEnabled", False, EBRegistryKey)), 1, 0))

        Try
            ' Reads GuestHereToSeeProfileSys from the first row of the first table; any failure is
            ' logged and leaves the value at 0.
            GuestHereToSeeProfileToReturn = CInt(daBoard.InsertGuestHereToSeeProfile(ProfileName, g_OrganizationSys, FilterType, ShowEmailSetting, WhoDoYouWantToSeeDefaultSearch, CanBringGuests).Tables(0).Rows(0)("GuestHereToSeeProfileSys"))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        ' The conversion flag is written even when the insert failed.
        Registry.SetValue(EBRegistryKey, "GuestHereToSeeProfileHasBeenConverted", True)
        If GuestHereToSeeProfileToReturn > 0 Then
            g_GuestHereToSeeProfileSys = GuestHereToSeeProfileToReturn
            Registry.SetValue(EBRegistryKey, "GuestHereToSeeProfileSys", g_GuestHereToSeeProfileSys)
            Try
                'Need to migrate Previous Data from the device Filters if there is a DeviceInfoSys, If not there will be no filters.
                If g_DeviceInfoSys > 0 Then
                    ' The old contact-to-see option value is also passed as the device filter
                    ' type.
                    Dim SQL As String = String.Format("EXEC dbo.eb_GetDeviceFilters @DeviceInfoSys = {0}, @DeviceFilterTypeSys = {1} ",
                                                      o.DataAccess.DBInNum(g_DeviceInfoSys, False), o.DataAccess.DBInNum(FilterType, False))
                    Dim ds As DataSet = o.DataAccess.LoadSQLFromWeb(SQL)

                    If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                        For Each dr As DataRow In ds.Tables(0).Rows
                            ' Each EntitySys of the device's filters becomes one detail row of the
                            ' new profile.
                            Dim FilterSys As Integer = dr("EntitySys")
                            daBoard.InsertGuestHereToSeeProfileDetails(GuestHereToSeeProfileToReturn, FilterSys)
                        Next

                    End If
                End If
            Catch exSQL As Exception
                Log.WriteLine(exSQL)
            End Try
            'The profile is converted from old settings to DB.
        End If
    End Sub

    Public Function LoadFromCache(ByVal dataSetName As DAEIOBoard.DSName) As DataSet
        ' The result's Data is returned even when an error was reported, so callers may receive
        ' Nothing.
        Dim r = daBoard.LoadDataFromCache(dataSetName, True)
        If r.Error IsNot Nothing Then
            Main.Log.WriteLine(r.Error)
            AdvMessageBox.Show(r.Error, $"Error while loading {dataSetName.ToString()} from cache")
        End If

        Return r.Data
    End Function

    ''' <summary>
    ''' With no declared return type, the function returns Object, which holds whatever Data the
    ''' save result carries.
    ''' </summary>
    Public Function SaveToCache(ByVal dataSetName As DAEIOBoard.DSName, ByVal data As DataSet)
        Dim r = daBoard.SaveDataToCache(dataSetName, data, True)
        If r.Error IsNot Nothing Then
            Main.Log.WriteLine(r.Error)
            AdvMessageBox.Show(r.Error, $"Error while saving {dataSetName.ToString()} to cache")
        End If

        Return r.Data
    End Function

    Private Function ShouldMigrateQuestionProfile() As Boolean
        Dim result As Boolean
        ' A missing or blank value means migration is needed. A value that is not a number parses
        ' to 0 and also triggers migration. For example, "1" or higher means it is already done.
        Dim versionValue As String = GetRegistrySettingValue("QuestionProfileMigrationVersion", 0, EBRegistryKey)
        If String.IsNullOrWhiteSpace(versionValue) Then
            result = True
        Else
            Dim version As Integer = 0
            Integer.TryParse(versionValue, version)
            result = version < 1
        End If
        Return result
    End Function

    Private Sub MarkQuestionProfileAsMigrated(Optional ver As Integer = 1)
        ' Stored as a string, and the default of 1 is exactly the threshold that
        ' ShouldMigrateQuestionProfile treats as migrated.
        Registry.SetValue(EBRegistryKey, "QuestionProfileMigrationVersion", ver.ToString())
    End Sub
End Module
