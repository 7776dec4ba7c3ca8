' Shared constants, paths and helpers for a kiosk Windows Forms application, covering user-facing
' texts, form scaling, combo box filling and image loading. Sizing starts at ResizeFormControls,
' which calls SetScreenBounds and then reads the g_ screen, working-area and ratio values,
' rescaling the form and passing each child to the recursive ResizeControl. The Fill…Combo methods
' share one pattern: clear the box, add optional placeholder items with negative keys, load rows
' or a cached collection, and select the matching item or index 0. The status, location, group and
' resource caches are loaded only when they are empty. LoadCustomLogos replaces the shared
' LeftLogo and RightLogo images, while SearchImages relies on LoadImage to read logo files beside
' the executable.
Imports Sytaria.GlobalExtensionMethods
Imports System.IO
Imports Sytaria.Data
Imports Sytaria.UI
Imports DAEIOBoard.BasicData
Imports HelperLibrary

Friend NotInheritable Class Globals

    Public Const EmailSupport As String = "support@kiosk-vendor.example"
    Public Const ManufacturerName As String = "Sytaria"
    Public Const ManufacturerUrl As String = "https://www.kiosk-vendor.example/"
    Public Const ErrorEmailSubject As String = "Sytaria Help Desk Notification"
    ''' <summary>
    ''' Read-only switches; because they are Const, any code that tests them is decided at compile
    ''' time.
    ''' </summary>
    Public Const SuppressMessages As Boolean = False
    Public Const KIOSKFingerPrintEnabled As Boolean = True
    Public Const PCFingerPrintEnabled As Boolean = True

    ' Main File Dialogs file filters:
    Public Const FileDialogFilterAgreement As String = "PDF/TIFF Files (*.pdf;*.tiff)|*.pdf;*.tif;*.tiff"
    Public Const FileDialogFilterWebPage As String = "Html/Txt Files (*.html;*.txt)|*.html;*.txt|All Files|*.*"
    Public Const FileDialogFilterVideo As String = "Video Files|*.wmv;*.avi;*.mpeg;*.mov;*.mp4|All Files (*.*)|*.*"
    Public Const FileDialogFilterAllFiles As String = "All Files|*.*"
    'End Main File Dialogs file filters

    Public Const DefaultMaxLogFileSize As Integer = 10485760 'Default 10mb
    ''' <summary>
    ''' Default cap on cached log entries, alongside the 10,485,760-byte (10 x 1024 x 1024) default
    ''' log file size above.
    ''' </summary>
    Public Const DefaultMaxLogCachedItems As Integer = 25

    Public Const DefaultAdminMasterPassword As String = "<ADMIN_MASTER_PASSWORD>"
    ''' <summary>
    ''' Shared rather than Const, so unlike the values above it can be reassigned at run time.
    ''' </summary>
    Public Shared ProductName As String = "Sytaria Kiosk"

    'Cannot change following text without consulting someone. Reason is this stored in database by GetText function.
    Public Const ErrorSavingButtonsOrder As String = "Error saving buttons order"
    Public Const ErrorDeletingButton As String = "Error deleting button."
    Public Const ErrorDeletingView As String = "Error deleting view."
    Public Const ErrorUpdatingStatus As String = "Failed to update status"
    Public Const ErrorSavingView As String = "Failed to save view data"
    Public Const ErrorSavingQuestion As String = "Failed to save question data"
    Public Const ErrorSavingReturningButton As String = "Error saving Returning Button.  This button may already exist.  Please set a unique Returning Button or click Cancel.  Click details for more information."
    Public Const ErrorSavingStatusButton As String = "Error saving Status Button.  This button may already exist.  Please set a unique Status Button or click Cancel.  Click details for more information."
    Public Const ButtonDoesntExist As String = "Button doesn't exist"
    Public Const GeneralError As String = "Errors occurred, see Details"
    Public Const ViewsSettingsNotCorrect As String = "No status information is available that matches the view filter criteria, please review your view settings."
    Public Const ViewsNotConfigured As String = "The views haven't been configured yet, please check the application settings first"
    Public Const NoStatusButtons As String = "No Status Buttons defined yet."
    Public Const NoReturningButtons As String = "No Returning Buttons defined yet."
    Public Const ValidOrgSysIsRequired As String = "A valid organization id is required before making changes to this screen, check your user name and password."
    Public Const InvalidDateRange As String = "Invalid Date Range"

    Public Shared ReadOnly Property Version As String
        Get
            Try
                ' ToString(4) always yields major.minor.build.revision; a missing Version object
                ' throws and lands in the Catch.
                Return System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString(4)
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
            ' Reached only when the Try block threw, because a successful lookup returns early.
            Return "8.0.0"
        End Get
    End Property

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
    'Uses by Meeting Modules
    Public Const MsgLoadResourceSelectionForm As String = "Loading Resource Selection Form"
    Public Const MsgLoadAddEditEventForm As String = "Loading Add/Edit Event Form"
    Public Const MsgLoadMeetingRoomDisplayForm As String = "Loading Meeting Room Display Form"
    Public Const MsgLoadFingerPrintEnrollment As String = "Loading Fingerprint Enrollment"
    'Uses by Meeting Modules

    Public Const MsgConfirmRestartSyetmForm As String = "Confirm Restarting System Form"
    'Restart computer confirmation message

    Public Const ErrorSavingRegistryValues As String = "The Kiosk must be run as an Administrator to save changes. Please exit the program and restart it as an Administrator. If you need assistance, please contact Sytaria at support@kiosk-vendor.example or 555.555.0100."

    ' Cannot change following text without consulting someone. Reason is this stored in database by GetText function.
    Public Const MsgHtmlBoardNotAvailableOffline As String = "HTML Status Board not supported while offline."
    Public Const MsgFeatureNotAvailableOffline As String = "This function is unavailable while offline."
    Public Const MsgErrorOccuredUploadingOfflineStatuses As String = "An error occurred while uploading offline status updates."
    'Wi-Fi Module
    Public Const MsgLoadGuestAddressForm As String = "Loading GuestAddress Form"


    Public Const MsgLoadGuestDocumentViewerForm As String = "Loading Guest Document Viewer Form"
    Public Const MsgLoadGuestFreeForm As String = "Loading Guest Question Free Form"
    Public Const MsgLoadGuestOptionListForm As String = "Loading Guest Option List Form"
    Public Const MsgLoadGuestRadioButtonForm As String = "Loading Guest Radio Button Form"

    'GuestLabelPrinting strings 
    Public Const ChooseAPrinter As String = "[Choose a Printer]"
    Public Const DymoTypePrinter As String = " (DYMO Native)"

    'TemplateDesigner String
    Public Const MsgLoadTemplateDesigner As String = "Loading DevExpress Template Designer"
    Public Const MsgTemplateSelected As String = "DevExpress Template Selected: "

    ''' <summary>
    ''' LoadCustomLogos disposes and replaces these images, so code holding the old references must
    ''' not use them afterwards.
    ''' </summary>
    Public Shared LeftLogo As Image
    Public Shared RightLogo As Image
    ''' <summary>
    ''' Created empty at type initialisation, so callers can enumerate it before any devices are
    ''' added.
    ''' </summary>
    Public Shared RelayDevices As List(Of BDIOTDevice) = New List(Of BDIOTDevice)


#Region "Project related text"


    ''' <summary>
    ''' Get Name of the executing assembly
    ''' </summary>
    Public Shared ReadOnly Property ExecutingAssemblyName As String
        Get
            Try
                ' On failure the fixed name "Kiosk" below is returned, so callers always get a
                ' non-empty name.
                Return System.Reflection.Assembly.GetExecutingAssembly().GetName().Name
            Catch EX As Exception
                Log.WriteLine(EX)
            End Try
            Return "Kiosk"
        End Get
    End Property

    ''' <summary>
    ''' Folder where global stuff is stored
    ''' </summary>
    Public Shared ReadOnly Property AppDataPath As String
        Get
            ' LocalUserAppDataPath ends in a per-version folder; stripping the last segment lets
            ' every version share one folder.
            Dim strPath As String = Application.LocalUserAppDataPath

            ' Use the parent folder of the version specific folder.
            If strPath.LastIndexOf("\"c) > 0 Then strPath = strPath.Substring(0, strPath.LastIndexOf("\"c))

            Return strPath
        End Get
    End Property


#End Region

    Public Shared ReadOnly Property TempFilesDirectory() As String
        Get
            ' Only builds the path; the folder is not created here, so writers must create it
            ' first.
            Return Path.Combine(AppDataPath, "Temp Files")
        End Get
    End Property


#Region " Form related "

#Region " Form Style "

    ''' <summary>
    ''' Strips window chrome and icon, enables scrolling and whitens the form, then styles every
    ''' child through the recursive SetControlStyle.
    ''' </summary>
    Public Sub SetFormStyle(frm As Form)
        frm.Icon = Nothing
        frm.FormBorderStyle = FormBorderStyle.None
        frm.AutoScroll = True
        frm.ControlBox = False
        frm.BackColor = Color.White
        For Each ctrl As Control In frm.Controls
            SetControlStyle(ctrl)
        Next
    End Sub

    ''' <summary>
    ''' Recurses through the whole control tree, painting each control white and removing the image
    ''' from any Button found at any depth.
    ''' </summary>
    Public Sub SetControlStyle(ctrl As Control)
        ctrl.BackColor = Color.White
        If TypeOf ctrl Is Button Then
            DirectCast(ctrl, Button).Image = Nothing
        End If

        For Each cntrl As Control In ctrl.Controls
            SetControlStyle(cntrl)
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Fits a form to the screen or working area, scaling its controls when the screen ratio is not
    ''' 1:1, and finally maximises it unless it is the main screen shown windowed. Errors are logged
    ''' and swallowed, so a failed resize leaves the form partly adjusted.
    ''' </summary>
    Public Sub ResizeFormControls(TargetForm As Form, Optional preferredFontSize As Single = 16)
        Try
            ' Must run first: it refreshes the g_ screen values read by every step below.
            SetScreenBounds(TargetForm.Width, TargetForm.Height)
            Dim SF As SizeF = g_ScalingFactor
            ' If we are already scaled down these parameters make no sense
            If Not (TargetForm.Width = 320 AndAlso TargetForm.Height = 240) Then
                ' Scale factor is target size divided by form size; for a 1024x768 form on a
                ' 1920x1080 screen SF = (1.875, 1.40625). The windowed main screen uses the
                ' working area instead of the full screen.
                SF = New SizeF(CSng(If(g_ShowMainScreenWindowed AndAlso TargetForm Is MainScreenForm, g_WorkingAreaWidth, g_ScreenWidth) / TargetForm.Width), CSng(If(g_ShowMainScreenWindowed AndAlso TargetForm Is MainScreenForm, g_WorkingAreaHeight, g_ScreenHeight) / TargetForm.Height))
            End If
            ' The windowed main screen is returned to Normal state so the explicit sizing below
            ' takes effect.
            If TargetForm.WindowState <> FormWindowState.Normal AndAlso TargetForm Is MainScreenForm AndAlso g_ShowMainScreenWindowed Then
                TargetForm.WindowState = FormWindowState.Normal
            End If
            ' Scale and recurse into controls only when the screen differs from the design ratio;
            ' otherwise the form is just sized and moved to the corner.
            If g_ScreenWidthRatio <> 1 OrElse g_ScreenHeightRatio <> 1 Then
                ' Form.Scale multiplies the bounds of the form and its children by SF but leaves
                ' fonts alone, so ResizeControl adjusts fonts afterwards.
                TargetForm.Scale(SF)

                If TargetForm Is MainScreenForm Then
                    TargetForm.Size = New Size(If(g_ShowMainScreenWindowed, g_WorkingAreaWidth, g_ScreenWidth), If(g_ShowMainScreenWindowed, g_WorkingAreaHeight, g_ScreenHeight))
                Else
                    TargetForm.Width = g_ScreenWidth
                    TargetForm.Height = g_ScreenHeight
                End If

                ' Placed at the top-left corner so the full-screen size covers the display
                ' exactly.
                TargetForm.Location = New Point(0, 0)
                For Each ctrl As Control In TargetForm.Controls
                    ResizeControl(ctrl, preferredFontSize)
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
            ' Every form except the main screen shown windowed ends up maximised, even after the
            ' explicit sizing above.
            If TargetForm.WindowState <> FormWindowState.Maximized Then
                If Not (TargetForm Is MainScreenForm AndAlso g_ShowMainScreenWindowed) Then
                    TargetForm.WindowState = FormWindowState.Maximized
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Adjusts the font of one control and recurses into Panel and TabControl children; the
    ''' children of other containers are not visited. PictureBox and signature controls are skipped
    ''' entirely, and null or disposed controls are ignored.
    ''' </summary>
    Public Sub ResizeControl(objControl As Control, Optional preferredFontSize As Single = 16)
        If objControl IsNot Nothing AndAlso Not objControl.IsDisposed Then
            Dim strType As String = objControl.GetType().ToString()
            ' Timer and serial-port types are matched by full type name rather than with TypeOf.
            If strType <> "System.Windows.Forms.Timer" AndAlso strType <> "System.IO.Ports.SerialPort" AndAlso Not TypeOf objControl Is PictureBox AndAlso Not TypeOf objControl Is SignaturePlus.InkSignature Then
                If TypeOf objControl Is AdvDateTimePicker Then

                    ' Int floors g_FontRatio before multiplying, so a ratio of 1.9 acts as 1 and
                    ' 2.3 acts as 2; a 9-point picker with ratio 2.3 targets 18, which the next
                    ' line caps at preferredFontSize.
                    Dim TestTargetFont As Single = Single.Parse((DirectCast(objControl, AdvDateTimePicker).Font.Size * Int(g_FontRatio)).ToString)

                    If TestTargetFont > preferredFontSize Then TestTargetFont = preferredFontSize

                    ' Unlike the general branch below, the picker font may shrink as well as grow.
                    If DirectCast(objControl, AdvDateTimePicker).Font.Size <> TestTargetFont Then
                        DirectCast(objControl, AdvDateTimePicker).Font = New System.Drawing.Font(objControl.Font.Name, TestTargetFont, objControl.Font.Style)
                    End If

                    ' The picker label is kept two points smaller than its main font; for example
                    ' 16 becomes 14.
                    If DirectCast(objControl, AdvDateTimePicker).LabelFont.Size <> TestTargetFont - 2 Then
                        DirectCast(objControl, AdvDateTimePicker).LabelFont = New System.Drawing.Font(DirectCast(objControl, AdvDateTimePicker).LabelFont.Name, TestTargetFont - 2, DirectCast(objControl, AdvDateTimePicker).LabelFont.Style)
                    End If

                    ' Called after the font changes so the picker re-lays out its parts at the new
                    ' size.
                    DirectCast(objControl, AdvDateTimePicker).ValidateLayout()
                Else
                    ' Same floored ratio as the picker branch; a 10-point control with ratio 2.3
                    ' gives 20, which is then capped to 16 by default.
                    Dim TestTargetFont As Single = Single.Parse((objControl.Font.Size * Int(g_FontRatio)).ToString)

                    'To avoid unnecesary font shrinking:
                    If objControl.Font.Size < TestTargetFont Then
                        If TestTargetFont > preferredFontSize Then TestTargetFont = preferredFontSize
                        If objControl.Font.Size <> TestTargetFont Then
                            objControl.Font = New System.Drawing.Font(objControl.Font.Name, TestTargetFont, objControl.Font.Style)
                        End If
                    End If

                End If

                ' Panel children are resized directly; for a TabControl the children of each tab
                ' page are resized, not the pages themselves.
                If TypeOf objControl Is Panel Then
                    For Each objTabControl As Control In objControl.Controls
                        ResizeControl(objTabControl, preferredFontSize)
                    Next
                ElseIf TypeOf objControl Is TabControl Then
                    For Each objTabPage As Control In objControl.Controls
                        For Each objTabControl As Control In objTabPage.Controls
                            ResizeControl(objTabControl, preferredFontSize)
                        Next
                    Next
                End If

                ' Text-entry and list controls then get the fixed manual size whenever it differs
                ' from preferredFontSize, overriding any font set above.
                Dim manualSize As Single = g_ManualTexBoxSize
                If TypeOf objControl Is TextBox Then
                    If Not g_ManualTexBoxSize = preferredFontSize Then DirectCast(objControl, TextBox).Font = New System.Drawing.Font(objControl.Font.Name, manualSize, objControl.Font.Style)
                ElseIf TypeOf objControl Is ComboBox Then
                    If Not g_ManualTexBoxSize = preferredFontSize Then DirectCast(objControl, ComboBox).Font = New System.Drawing.Font(objControl.Font.Name, manualSize, objControl.Font.Style)
                ElseIf TypeOf objControl Is NumericUpDown Then
                    If Not g_ManualTexBoxSize = preferredFontSize Then DirectCast(objControl, NumericUpDown).Font = New System.Drawing.Font(objControl.Font.Name, manualSize, objControl.Font.Style)
                ElseIf TypeOf objControl Is ListBox Then
                    If Not g_ManualTexBoxSize = preferredFontSize Then DirectCast(objControl, ListBox).Font = New System.Drawing.Font(objControl.Font.Name, manualSize, objControl.Font.Style)
                ElseIf TypeOf objControl Is ListView Then
                    If Not g_ManualTexBoxSize = preferredFontSize Then DirectCast(objControl, ListView).Font = New System.Drawing.Font(objControl.Font.Name, manualSize, objControl.Font.Style)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Anchors only the form's direct children to the top edge, replacing all other anchor sides;
    ''' nested controls keep their anchors.
    ''' </summary>
    Public Sub RestoreAnchor(TargetForm As Form)
        Try
            For Each objControl As Control In TargetForm.Controls
                If objControl.GetType().ToString() <> "System.Windows.Forms.Timer" AndAlso objControl.GetType().ToString() <> "System.IO.Ports.SerialPort" Then
                    objControl.Anchor = AnchorStyles.Top
                End If
            Next
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Selection matches only when ItemToSelect parses to a positive integer; otherwise index 0
    ''' stays selected, which is the placeholder when one was added. Three-argument calls resolve to
    ''' this overload rather than the one with optional parameters.
    ''' </summary>
    Public Sub FillStatusCombo(ComboBox As ComboBox, ItemToSelect As String, AddEmptyItem As Boolean)
        Try
            ComboBox.Items.Clear()
            ComboBox.DropDownStyle = ComboBoxStyle.DropDownList

            Dim lIndex As Long = 0

            Dim objStatus As BDStatus
            Dim i As Integer

            If AddEmptyItem Then
                ' Key -1 marks the no-selection entry and cannot collide with a real StatusSys.
                objStatus = New BDStatus(-1, "[None Selected]")
                ComboBox.Items.Add(objStatus)
            End If

            objStatus = Nothing

            ' The shared cache is loaded lazily, only when empty; a loaded cache is reused as is.
            If colAvailableStatuses.Count = 0 Then LoadAvailableStatuses(Nothing)

            ' The cache is indexed from 1 to Count.
            For i = 1 To colAvailableStatuses.Count

                objStatus = colAvailableStatuses(i)
                ComboBox.Items.Add(objStatus)

                Dim iStatusSys As Integer
                If Not String.IsNullOrWhiteSpace(ItemToSelect) AndAlso Integer.TryParse(ItemToSelect, iStatusSys) AndAlso iStatusSys > 0 Then

                    If objStatus.StatusSys.ToString() = ItemToSelect Then
                        ' Item positions include the placeholder, so Count - 1 is the index of the
                        ' item just added.
                        lIndex = ComboBox.Items.Count - 1
                    End If
                End If

                objStatus = Nothing

            Next

            ' SelectedIndex is set only when there are items, because index 0 on an empty box
            ' would throw.
            If ComboBox.Items.Count > 0 Then
                ComboBox.SelectedIndex = lIndex
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the full overload with no admin entries and no preloaded data set.
    ''' </summary>
    Public Sub FillLocationCombo(ComboBox As ComboBox, ItemToSelect As String, AddEmptyItem As Boolean)
        FillLocationCombo(ComboBox, ItemToSelect, AddEmptyItem, False)
    End Sub

    ''' <summary>
    ''' Location placeholders use reserved keys: -1 for no selection, -2 and -3 for the two admin
    ''' entries, so real locations must have other keys. ItemToSelect is compared with the key's
    ''' string form, so "-2" selects the first admin entry.
    ''' </summary>
    Public Sub FillLocationCombo(ComboBox As ComboBox, ItemToSelect As String, AddEmptyItem As Boolean, AddAdminItem As Boolean, Optional dsLocations As DataSet = Nothing)
        Try
            Dim objLocation As New Location
            ComboBox.Items.Clear()
            ComboBox.DropDownStyle = ComboBoxStyle.DropDownList

            Dim lIndex As Long = 0

            Dim i As Integer

            If AddEmptyItem Then
                objLocation.LocationSys = -1
                objLocation.LocationName = "[None Selected]"
                ComboBox.Items.Add(objLocation)
            End If

            If AddAdminItem Then
                objLocation = New Location
                objLocation.LocationSys = -2
                objLocation.LocationName = "<Contacts Location>"
                ComboBox.Items.Add(objLocation)

                objLocation = New Location
                objLocation.LocationSys = -3
                objLocation.LocationName = "<Contacts Status Location>"
                ComboBox.Items.Add(objLocation)
            End If

            objLocation = Nothing

            ' dsLocations is passed to the loader only when the cache is empty; with a filled
            ' cache it is ignored.
            If colAvailableLocations.Count = 0 Then LoadAvailableLocations(dsLocations)

            For i = 1 To colAvailableLocations.Count

                objLocation = colAvailableLocations(i)
                ComboBox.Items.Add(objLocation)

                ' Plain string comparison; a later duplicate key would overwrite lIndex, so the
                ' last match wins.
                If objLocation.LocationSys.ToString() = ItemToSelect Then
                    lIndex = ComboBox.Items.Count - 1
                End If

                objLocation = Nothing

            Next

            If ComboBox.Items.Count > 0 Then
                ComboBox.SelectedIndex = lIndex
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The resource key is matched as an integer; when none matches, index 0 selects the -1
    ''' placeholder added first.
    ''' </summary>
    Public Sub FillResourcesCombo(ComboBox As ComboBox, ItemToSelectResourceSys As Integer, AddEmptyItem As Boolean, Optional dsResources As DataSet = Nothing)
        Try
            ComboBox.Items.Clear()
            ComboBox.DropDownStyle = ComboBoxStyle.DropDownList
            Dim lIndex As Long = 0
            ComboBox.Items.Add(New BDResource(-1, "[None Selected]"))

            ' Loaded from dsResources only when the shared resource cache is empty.
            If colAvailableResources.Count = 0 Then LoadAvailableResources(dsResources)

            For Each objGroup As BDResource In colAvailableResources

                ComboBox.Items.Add(objGroup)

                If objGroup.ResourceSys = ItemToSelectResourceSys Then
                    lIndex = ComboBox.Items.Count - 1
                End If
            Next

            If ComboBox.Items.Count > 0 Then
                ComboBox.SelectedIndex = lIndex
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' emptyItemName lets callers relabel the -1 entry, for example to an "all groups" wording.
    ''' </summary>
    Public Sub FillGroupCombo(ComboBox As ComboBox, ItemToSelect As String, AddEmptyItem As Boolean, Optional emptyItemName As String = "[None Selected]", Optional dsGroups As DataSet = Nothing)
        Try
            Dim objGroup As New Group
            ComboBox.Items.Clear()
            ComboBox.DropDownStyle = ComboBoxStyle.DropDownList

            Dim lIndex As Long = 0

            Dim i As Integer

            If AddEmptyItem Then
                objGroup.GroupSys = -1
                objGroup.GroupName = emptyItemName
                ComboBox.Items.Add(objGroup)
            End If

            objGroup = Nothing

            ' Same lazy cache rule as the other combos; dsGroups is used only on first load.
            If colAvailableGroups.Count = 0 Then LoadAvailableGroups(dsGroups)

            For i = 1 To colAvailableGroups.Count

                objGroup = colAvailableGroups(i)
                ComboBox.Items.Add(objGroup)

                If objGroup.GroupSys.ToString() = ItemToSelect Then
                    lIndex = ComboBox.Items.Count - 1
                End If

                objGroup = Nothing

            Next

            If ComboBox.Items.Count > 0 Then
                ComboBox.SelectedIndex = lIndex
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Unlike the three-argument overload, ItemToSelect is compared as a string without requiring a
    ''' positive integer, and the placeholder label and source data set can be supplied.
    ''' </summary>
    Public Sub FillStatusCombo(ComboBox As ComboBox, ItemToSelect As String, AddEmptyItem As Boolean, Optional emptyItemName As String = "[None Selected]", Optional dsStatuses As DataSet = Nothing)
        Try
            Dim objStatus As New BDStatus
            ComboBox.Items.Clear()
            ComboBox.DropDownStyle = ComboBoxStyle.DropDownList

            Dim lIndex As Long = 0

            Dim i As Integer

            If AddEmptyItem Then
                objStatus = New BDStatus(-1, emptyItemName)
                ComboBox.Items.Add(objStatus)
            End If

            objStatus = Nothing

            If colAvailableStatuses.Count = 0 Then LoadAvailableStatuses(dsStatuses)

            For i = 1 To colAvailableStatuses.Count

                objStatus = colAvailableStatuses(i)
                ComboBox.Items.Add(objStatus)

                If objStatus.StatusSys.ToString() = ItemToSelect Then
                    lIndex = ComboBox.Items.Count - 1
                End If

                objStatus = Nothing

            Next

            If ComboBox.Items.Count > 0 Then
                ComboBox.SelectedIndex = lIndex
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Queries the server on every call rather than caching; columns come from the first result
    ''' table, using its ColumnSys and ColumnDisplayName fields.
    ''' </summary>
    Public Sub FillColumnsCombo(ComboBox As ComboBox, ItemToSelect As String, AddEmptyItem As Boolean, GuestsOnly As String)
        Try
            Dim objColumn As New Column
            ComboBox.Items.Clear()
            ComboBox.DropDownStyle = ComboBoxStyle.DropDownList

            Dim lIndex As Long = 0

            Dim i As Integer

            If AddEmptyItem Then
                objColumn.ColumnSys = -1
                objColumn.ColumnName = "[None Selected]"
                ComboBox.Items.Add(objColumn)
            End If

            objColumn = Nothing

            Dim dsColumns As New DataSet
            Const colCmd As String = "EXEC eb_Columns_GetList @GuestsOnly = {0}"
            ' A null GuestsOnly becomes an empty string, so it is sent as '' rather than SQL NULL.
            Dim guestsOnlyValue As String = If(GuestsOnly, String.Empty)
            ' The text "NULL" in any case is passed unquoted as SQL NULL; any other value is
            ' quoted with apostrophes doubled, so O'Neil becomes 'O''Neil'.
            If Not String.Equals(guestsOnlyValue, "NULL", StringComparison.OrdinalIgnoreCase) Then guestsOnlyValue = "'" & guestsOnlyValue.Replace("'", "''") & "'"
            Dim sqlCmd As String = String.Format(colCmd, guestsOnlyValue)

            dsColumns = o.DataAccess.LoadSQLFromWeb(sqlCmd)

            ' An empty or missing result leaves only the optional placeholder, which index 0 then
            ' selects.
            If dsColumns.Tables.Count > 0 AndAlso dsColumns.Tables(0).Rows.Count >= 1 Then

                For i = 0 To dsColumns.Tables(0).Rows.Count - 1

                    objColumn = New Column

                    ' DBOLong and DBOStr convert the raw column values before they are stored on
                    ' the Column.
                    objColumn.ColumnSys = o.DataAccess.DBOLong(dsColumns.Tables(0).Rows(i)("ColumnSys"))
                    objColumn.ColumnName = o.DataAccess.DBOStr(dsColumns.Tables(0).Rows(i)("ColumnDisplayName"))
                    ComboBox.Items.Add(objColumn)

                    If objColumn.ColumnSys.ToString() = ItemToSelect Then
                        lIndex = ComboBox.Items.Count - 1
                    End If

                    objColumn = Nothing

                Next
            End If


            If ComboBox.Items.Count > 0 Then
                ComboBox.SelectedIndex = lIndex
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Either list may be supplied to avoid server calls; a fetched column list is sorted by name,
    ''' while a supplied one keeps its order. Columns are shown only when IsVisibleInKioskView
    ''' accepts them against the format list, and with GuestsOnly only those flagged ForGuests.
    ''' </summary>
    Public Sub FillCustomColumnsCombo(ComboBox As ComboBox, ItemToSelect As String, AddEmptyItem As Boolean, GuestsOnly As Boolean, Optional customColumnsList As List(Of BDCustomColumns) = Nothing, Optional dataTypeFormatList As List(Of BDDataTypeFormats) = Nothing)
        Try
            Dim objCustomColumn As New BDCustomColumns
            If customColumnsList Is Nothing Then
                ' Fetches the organisation's columns for g_OrganizationSys and turns the data set
                ' into typed objects.
                customColumnsList = DAEIOBoard.DABoard.StaticListFromDataSet(Of BDCustomColumns)(daBoard.SearchCustomColumns(Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, CInt(g_OrganizationSys), Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing))
                If customColumnsList IsNot Nothing Then customColumnsList.Sort(New BDCustomColumns.NameComparer())
            End If
            If dataTypeFormatList Is Nothing Then
                dataTypeFormatList = DAEIOBoard.DABoard.StaticListFromDataSet(Of BDDataTypeFormats)(daBoard.GetDataTypeFormats(Nothing))
            End If

            ComboBox.Items.Clear()
            ComboBox.DropDownStyle = ComboBoxStyle.DropDownList

            Dim lIndex As Long = 0

            If AddEmptyItem Then
                objCustomColumn.CustomColumnSys = -1
                objCustomColumn.ColumnName = "[None Selected]"
                ComboBox.Items.Add(objCustomColumn)
            End If

            If customColumnsList IsNot Nothing Then
                ' The loop reuses the placeholder variable; the placeholder is already in the box,
                ' so reassigning the variable does not affect it.
                For Each objCustomColumn In customColumnsList
                    ' With GuestsOnly False every visible column passes; with True a column must
                    ' also be flagged ForGuests.
                    If objCustomColumn.IsVisibleInKioskView(dataTypeFormatList) AndAlso (Not GuestsOnly OrElse objCustomColumn.ForGuests) Then
                        ComboBox.Items.Add(objCustomColumn)
                        If objCustomColumn.CustomColumnSys.ToString() = ItemToSelect Then
                            lIndex = ComboBox.Items.Count - 1
                        End If
                    End If
                Next
            End If

            If ComboBox.Items.Count > 0 Then
                ComboBox.SelectedIndex = lIndex
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the communication device combos and optionally adds the new port item
    ''' </summary>
    Public Sub FillCommDevicesCombo(cboDeviceName As ComboBox, cboDeviceType As ComboBox, cboPort As ComboBox, AddNewItem As Boolean, Optional dsComDevices As DataSet = Nothing)
        ' -1 clears the selection, so none of the three boxes ends with an item selected.
        Dim lIndex As Short = -1
        Try
            cboDeviceName.Items.Clear()
            cboDeviceType.Items.Clear()
            cboPort.Items.Clear()

            ' The prompt text is the only item added; the type and port boxes are left empty.
            If AddNewItem Then
                Dim NewComPortText As String = "Modify an Existing Com Port or Add a New One"
                cboDeviceName.Items.Add(NewComPortText)
            End If

            cboDeviceName.SelectedIndex = lIndex
            cboDeviceType.SelectedIndex = lIndex
            cboPort.SelectedIndex = lIndex

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lists relay devices once per IOTDeviceSys and selects the requested one, also loading its
    ''' terminal number into NumUpDown. BeginUpdate is paired with EndUpdate in Finally, so drawing
    ''' resumes even after an exception.
    ''' </summary>
    Public Sub FilliotDevicesCombo(ComboBox As ComboBox, NumUpDown As NumericUpDown, ItemToSelectDeviceSys As Integer, AddEmptyItem As Boolean, lstRelayDevices As List(Of BDIOTDevice))
        Try
            Dim i As Long = 0
            ComboBox.BeginUpdate()
            ComboBox.Items.Clear()
            ' Cleared so the box works from its own Items list instead of a bound source.
            ComboBox.DataSource = Nothing
            ComboBox.DropDownStyle = ComboBoxStyle.DropDownList

            'load default value
            If AddEmptyItem Then
                Dim objIOTDevice As New BDIOTDevice With {
                        .IOTDeviceSys = -1,
                        .IOTDeviceName = GlobalMessages.GetText(GlobalMessages.LabelMessages.RelayOptionNone)
                    }
                ComboBox.Items.Add(objIOTDevice)
                objIOTDevice = Nothing
                ComboBox.SelectedItem = objIOTDevice
            End If

            If lstRelayDevices IsNot Nothing AndAlso lstRelayDevices.Count > 0 Then
                ' GroupBy keeps the first device for each IOTDeviceSys, so duplicate entries show
                ' once.
                ComboBox.Items.AddRange(lstRelayDevices.GroupBy(Function(d) d.IOTDeviceSys).Select(Function(g) g.First).ToArray())
                Dim devSelect = BDIOTDevice.SelectByDeviceSys(lstRelayDevices, ItemToSelectDeviceSys)
                If devSelect IsNot Nothing Then
                    ' IndexOf returns -1 when the returned object is not among the added items,
                    ' and the Math.Max below turns that into index 0.
                    i = ComboBox.Items.IndexOf(devSelect)
                    If devSelect?.Terminal IsNot Nothing Then
                        ' Terminal is text parsed as a decimal and raised to at least 1; a
                        ' non-numeric value throws and the Catch logs it.
                        NumUpDown.Value = Math.Max(Decimal.Parse(devSelect.Terminal), 1)
                    Else
                        NumUpDown.Value = 1
                    End If
                End If
            End If

            ' Index 0 is the placeholder when one was added; with no items at all this assignment
            ' throws and the Catch logs it.
            ComboBox.SelectedIndex = Math.Max(i, 0)

        Catch ex As Exception
            Log.WriteLine(ex)
        Finally
            ComboBox.EndUpdate()
        End Try
    End Sub


    ''' <summary>Fills the user integrations combo.</summary>
    ''' <param name="comboBox">Combobox control.</param>
    ''' <param name="selectedIntegrationID">ID of the integration to select.</param>
    ''' <param name="addEmptyItem">Add empty (no selection) item.</param>
    ''' <param name="dsIntegrations">Available integrations.</param>
    Public Sub FillUserIntegrationsCombo(comboBox As ComboBox, selectedIntegrationID As String, addEmptyItem As Boolean, dsIntegrations As DataSet)
        ' Rebuilds the box from the first table of dsIntegrations, selecting the row whose
        ' IntegrationID equals selectedIntegrationID, or index 0 otherwise.
        Try
            comboBox.Items.Clear()
            comboBox.DataSource = Nothing
            comboBox.DropDownStyle = ComboBoxStyle.DropDownList
            Dim selectedIndex As Long = 0

            If addEmptyItem Then
                ' An empty IntegrationID marks the no-integration entry, so passing "" selects it.
                Dim userIntegration As New RelayFormApp.UserIntegration With {
                        .IntegrationID = "",
                        .IntegrationName = "[No Access Integration Selected]"
                    }
                comboBox.Items.Add(userIntegration)
            End If

            If dsIntegrations IsNot Nothing Then

                If dsIntegrations.Tables.Count > 0 AndAlso dsIntegrations.Tables(0).Rows.Count > 0 Then

                    For Each dr As DataRow In dsIntegrations.Tables(0).Rows
                        ' Row values are converted implicitly to the item's properties; a DBNull
                        ' in these columns makes the conversion throw, and the Catch ends the
                        ' fill.
                        Dim userIntegration As New RelayFormApp.UserIntegration With {
                                .IntegrationID = dr("IntegrationID"),
                                .IntegrationName = dr("IntegrationName")
                            }
                        comboBox.Items.Add(userIntegration)

                        If selectedIntegrationID = userIntegration.IntegrationID Then
                            selectedIndex = comboBox.Items.Count - 1
                        End If
                    Next
                End If
            End If

            ' Set even when the box is empty, in which case it throws and the Catch logs it.
            comboBox.SelectedIndex = selectedIndex
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary> Loads possible <paramref name="combo"/> data source with a list of available DevExpress print templates / URIs. </summary>
    ''' <param name="combo"> An output ComboBox whose (Data)Source will be configured. </param>
    ''' <param name="templateList"> [optional, output] List of available templates including DevEx templates. </param>
    ''' <param name="selectedTemplateName"> The name of the template to be selected if any; [optional] </param>
    ''' <param name="AddEmptyItem"> Add empty (no selection). </param>
    Public Shared Sub LoadDevExpressPrintTemplates(
         ByRef combo As ComboBox, Optional ByRef templateList As List(Of BDTemplate) = Nothing,
         Optional selectedTemplateName As String = "", Optional AddEmptyItem As Boolean = True)
        ' templateList is ByRef, so a list fetched here is handed back to the caller for reuse.
        Try
            If templateList Is Nothing OrElse templateList.Count < 1 Then
                templateList = frmGuestLabelPrinting.GetUrlsCore()
            End If
            If combo IsNot Nothing Then
                ' A bound box must be unbound before Items can be cleared or added to.
                If combo.DataSource IsNot Nothing Then
                    combo.DataSource = Nothing
                    combo.Items.Clear()
                End If
                ' The placeholder is added only to an empty, unbound box, with key -1 and empty
                ' template bytes.
                If AddEmptyItem AndAlso combo.Items.Count < 1 Then
                    Dim tmpName As String = GlobalMessages.GetText(GlobalMessages.LabelMessages.PrintingTemplateNamePlaceholder)
                    Dim tempItem As New BDTemplate With {
                            .PrintTemplateSys = -1,
                            .Name = tmpName,
                            .TemplateData = New Byte() {}
                        }
                    combo.Items.Add(tempItem)
                End If
                If templateList.Count > 0 Then
                    ' Binding replaces the displayed items with the template list, and Find
                    ' returns Nothing when no name matches selectedTemplateName.
                    combo.DataSource = templateList
                    combo.SelectedItem = templateList.Find(Function(obj) obj.Name = selectedTemplateName)
                End If
                combo.DisplayMember = "Name"
                combo.ValueMember = "PrintTemplateSys"
                ' Clamps a -1 selection, from no match or no binding, to the first entry.
                combo.SelectedIndex = Math.Max(0, combo.SelectedIndex)
                combo.Invalidate(True)
            End If
        Catch ex As Exception
            Log.WriteLine(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the computer clock through the VB TimeOfDay property, using hour, minute and second of
    ''' the argument only; the date is untouched. It returns True whenever the assignment does not
    ''' throw, and an exception propagates to the caller.
    ''' </summary>
    Public Shared Function SetLocalTime(ByRef time As DateTime) As Boolean
        ' Parts are not zero-padded, so 9:05:07 is written as "9:5:7".
        TimeOfDay = time.Hour.ToString() & ":" & time.Minute.ToString() & ":" & time.Second.ToString()
        Return True
    End Function

#End Region

#Region " Custom Logos "
    ''' <summary>
    ''' Load custom background logos from server only if user set them up using Local Settings form, otherwise use default images
    ''' </summary>
    Public Shared Sub LoadCustomLogos()
        ' Old images are disposed before replacement to release their GDI resources.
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

    ''' <summary>
    ''' Looks beside the executing assembly for logoName with each extension in the listed order,
    ''' returning the first file that loads; with both Logo.gif and Logo.png present the GIF wins. A
    ''' file that fails to load is skipped and the next extension tried.
    ''' </summary>
    Public Shared Function SearchImages(logoName As String) As Image
        Dim executingAssemblyFileInfo As New FileInfo(Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase.Replace("file:///", String.Empty))
        For Each imgExt As String In {".gif", ".bmp", ".jpg", ".png", ".ico", ".jpeg"}
            Dim strFilePath As String = Path.Combine(executingAssemblyFileInfo.DirectoryName, logoName & imgExt)
            If File.Exists(strFilePath) Then
                Dim img As Image = LoadImage(strFilePath)
                If img IsNot Nothing Then
                    Return img
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Safely loads an image from file.
    ''' </summary>
    ''' <param name="filename">Name of the file to load image.</param>
    ''' <returns><see cref="Image"/> if image creation was successful, Nothing if fail to create image.</returns>
    Public Shared Function LoadImage(filename As String) As Image
        ' Image.FromFile keeps the file locked until the image is disposed; use
        ' LoadImageAndReleaseHandle when the file must stay free.
        If String.IsNullOrEmpty(filename) Then Return Nothing
        Try
            Return Image.FromFile(filename)
        Catch ex As Exception
            Log.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Safely loads an image from file into memory so the file handle is released.
    ''' </summary>
    ''' <param name="filename">Name of the file to load image.</param>
    ''' <returns><see cref="Image"/> if image creation was successful, Nothing if fail to create image.</returns>
    Public Shared Function LoadImageAndReleaseHandle(filename As String) As Image
        ' Copies the whole file into memory and builds the image from that copy, so the file is
        ' closed as soon as the bytes are read.
        If String.IsNullOrEmpty(filename) Then Return Nothing
        Try
            Dim stream As MemoryStream = New MemoryStream()
            Try
                ' FileShare.ReadWrite lets the file be read even while another process has it open
                ' for writing.
                Using fs As BinaryReader = New BinaryReader(File.Open(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                    stream.Write(fs.ReadBytes(fs.BaseStream.Length), 0, fs.BaseStream.Length)
                    ' Rewound so Image.FromStream reads from the first byte.
                    stream.Position = 0
                End Using
                Return Image.FromStream(stream)
            Finally
                ' Only the local reference is cleared; the stream is not disposed, and GDI+ needs
                ' it open for as long as the image is used.
                stream = Nothing
            End Try
        Catch ex As Exception
            Log.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps the image's raw format to a short name, returning unknownExt for a null image or an
    ''' unlisted format.
    ''' </summary>
    Public Shared Function GetImageExtension(img As Image, Optional unknownExt As String = "") As String
        If img Is Nothing Then Return unknownExt
        Select Case img.RawFormat.Guid
            Case Imaging.ImageFormat.Bmp.Guid : Return "Bmp"
            Case Imaging.ImageFormat.Emf.Guid : Return "Emf"
            Case Imaging.ImageFormat.Exif.Guid : Return "Exif"
            Case Imaging.ImageFormat.Gif.Guid : Return "Gif"
            Case Imaging.ImageFormat.Icon.Guid : Return "Icon"
            Case Imaging.ImageFormat.Jpeg.Guid : Return "Jpeg"
            ' Bitmaps created in memory report MemoryBmp and are named "Bmp" like file bitmaps.
            Case Imaging.ImageFormat.MemoryBmp.Guid : Return "Bmp"
            Case Imaging.ImageFormat.Png.Guid : Return "Png"
            Case Imaging.ImageFormat.Tiff.Guid : Return "Tiff"
            Case Imaging.ImageFormat.Wmf.Guid : Return "Wmf"
            Case Else : Return unknownExt
        End Select
    End Function

    ''' <summary>
    ''' Returns a new Bitmap at the computed size; the source image is not disposed, so the caller
    ''' owns both images.
    ''' </summary>
    Public Shared Function ResizeImage(img As Image, resizeMode As ResizeImageModes, newWidth As Integer, newHeight As Integer) As Image
        If img Is Nothing Then Return Nothing
        Return New Bitmap(img, CalculateSize(img.Size, resizeMode, newWidth, newHeight))
    End Function

    ''' <summary>
    ''' Zoom fits inside the box keeping the aspect ratio, Stretch uses the box exactly, and any
    ''' other mode keeps the current size.
    ''' </summary>
    Public Shared Function CalculateSize(currentSize As Size, resizeMode As ResizeImageModes, newWidth As Integer, newHeight As Integer) As Size
        Select Case resizeMode
            Case ResizeImageModes.Zoom
                ' The smaller ratio decides the fit; 400x200 into 100x100 gives min(0.25, 0.5) =
                ' 0.25 and so 100x50.
                Dim ratio As Double = Math.Min((newWidth * 1.0) / currentSize.Width, (newHeight * 1.0) / currentSize.Height)
                ' CInt rounds to the nearest integer with halves going to the even value, so 12.5
                ' becomes 12.
                newWidth = CInt(currentSize.Width * ratio)
                newHeight = CInt(currentSize.Height * ratio)
                Return New Size(newWidth, newHeight)
            Case ResizeImageModes.Stretch
                Return New Size(newWidth, newHeight)
            Case Else
                Return New Size(currentSize.Width, currentSize.Height)
        End Select
    End Function

#End Region

    ''' <summary>
    ''' Sets the form font, then makes labels, toggles and radio buttons transparent among the
    ''' form's direct children. For forms whose name starts with "frmAd", each other direct child is
    ''' also searched with Descendants and the matching controls inside it are made transparent.
    ''' </summary>
    Public Sub SetControlsTransparent(ByRef frm As System.Windows.Forms.Form)
        frm.Font = New Font("Muli", 9, FontStyle.Regular)
        For Each c As Control In frm.Controls
            If TypeOf (c) Is Label Then
                c.BackColor = Color.Transparent
            ElseIf TypeOf (c) Is YesNoToggle Then
                c.BackColor = Color.Transparent
            ElseIf TypeOf (c) Is RadioButton Then
                c.BackColor = Color.Transparent
            ElseIf frm.Name.StartsWith("frmAd") Then

                For Each d In c.Descendants(Of Label)()
                    d.BackColor = Color.Transparent
                Next
                For Each d In c.Descendants(Of YesNoToggle)()
                    d.BackColor = Color.Transparent
                Next
                For Each d In c.Descendants(Of RadioButton)()
                    d.BackColor = Color.Transparent
                Next

            End If
        Next
    End Sub

End Class
