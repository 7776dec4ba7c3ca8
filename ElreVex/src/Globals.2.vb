''' <summary>
''' Shared constants, images and helpers for a Windows Forms kiosk: fixed settings and message
''' texts, the product's version and assembly name, form and control styling and scaling, combo box
''' fillers, and image loading and sizing. The combo fillers load the shared colAvailable*
''' collections the first time they find them empty; later calls reuse them. Each filler clears the
''' box, makes it a drop-down list, adds optional sentinel items with negative keys, adds the real
''' items, then selects the last match or index 0. ResizeFormControls sizes the form and then hands
''' every top-level control to ResizeControl, which walks down into panels and tab pages. LeftLogo
''' and RightLogo are owned here: LoadCustomLogos disposes the previous images before loading new
''' ones, so callers must read the fields again after each reload.
''' </summary>
Friend NotInheritable Class Globals
    Public Shared LeftLogo As System.Drawing.Image
    Public Shared RightLogo As System.Drawing.Image
#Region "Globals"

    Public Const EmailSupport As String = "help@kioskvendor.example"
    Public Const ManufacturerName As String = "Sytaria"
    Public Const ManufacturerUrl As String = "www.kioskvendor.example"
    Public Const ErrorEmailSubject As String = "EIOBoard Help Desk Notification"
    Public Const SuppressMessages As Boolean = False
    Public Const KIOSKFingerPrintEnabled As Boolean = True
    Public Const PCFingerPrintEnabled As Boolean = True
    ''' <summary>
    ''' Filter strings follow the FileDialog.Filter format: a description and its patterns separated
    ''' by "|", several patterns joined by ";", and further description/pattern pairs appended with
    ''' another "|".
    ''' </summary>
    Public Const FileDialogFilterAgreement As String = "PDF/TIFF Files (*.pdf;*.tiff)|*.pdf;*.tif;*.tiff"
    Public Const FileDialogFilterWebPage As String = "Html/Txt Files (*.html;*.txt)|*.html;*.txt|All Files|*.*"
    Public Const FileDialogFilterVideo As String = "Video Files|*.wmv;*.avi;*.mpeg;*.mov;*.mp4|All Files (*.*)|*.*"
    Public Const FileDialogFilterAllFiles As String = "All Files|*.*"

	''' <summary>
	''' 10485760 bytes is 10 × 1024 × 1024, that is 10 MB.
	''' </summary>
	Public Const DefaultMaxLogFileSize As Integer = 10485760
	Public Const DefaultMaxLogCachedItems As Integer = 25
    Public Const DefaultAdminMasterPassword As String = "<ADMIN_MASTER_PASSWORD>"

#End Region 'Globals

#Region "Messages"
    Public Const ErrorSavingButtonsOrder As String = "Error saving buttons order"
    Public Const ErrorDeletingButton As String = "Error deleting button."
    Public Const ErrorDeletingView As String = "Error deleting view."
    Public Const ErrorUpdatingStatus As String = "Failed to update status"
    Public Const ErrorSavingView As String = "Failed to save view data"
    Public Const ErrorSavingQuestion As String = "Failed to save question data"
    Public Const ErrorSavingReturningButton As String = "Error saving Returning Button.  This button may already exist.  Please set a unique Returning Button or click Cancel.  Click details for more information."
    Public Const ErrorSavingStatusButton As String = "Error saving Status Button.  This button may already exist.  Please set a unique Status Button or click Cancel.  Click details for more information."
    Public Const ButtonDoesntExist As String = "Button doesn't exist"
    Public Const GeneralError As String = "Errors occured, see Details"
    Public Const ViewsSettingsNotCorrect As String = "No status information is available that matches the view filter criteria, please review your view settings."
    Public Const ViewsNotConfigured As String = "The views haven't been configured yet, please check the application settings first"
    Public Const NoStatusButtons As String = "No Status Buttons defined yet."
    Public Const NoReturningButtons As String = "No Returning Buttons defined yet."
    Public Const ValidOrgSysIsRequired As String = "A valid organization id is required before making changes to this screen, check your user name and password."

    Public Const InvalidDateRange As String = "Invalid Date Range"


    Public Const MsgSendingEmail As String = "Sending an email"
    Public Const MsgMeasuringStringWithControl As String = "Measuring String In CF with control."
    Public Const MsgMeasuringStringWithGraphics As String = "Measuring String In CF with graphics."
    Public Const MsgMouseDownOnaGrid As String = "Mouse down on a grid."

	Public Const MsgLoadAddEditQuestionForm As String = "Loading AddEdit Visitor Question From"
	Public Const MsgLoadAddEditViewForm As String = "Loading AddEdit View From"
	Public Const MsgLoadAdminForm As String = "Loading Admin Form"
	Public Const MsgLoadAssignIdForm As String = "Loading AssignID Form"
	Public Const MsgLoadEmployeeLoginForm As String = "Loading EmployeeLogin Form"
	Public Const MsgLoadAdminPasswordForm As String = "Loading AdminPassword Form"
	Public Const MsgLoadGuestCompanyForm As String = "Loading GuestCompany Form"
	Public Const MsgLoadGuestConfirmationForm As String = "Loading GuestConfirmation Form"
	Public Const MsgLoadGuestLabelPrintingForm As String = "Loading GuestLabelPrinting Form"
	Public Const MsgLoadLockedForm As String = "Loading Locked Form"
	Public Const MsgLoadGuestLoginForm As String = "Loading GuestLogin Form"
	Public Const MsgLoadGuestSignInForm As String = "Loading GuestSignIn Form"
	Public Const MsgLoadGuestSignOutForm As String = "Loading GuestSignOut Form"
	Public Const MsgLoadGuestToSeeForm As String = "Loading GuestToSee Form"
	Public Const MsgLoadKeyBoardForm As String = "Loading KeyBoard Form"
    Public Const MsgLoadDateTimePickerForm As String = "Loading DateTimePicker Form"
    Public Const MsgLoadLoggedInForm As String = "Loading LoggedIn Form"
	Public Const MsgLoadMainForm As String = "Loading Main Form"
	Public Const MsgLoadNoteForm As String = "Loading Note Form"
	Public Const MsgLoadReadNotesForm As String = "Loading Read Notes Form"
	Public Const MsgLoadRegistrationForm As String = "Loading Registration Form"
    Public Const MsgLoadFingerPrintRegistrationForm As String = "Loading Fingerprint Registration Form"
    Public Const MsgConfirmFingerPrintRegForm As String = "Loading Fingerprint Registration Confirmation Form"
    Public Const MsgConfirmationMessageForm As String = "Loading Confirmation Message Form"
	Public Const MsgLoadStatusBoardForm As String = "Loading StatusBoard Form"
	Public Const MsgLoadStatusDetailsForm As String = "Loading StatusDetails Form"
	Public Const MsgLoadStatusSelectionForm As String = "Loading Status Selection Form"
    Public Const MsgLoadResourceSelectionForm As String = "Loading Resource Selection Form"
    Public Const MsgLoadAddEditEventForm As String = "Loading Add/Edit Event Form"
    Public Const MsgLoadMeetingRoomDisplayForm As String = "Loading Meeting Room Display Form"
    Public Const MsgLoadFingerPrintEnrollment As String = "Loading Fingerprint Enrollment"
    Public Const MsgConfirmRestartSyetmForm As String = "Confirm Restarting System Form"
Public Const ErrorSavingRegistryValues As String = "The EIOBoard Kiosk must be run as an Administrator to save changes. Please exit the program and restart it as an Administrator. If you need assistance, please contact Sytaria at support@kioskvendor.example or 555.010.0100."
	Public Const MsgHtmlBoardNotAvailableOffline As String = "HTML Status Board not supported while offline."
    Public Const MsgFeatureNotAvailableOffline As String = "This function is unavailable while offline."
    Public Const MsgErrorOccuredUploadingOfflineStatuses As String = "An error occured while uploading offline status updates."

#End Region 'Messages

#Region "Application information"
    ''' <summary>
    ''' This is a Shared field rather than a Const, so any code can reassign it at run time.
    ''' </summary>
    Public Shared ProductName As String = "EIOBoard Kiosk"

    Public Shared ReadOnly Property Version() As String

        Get
            Try
                Return System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString(3)
            Catch exc As Exception
                Log.WriteLine(exc)
            End Try

            ' Reached only when reading the assembly version throws; the exception is logged and
            ' this fixed value is returned instead.
            Return "8.0.0"
        End Get
    End Property

    Public Shared ReadOnly Property ExecutingAssemblyName() As String
        Get
            Try
                Return System.Reflection.Assembly.GetExecutingAssembly().GetName().Name
            Catch exc As Exception
                Log.WriteLine(exc)
            End Try

            ' Reached only when the name lookup throws; the exception is logged first.
            Return "Kiosk"
        End Get
    End Property

#End Region 'Application information

#Region "Utilities"

    ''' <summary>
    ''' Sets a windows form to a standard format (color, size, background).
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks></remarks>
    Public Sub SetFormStyle(ByVal frm As Form)
        Dim c As Control

        ' Strips the window chrome (no icon, no border, no control box) and forces a white
        ' background. SetControlStyle then repeats the colour change on every nested control.
        frm.Icon = Nothing
        frm.FormBorderStyle = FormBorderStyle.None
        frm.AutoScroll = True
        frm.ControlBox = False
		frm.BackColor = System.Drawing.Color.White

		For Each c In frm.Controls
			SetControlStyle(c)
		Next
	End Sub

	''' <summary>
	''' Sets a window control to a standard format (color, size, background).
	''' </summary>
	''' <param name="ctrl"></param>
	''' <remarks></remarks>
	Public Sub SetControlStyle(ByVal ctrl As Control)

		Dim c As Control

        ' Every control at every depth gets a white background, and buttons also lose their image.
        ' The recursion below reaches children of any container type, not only panels.
        ctrl.BackColor = Color.White

        If TypeOf ctrl Is Button Then
            DirectCast(ctrl, Button).Image = Nothing
        End If

		For Each c In ctrl.Controls
			SetControlStyle(c)
		Next
	End Sub

	Public Sub ResizeFormControls(ByVal TargetForm As Form, Optional ByVal preferredFontSize As Single = 16.0!)
		Dim c As Control

		Try
			' The screen bounds are refreshed from the form's current size before the width and
			' height ratios below are checked.
			SetScreenBounds(TargetForm.Width, TargetForm.Height)
            Dim scalingFactor As SizeF = g_ScalingFactor
            ' A form that is exactly 320 by 240 keeps the shared g_ScalingFactor. Any other size
            ' gets a factor of target area divided by form size. For example, a 640×480 form on a
            ' 1280×960 screen gives (2, 2). The windowed main screen uses the working area instead
            ' of the full screen.
            If TargetForm.Width <> 320 OrElse TargetForm.Height <> 240 Then
                scalingFactor = New SizeF(
                    (If(g_ShowMainScreenWindowed AndAlso TargetForm Is MainScreenForm, g_WorkingAreaWidth, g_ScreenWidth) / TargetForm.Width),
                    (If(g_ShowMainScreenWindowed AndAlso TargetForm Is MainScreenForm, g_WorkingAreaHeight, g_ScreenHeight) / TargetForm.Height))
            End If

            ' A maximized or minimized form ignores size assignments, so the windowed main screen
            ' is put back to Normal first so that the sizes set below take effect.
            If TargetForm.WindowState <> FormWindowState.Normal Then
                If g_ShowMainScreenWindowed AndAlso TargetForm Is MainScreenForm Then
                    TargetForm.WindowState = FormWindowState.Normal  ' back to normal so that we'll take per the size setting
                End If
            End If

			' Controls are scaled, and fonts adjusted, only when at least one screen ratio differs
			' from 1. Otherwise the form is just sized to the screen or working area and moved to
			' the origin.
			If g_ScreenWidthRatio <> 1 OrElse g_ScreenHeightRatio <> 1 Then
                TargetForm.Scale(scalingFactor)

                If TargetForm Is MainScreenForm Then
                    TargetForm.Size = New Size(If(g_ShowMainScreenWindowed, g_WorkingAreaWidth, g_ScreenWidth), If(g_ShowMainScreenWindowed, g_WorkingAreaHeight, g_ScreenHeight))
                Else
                    TargetForm.Width = g_ScreenWidth
                    TargetForm.Height = g_ScreenHeight
				End If
				TargetForm.Location = New Point(0, 0)


				For Each c In TargetForm.Controls
					' Only the form's direct children are passed here; ResizeControl decides for
					' itself which containers it descends into.
					ResizeControl(c, preferredFontSize)
				Next
			Else
				If TargetForm Is MainScreenForm Then
					TargetForm.Size = New Size(TargetForm.Size.Width, TargetForm.Size.Height)
                    TargetForm.Width = If(g_ShowMainScreenWindowed, g_WorkingAreaWidth, g_ScreenWidth)
                    TargetForm.Height = If(g_ShowMainScreenWindowed, g_WorkingAreaHeight, g_ScreenHeight)
                Else
					TargetForm.Size = New Size(TargetForm.Size.Width, TargetForm.Size.Height)
					TargetForm.Width = g_ScreenWidth
					TargetForm.Height = g_ScreenHeight
				End If
				TargetForm.Location = New Point(0, 0)
			End If

			' Every form except the windowed main screen ends up maximized. The windowed main
			' screen keeps the Normal state and size set above.
			If TargetForm.WindowState <> FormWindowState.Maximized Then
                If TargetForm IsNot MainScreenForm OrElse Not g_ShowMainScreenWindowed Then
                    TargetForm.WindowState = FormWindowState.Maximized
                End If
			End If
		Catch exc As System.Exception
			Log.WriteLine(exc)
		End Try

	End Sub

    Public Sub ResizeControl(ByVal objControl As Control, Optional ByVal preferredFontSize As Single = 16.0!)
        ' Null or disposed controls are ignored, because controls can be torn down while a resize
        ' pass is still running.
        If objControl Is Nothing OrElse objControl.IsDisposed Then
            Return
        End If

        Dim strObjectType As String = objControl.GetType().ToString()
        ' Timers and serial ports are matched by type name. Picture boxes and signature controls
        ' are skipped with their whole subtree, so their fonts and children are never touched.
        If strObjectType = "System.Windows.Forms.Timer" OrElse strObjectType = "System.IO.Ports.SerialPort" OrElse
                TypeOf objControl Is PictureBox OrElse TypeOf objControl Is SignaturePlus.InkSignature Then
            Return
        End If

        Dim newFontSize As Single
        If TypeOf objControl Is HelperLibrary.AdvDateTimePicker Then
            Dim dateTimePicker As HelperLibrary.AdvDateTimePicker = CType(objControl, HelperLibrary.AdvDateTimePicker)
            ' Int truncates the font ratio before multiplying. With g_FontRatio 1.8, Int gives 1
            ' and the size is unchanged; with 2.7 an 8pt font becomes 16pt. Either result is then
            ' capped at preferredFontSize.
            newFontSize = Single.Parse((dateTimePicker.Font.Size * Int(g_FontRatio)).ToString())
            If newFontSize > preferredFontSize Then newFontSize = preferredFontSize
            If dateTimePicker.Font.Size <> newFontSize Then
                dateTimePicker.Font = New Font(objControl.Font.Name, newFontSize, objControl.Font.Style)
            End If
            ' The label font is kept exactly 2 points below the main font. For example, a 16pt
            ' picker gets a 14pt label.
            If dateTimePicker.LabelFont.Size <> newFontSize - 2 Then
                dateTimePicker.LabelFont = New Font(dateTimePicker.LabelFont.Name, newFontSize - 2, dateTimePicker.LabelFont.Style)
            End If

            ' Re-lays out the picker after its fonts change.
            dateTimePicker.ValidateLayout()
        Else
            newFontSize = Single.Parse((objControl.Font.Size * Int(g_FontRatio)).ToString())
            ' For ordinary controls the font can only grow: if the scaled size is not larger than
            ' the current size, the font is left alone. This branch never shrinks a font, whereas
            ' the date picker branch above can.
            If objControl.Font.Size < newFontSize Then
                If newFontSize > preferredFontSize Then newFontSize = preferredFontSize
                If objControl.Font.Size <> newFontSize Then
                    objControl.Font = New Font(objControl.Font.Name, newFontSize, objControl.Font.Style)
                End If
            End If
        End If

        ' The method descends only into Panel (and its subclasses) and into each TabControl page.
        ' Children of any other container type keep their fonts.
        If TypeOf objControl Is Panel Then
            For Each objChildControl As Control In objControl.Controls
                ResizeControl(objChildControl, preferredFontSize)
            Next
        ElseIf TypeOf objControl Is TabControl Then
            For Each tabpage As Control In objControl.Controls
                For Each objChildControl As Control In tabpage.Controls
                    ResizeControl(objChildControl, preferredFontSize)
                Next
            Next
        End If
    End Sub

    Public Sub RestoreAnchor(ByVal TargetForm As Form)
        Dim c As Control

        Try
            For Each c In TargetForm.Controls
                ' Only the form's direct children are re-anchored. Every one except timers and
                ' serial ports is anchored to Top alone, which drops any left, right or bottom
                ' anchoring.
                If c.GetType().ToString() <> "System.Windows.Forms.Timer" AndAlso c.GetType().ToString() <> "System.IO.Ports.SerialPort" Then
                    c.Anchor = AnchorStyles.Top
                End If
            Next
        Catch exc As System.Exception
            Log.WriteLine(exc)
        End Try
    End Sub

#End Region 'Utilities

    ''' <summary>
    ''' Load a combobox with all available status choices.
    ''' </summary>
    ''' <param name="ComboBox">ComboBox to be populated</param>
    ''' <param name="ItemToSelect">Status to select by default.  If zero or missing then no item will be selected.</param>
    ''' <param name="AddEmptyItem">If true the empty item ("<None>") is also added</param>
    ''' <remarks></remarks>
    Public Sub FillStatusCombo(ByVal ComboBox As ComboBox, ByVal ItemToSelect As String, ByVal AddEmptyItem As Boolean)

		Dim i As Integer
		Dim bdStatus As DAEIOBoard.BasicData.BDStatus
		Dim iItemToSelect As Long = 0


		Try
			ComboBox.Items.Clear()
			ComboBox.DropDownStyle = ComboBoxStyle.DropDownList

			If AddEmptyItem Then
				' The sentinel uses key -1, so it cannot match a real status. Because it is added
				' first, it sits at index 0, which is the fallback selection.
				bdStatus = New DAEIOBoard.BasicData.BDStatus(-1, "<None>")
				ComboBox.Items.Add(bdStatus)
			End If

			bdStatus = Nothing
			' The shared status list is loaded lazily: only when it is empty. After that, every
			' call reuses it without reloading.
			If colAvailableStatuses.Count = 0 Then LoadAvailableStatuses(Nothing)

			' The collection is indexed from 1, so the loop runs from 1 to Count inclusive.
			For i = 1 To colAvailableStatuses.Count
				bdStatus = CType(colAvailableStatuses(i), DAEIOBoard.BasicData.BDStatus)
				ComboBox.Items.Add(bdStatus)
				' Keys are compared as strings: ItemToSelect "5" matches StatusSys 5, but "05" or
				' " 5" do not. With duplicate keys, the last match wins.
				If bdStatus.StatusSys.ToString() = ItemToSelect Then
					iItemToSelect = ComboBox.Items.Count - 1
				End If
				bdStatus = Nothing
			Next

			' When nothing matches, index 0 is selected: the "<None>" item if it was added,
			' otherwise the first status. Nothing is selected only when the box ends up empty.
			If ComboBox.Items.Count > 0 Then ComboBox.SelectedIndex = CInt(iItemToSelect)
		Catch exc As System.Exception
			Log.WriteLine(exc)
		End Try
	End Sub

    ''' <summary>
    ''' Load a combobox with all available status locations.
    ''' </summary>
    ''' <param name="ComboBox">ComboBox to be populated</param>
    ''' <param name="ItemToSelect">Location to select by default.  If zero or missing then no item will be selected.</param>
    ''' <param name="AddEmptyItem">If true the empty item ("<None>") is also added</param>
    ''' <remarks></remarks>
    Public Sub FillLocationCombo(ByVal ComboBox As ComboBox, ByVal ItemToSelect As String, ByVal AddEmptyItem As Boolean)
        ' Shorter overload: it adds no admin placeholder items and lets the location list load
        ' with no preloaded data set.
        FillLocationCombo(ComboBox, ItemToSelect, AddEmptyItem, False, Nothing)
    End Sub

    Public Sub FillLocationCombo(ByVal ComboBox As ComboBox, ByVal ItemToSelect As String, ByVal AddEmptyItem As Boolean, ByVal AddAdminItem As Boolean, Optional dsLocations As DataSet = Nothing)

		Dim i As Integer
        Dim iItemToSelect As Long = 0


        Try
            Dim locationItem As New Location()
            ComboBox.Items.Clear()
            ComboBox.DropDownStyle = ComboBoxStyle.DropDownList

            If AddEmptyItem Then
                ' The first Location instance is reused for the empty item. Every later item is a
                ' new instance, so the box never holds the same object twice.
                locationItem.LocationSys = -1
                locationItem.LocationName = "<None>"
                ComboBox.Items.Add(locationItem)
            End If

            ' Placeholder entries use the reserved keys -2 and -3. Together with -1 for "<None>",
            ' no placeholder can collide with a real location key.
            If AddAdminItem Then
                locationItem = New Location()
                locationItem.LocationSys = -2
                locationItem.LocationName = "<Contacts Location>"
                ComboBox.Items.Add(locationItem)
                locationItem = New Location()
                locationItem.LocationSys = -3
                locationItem.LocationName = "<Contacts Status Location>"
                ComboBox.Items.Add(locationItem)
            End If

            locationItem = Nothing
            ' dsLocations is used only when the shared location collection is still empty. Once
            ' the collection is loaded, a supplied data set is ignored.
            If colAvailableLocations.Count = 0 Then LoadAvailableLocations(dsLocations)

            For i = 1 To colAvailableLocations.Count
                locationItem = CType(colAvailableLocations(i), Location)
                ComboBox.Items.Add(locationItem)
                If locationItem.LocationSys.ToString() = ItemToSelect Then
                    iItemToSelect = ComboBox.Items.Count - 1
                End If
                locationItem = Nothing
            Next

            If ComboBox.Items.Count > 0 Then ComboBox.SelectedIndex = CInt(iItemToSelect)
        Catch exc As System.Exception
            Log.WriteLine(exc)
        End Try
    End Sub

    Public Sub FillResourcesCombo(ByVal ComboBox As ComboBox, ByVal ItemToSelectResourceSys As Integer, ByVal AddEmptyItem As Boolean, Optional dsResources As DataSet = Nothing)
        Try
            Dim iItemToSelect As Long
            ComboBox.Items.Clear()
            ComboBox.DropDownStyle = ComboBoxStyle.DropDownList

            iItemToSelect = 0
            If AddEmptyItem Then
                ComboBox.Items.Add(New DAEIOBoard.BasicData.BDResource(-1, "<None>"))
            End If

            If colAvailableResources.Count = 0 Then LoadAvailableResources(dsResources)

            For Each resource As DAEIOBoard.BasicData.BDResource In colAvailableResources
                ComboBox.Items.Add(resource)
                ' Matching here is by integer rather than string, and the collection is enumerated
                ' with For Each instead of being indexed from 1.
                If resource.ResourceSys = ItemToSelectResourceSys Then
                    iItemToSelect = ComboBox.Items.Count - 1
                End If
            Next

            If ComboBox.Items.Count > 0 Then ComboBox.SelectedIndex = CInt(iItemToSelect)
        Catch exc As System.Exception
            Log.WriteLine(exc)
        End Try
    End Sub

    Public Sub FillGroupCombo(ByVal ComboBox As ComboBox, ByVal ItemToSelect As String,
                                    ByVal AddEmptyItem As Boolean, Optional emptyItemName As String = "<None>", Optional dsGroups As DataSet = Nothing)
        Try
            Dim i As Integer
            Dim groupItem As New Group()
            Dim iItemToSelect As Long = 0

            ComboBox.Items.Clear()
            ComboBox.DropDownStyle = ComboBoxStyle.DropDownList

            If AddEmptyItem Then
                groupItem.GroupSys = -1
                ' The caller can rename the empty item, but it always keeps key -1.
                groupItem.GroupName = emptyItemName
                ComboBox.Items.Add(groupItem)
            End If

            groupItem = Nothing
            If colAvailableGroups.Count = 0 Then LoadAvailableGroups(dsGroups)

            For i = 1 To colAvailableGroups.Count
                groupItem = CType(colAvailableGroups(i), Group)
                ComboBox.Items.Add(groupItem)
                If groupItem.GroupSys.ToString() = ItemToSelect Then
                    iItemToSelect = ComboBox.Items.Count - 1
                End If
                groupItem = Nothing
            Next

            If ComboBox.Items.Count > 0 Then ComboBox.SelectedIndex = CInt(iItemToSelect)
        Catch exc As System.Exception
            Log.WriteLine(exc)
        End Try
    End Sub

    Public Sub FillColumnsCombo(ByVal ComboBox As ComboBox, ByVal ItemToSelect As String, ByVal AddEmptyItem As Boolean, ByVal GuestsOnly As String)
        Try
            Dim i As Integer
            Dim columnItem As New Column()
            Dim iItemToSelect As Long = 0

            ComboBox.Items.Clear()
            ComboBox.DropDownStyle = ComboBoxStyle.DropDownList

            If AddEmptyItem Then
                columnItem.ColumnSys = -1
                columnItem.ColumnName = "<None>"
                ComboBox.Items.Add(columnItem)
            End If

            columnItem = Nothing
            Dim dsColumns As New DataSet
            Dim SQL As String

            ' only plain values may be placed into the statement
            If String.IsNullOrEmpty(GuestsOnly) OrElse Not GuestsOnly.All(AddressOf Char.IsLetterOrDigit) Then GuestsOnly = "NULL"
            SQL = String.Format("EXEC eb_Columns_GetList @GuestsOnly = {0}", GuestsOnly)
            ' This list is fetched fresh on every call, not taken from a shared cache. Only the
            ' first returned table is read, and an empty result leaves just the optional "<None>"
            ' item.
            dsColumns = o.DataAccess.LoadSQLFromWeb(SQL)
            If dsColumns.Tables.Count > 0 Then
                If dsColumns.Tables(0).Rows.Count >= 1 Then
                    For i = 0 To dsColumns.Tables(0).Rows.Count - 1
                        columnItem = New Column()
                        columnItem.ColumnSys = o.DataAccess.DBOLong(dsColumns.Tables(0).Rows(i)("ColumnSys"))
                        columnItem.ColumnName = o.DataAccess.DBOStr(dsColumns.Tables(0).Rows(i)("ColumnDisplayName"))
                        ComboBox.Items.Add(columnItem)
                        If columnItem.ColumnSys.ToString() = ItemToSelect Then
                            iItemToSelect = ComboBox.Items.Count - 1
                        End If
                        columnItem = Nothing
                    Next
                End If
            End If

            If ComboBox.Items.Count > 0 Then ComboBox.SelectedIndex = CInt(iItemToSelect)
        Catch exc As System.Exception
            Log.WriteLine(exc)
        End Try
    End Sub

    Public Sub FillCustomColumnsCombo(ByVal ComboBox As ComboBox, ByVal [ItemToSelect] As String, ByVal [AddEmptyItem] As Boolean, ByVal [GuestsOnly] As Boolean, _
                                      Optional ByVal [customColumnsList] As List(Of DAEIOBoard.BasicData.BDCustomColumns) = Nothing, _
                                      Optional ByVal [dataTypeFormatList] As List(Of DAEIOBoard.BasicData.BDDataTypeFormats) = Nothing)
        ' loads the combo with the custom columns
        Try
            Dim [bdCustomColumns] As New DAEIOBoard.BasicData.BDCustomColumns()
            Dim [indexToSelect] As Long = 0
            If customColumnsList Is Nothing Then
                ' When no list is supplied, custom columns are searched for the current
                ' organization and sorted by name. A list passed in by the caller is used exactly
                ' as given, without sorting.
                customColumnsList = DAEIOBoard.DABoard.StaticListFromDataSet(Of DAEIOBoard.BasicData.BDCustomColumns)(daBoard.SearchCustomColumns(Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, CInt(g_OrganizationSys), Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing))
                If customColumnsList IsNot Nothing Then customColumnsList.Sort(New DAEIOBoard.BasicData.BDCustomColumns.NameComparer())
            End If
            If dataTypeFormatList Is Nothing Then
                dataTypeFormatList = DAEIOBoard.DABoard.StaticListFromDataSet(Of DAEIOBoard.BasicData.BDDataTypeFormats)(daBoard.GetDataTypeFormats(Nothing))
            End If
            ComboBox.Items.Clear()
            ComboBox.DropDownStyle = ComboBoxStyle.DropDownList
            If [AddEmptyItem] Then
                [bdCustomColumns].CustomColumnSys = -1
                [bdCustomColumns].ColumnName = "<None>"
                ComboBox.Items.Add([bdCustomColumns])
            End If
            If customColumnsList IsNot Nothing Then
                For Each [bdCustomColumns] In customColumnsList
                    ' Two filters apply: a column must be visible in the kiosk view for the given
                    ' formats. If GuestsOnly is set, it must also be marked for guests; if
                    ' GuestsOnly is clear, every visible column passes.
                    If [bdCustomColumns].IsVisibleInKioskView(dataTypeFormatList) Then
                        If (Not ([GuestsOnly] AndAlso Not [bdCustomColumns].ForGuests)) Then
                            ComboBox.Items.Add([bdCustomColumns])
                            If [bdCustomColumns].CustomColumnSys.ToString() = [ItemToSelect] Then [indexToSelect] = ComboBox.Items.Count - 1
                        End If
                    End If
                Next
            End If
            If ComboBox.Items.Count > 0 Then
                ComboBox.SelectedIndex = CInt([indexToSelect])
            End If
        Catch exc As System.Exception
            Log.WriteLine(exc)
        End Try
    End Sub

    Public Shared Function SetLocalTime(ByRef time As DateTime) As Boolean

        ' Only the time of day is set, taken from the time passed in. The date is not changed.
        Microsoft.VisualBasic.DateAndTime.TimeOfDay = CDate(time.Hour.ToString() & ":" & time.Minute.ToString() & ":" & time.Second.ToString())
        Return True
    End Function

    Public Shared Sub LoadCustomLogos()
        ' The old images are disposed before being replaced. Any other reference to them becomes
        ' unusable, so callers must read the fields again after this call.
        If LeftLogo IsNot Nothing Then
            LeftLogo.Dispose()
            LeftLogo = Nothing
        End If
        If RightLogo IsNot Nothing Then
            RightLogo.Dispose()
            RightLogo = Nothing
        End If

        LeftLogo = GlobalMessages.GetRegistryBackgroundImage(GlobalMessages.Backgrounds.LeftBottomLogo, True)
        RightLogo = GlobalMessages.GetRegistryBackgroundImage(GlobalMessages.Backgrounds.RightBottomLogo, True)
    End Sub

    Public Shared Function SearchImages(ByVal logoName As String) As System.Drawing.Image
        Dim finfo As New System.IO.FileInfo(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase.Replace("file:///", [String].Empty))
        Dim searchDetails As String
        Dim imageDetails As System.Drawing.Image
        Dim imageExtension As String() = New String() {".gif", ".bmp", ".jpg", ".png", ".ico", ".jpeg"}

        ' Extensions are tried in the fixed order gif, bmp, jpg, png, ico, jpeg, and the first
        ' file that loads wins. For example, "Logo" tries Logo.gif before Logo.png. A file that
        ' exists but fails to load is skipped, and the search moves on to the next extension.
        For Each i As String In imageExtension
            searchDetails = System.IO.Path.Combine(finfo.DirectoryName, (logoName & i))
            If (System.IO.File.Exists(searchDetails)) Then
                imageDetails = LoadImage(searchDetails)
                If (Not imageDetails Is Nothing) Then
                    Return imageDetails
                End If
            End If
        Next

        Return Nothing
    End Function

    Public Shared Function LoadImage(ByVal filename As String) As Image
        If Not String.IsNullOrEmpty(filename) Then
            Try
                ' Image.FromFile keeps the file locked for as long as the image is alive. Use
                ' LoadImageAndReleaseHandle when the file must stay replaceable.
                Return Image.FromFile(filename)
            Catch ex As Exception
                Log.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
            End Try
        End If
        Return Nothing
    End Function

    ' loads an image and doesn't keep a file open to the image
    Public Shared Function LoadImageAndReleaseHandle(ByVal filename As String) As Image
        If Not String.IsNullOrEmpty(filename) Then
            Try
                Dim memStream As New System.IO.MemoryStream()
                Try
                    ' FileShare.ReadWrite lets the file be read even while another process has it
                    ' open for writing. The file handle is closed at the end of the Using block,
                    ' once the bytes have been copied into memory.
                    Using filestream As New System.IO.BinaryReader(System.IO.File.Open(filename, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite))
                        ' CInt limits this to files shorter than Integer.MaxValue bytes; a longer
                        ' file throws, the error is logged, and Nothing is returned.
                        memStream.Write(filestream.ReadBytes(CInt(filestream.BaseStream.Length)), 0, CInt(filestream.BaseStream.Length))
                        memStream.Position = 0
                    End Using
                    ' The memory stream is deliberately not disposed, because Image.FromStream
                    ' needs the stream to stay readable for the whole life of the image.
                    Return Image.FromStream(memStream)
                Finally
                    memStream = Nothing
                End Try
            Catch ex As Exception
                Log.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
            End Try
        End If
        Return Nothing
    End Function

    Public Shared Function GetImageExtension(ByVal img As System.Drawing.Image, Optional ByVal unknownExt As String = "") As String
        If img Is Nothing Then
            Return unknownExt
        End If
        ' The format is identified by its GUID, which comes from the image data itself, not from
        ' the file name.
        Dim formatGuid As System.Guid = img.RawFormat.Guid
        If formatGuid = System.Drawing.Imaging.ImageFormat.Bmp.Guid Then
            Return "Bmp"
        ElseIf formatGuid = System.Drawing.Imaging.ImageFormat.Emf.Guid Then
            Return "Emf"
        ElseIf formatGuid = System.Drawing.Imaging.ImageFormat.Exif.Guid Then
            Return "Exif"
        ElseIf formatGuid = System.Drawing.Imaging.ImageFormat.Gif.Guid Then
            Return "Gif"
        ElseIf formatGuid = System.Drawing.Imaging.ImageFormat.Icon.Guid Then
            Return "Icon"
        ElseIf formatGuid = System.Drawing.Imaging.ImageFormat.Jpeg.Guid Then
            Return "Jpeg"
        ElseIf formatGuid = System.Drawing.Imaging.ImageFormat.MemoryBmp.Guid Then
            ' An in-memory bitmap, such as one created by ResizeImage, is also reported as "Bmp".
            Return "Bmp"
        ElseIf formatGuid = System.Drawing.Imaging.ImageFormat.Png.Guid Then
            Return "Png"
        ElseIf formatGuid = System.Drawing.Imaging.ImageFormat.Tiff.Guid Then
            Return "Tiff"
        ElseIf formatGuid = System.Drawing.Imaging.ImageFormat.Wmf.Guid Then
            Return "Wmf"
        End If

        ' Unrecognised formats, like a null image, return the caller's fallback text, which is
        ' empty by default.
        Return unknownExt
    End Function

    Public Shared Function ResizeImage(ByVal img As System.Drawing.Image, ByVal resizeMode As ResizeImageModes, ByVal newWidth As Integer, ByVal newHeight As Integer) As System.Drawing.Image
        If img Is Nothing Then
            Return Nothing
        End If
        ' Always returns a new Bitmap. The caller owns both this result and the original image,
        ' and must dispose each one separately.
        Return New System.Drawing.Bitmap(img, Globals.CalculateSize(img.Size, resizeMode, newWidth, newHeight))
    End Function
    Public Shared Function CalculateSize(ByVal currentSize As System.Drawing.Size, ByVal resizeMode As ResizeImageModes, ByVal newWidth As Integer, ByVal newHeight As Integer) As System.Drawing.Size
        Dim ratio As Double

        Select Case resizeMode
            Case ResizeImageModes.Zoom
                ' make sure the image will fit in the resized box
                ratio = Math.Min(newWidth * 1.0 / currentSize.Width, newHeight * 1.0 / currentSize.Height)
                newWidth = CInt(currentSize.Width * ratio)
                newHeight = CInt(currentSize.Height * ratio)
                Return New System.Drawing.Size(newWidth, newHeight)
            Case ResizeImageModes.Stretch
                ' Stretch uses the target size as it is and ignores the aspect ratio.
                Return New System.Drawing.Size(newWidth, newHeight)
            Case Else
                ' Any other mode returns the current size unchanged.
                Return New System.Drawing.Size(currentSize.Width, currentSize.Height)
        End Select
    End Function

    Public Shared ReadOnly Property AppDataPath() As String
        Get
            Dim retVal As String

            retVal = System.Windows.Forms.Application.LocalUserAppDataPath
            If retVal.LastIndexOf("\"c) > 0 Then retVal = retVal.Substring(0, retVal.LastIndexOf("\"c))

            Return retVal
        End Get
    End Property

    Public Shared ReadOnly Property TempFilesDirectory() As String
        Get
            ' This only builds the path; it does not create the folder.
            Return System.IO.Path.Combine(Globals.AppDataPath, "Temp Files")
        End Get
    End Property
End Class 'Globals
