' Backs the admin form's serial-port setup and ID document scanner image settings.
' LoadCommsSettings fills the four port combo boxes and reader-type radio groups from the global
' settings. The four SelectedIndexChanged handlers call CheckPortExistance so that no two slots
' hold the same port. SaveCommsSettings writes the choices back to the globals and the registry,
' then reinitialises the main screen's ports. The scanner section copies three image-setting
' objects (cropped, front, back) into toggles, writes toggle changes back into those objects, and
' serializes them to a single registry value.
Imports System.Windows.Forms.VisualStyles
Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports Newtonsoft.Json
Imports Sytaria.IDCheck
Imports TemperatureServiceHost
Imports temphumidityserviceObj = TemperatureServiceHost.TemperatureServiceObj
Imports EbLockpanelSupportLibrary
Imports Microsoft.Win32
Imports PrintingLabels

Partial Public Class frmAdmin

    Inherits frmBase

#Region "Global Declarations"

#Region "Tab 1 - Setup"

    ' Was comms settings tab loaded before?
    Private commsSettingsLoaded As Boolean = False

    ' place holder to show Select Comm Port value
    Private placeholder As String = GlobalMessages.GetText(GlobalMessages.LabelMessages.CommPortOptionNone)

#End Region

#Region "Tab 5 - Lock and Door Sensor"

    ' Was door tab loaded before?
    Private doorSettingsLoaded As Boolean = False

    ' Which lock system user has clicked to edit?
    Private CurrentViewSys As Integer = -1

#End Region

#Region "Tab 7 - Visitor Questions"

    ' Check to see if changes need to be saved
    Private adminChanged As Boolean = False

    ' List of questions
    Private Questions As New List(Of DAEIOBoard.BasicData.BDQuestion)

    ' Which question profile mode
    Private mQuestionProfileMode As QuestionProfileMode = QuestionProfileMode.NORMAL
#End Region

#Region "Tab 23 Buttons and Labels Printing"

    ' was label printing tab loaded before?
    Private blnTabLabelPrintingLoaded As Boolean = False

#End Region

#Region "Flag for 6 tabs that require each form to close before user can leave"

    ''' <summary>
    ''' Per-tab "loaded" flags start False and are not read or written elsewhere in this file.
    ''' </summary>
    Private blnTabGuestQuestionsLoaded As Boolean = False
    Private blnTabGuestsLoaded As Boolean = False
    Private blnTabReturnButtonsLoaded As Boolean = False
    Private blnTabStatusButtonsLoaded As Boolean = False
    Private blnTabViewsLoaded As Boolean = False

#End Region

#Region "Tab 21 Button and Label Customization Tab"
    ''' <summary>
    ''' Pending-save flags for the customization tab; all start False and are not used in this file.
    ''' </summary>
    Private saveStatusButtonsOrder As Boolean = False
    Private saveReturningButtonsOrder As Boolean = False
    Private saveGuestQuestionsOrder As Boolean = False
    Private saveGuestAlertOverrideSettings As Boolean = False
    Private saveCustomizationSettings As Boolean = False
    Private m_PrintingLabel As New PrintingLabel
    Private m_emptyCustomColumn As New BDCustomColumns
    'Seach and Filter Variable
    Private searchFilterBackgrounds As String = Nothing
    ''' <summary>
    ''' Search filter texts start as Nothing, meaning no filter has been entered.
    ''' </summary>
    Private searchFilterLabels As String = Nothing
    Private searchFilterButtons As String = Nothing
    Private searchFilterTextBoxes As String = Nothing
    Private searchFilterCustomControls As String = Nothing
    Private searchFilterPopups As String = Nothing
    Private loadTabSettingsAgain As Boolean = False
    Private documentScannerTapLoadedBefore As Boolean
    Private guestHereToSeeProfilesWereLoaded As Boolean = False
#End Region

    ''' <summary>
    ''' Template list starts empty; this file neither fills nor reads it.
    ''' </summary>
    Private PrintTemplates As New List(Of BDTemplate)

#End Region

#Region "Basic"


#End Region

#Region "Load"

#Region "Dispose"

#End Region

#End Region

#Region "Accessors"

#End Region

#Region "Constructors"

    ''' <summary>
    ''' InitializeComponent must run first, because every load method and handler below reads
    ''' designer-created controls such as cboPorts1 to cboPorts4.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Methods"

#Region "Public"

#Region "Tab 1 - Setup"

#Region "Tab 2 - Appearance"

#End Region

#Region "Tab 5 - Door Lock and Sensor"


#End Region


#End Region

#Region "WEBPage"
#Region "Web Server Configuration"
#Region "UPS"


#End Region
#End Region

#Region "Guest Register Tab"

#Region "Tab 13 - Building"

#End Region

#Region "Tab 14 - Category"

#End Region

#End Region

#Region "Tab 14 Guest Category"

#Region "Tab 19 Guest (Here to see Profile)"
#End Region

#End Region

#End Region

#End Region

#Region "Private"

#Region "Tab 1 - Setup"

    ''' <summary>
    ''' Load existing comm ports onto Setup tab
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadCommsSettings()
        ' Get comm port defaults
        placeholder = GlobalMessages.GetText(GlobalMessages.LabelMessages.CommPortOptionNone)

        ' With no serial ports present, an empty combo gets only the placeholder, and a combo that
        ' already has items keeps them unchanged.
        If My.Computer.Ports.SerialPortNames.Count = 0 Then
            If cboPorts1.Items.Count = 0 Then
                cboPorts1.Items.Add(placeholder)
                cboPorts1.SelectedIndex = 0
            End If
            If cboPorts2.Items.Count = 0 Then
                cboPorts2.Items.Add(placeholder)
                cboPorts2.SelectedIndex = 0
            End If
            If cboPorts3.Items.Count = 0 Then
                cboPorts3.Items.Add(placeholder)
                cboPorts3.SelectedIndex = 0
            End If
            If cboPorts4.Items.Count = 0 Then
                cboPorts4.Items.Add(placeholder)
                cboPorts4.SelectedIndex = 0
            End If
        Else
            ' With ports present, each combo is rebuilt from scratch: the placeholder first, then
            ' every port name in the order SerialPortNames returns. Repeated loads therefore never
            ' duplicate entries.
            cboPorts1.Items.Clear()
            cboPorts1.Items.Add(placeholder)
            cboPorts2.Items.Clear()
            cboPorts2.Items.Add(placeholder)
            cboPorts3.Items.Clear()
            cboPorts3.Items.Add(placeholder)
            cboPorts4.Items.Clear()
            cboPorts4.Items.Add(placeholder)
            ' Add each available comm port
            For Each item As String In My.Computer.Ports.SerialPortNames
                ' All four combos get the same list, so any port can go in any slot, and the
                ' duplicate check in the handlers is what keeps the slots distinct.
                cboPorts1.Items.Add(item)
                cboPorts2.Items.Add(item)
                cboPorts3.Items.Add(item)
                cboPorts4.Items.Add(item)
            Next
        End If

        ' Set option of pre-selected comm ports
        If g_Com1Option = COMM_OPTION_NONE Then
            optCom1None.Checked = True
        ElseIf g_Com1Option = COMM_OPTION_MAGREADER Then
            optCom1MagneticStrip.Checked = True
        ElseIf g_Com1Option = COMM_OPTION_PCPROX Then
            optCom1PCProx.Checked = True
        ElseIf g_Com1Option = COMM_OPTION_HID Then
            optCom1HIDModule.Checked = True
        Else
            ' Any stored option other than the four known constants falls back to None. Ports 2 to
            ' 4 below use the same mapping.
            optCom1None.Checked = True
        End If

        If g_Com2Option = COMM_OPTION_NONE Then
            optCom2None.Checked = True
        ElseIf g_Com2Option = COMM_OPTION_MAGREADER Then
            optCom2MagneticStrip.Checked = True
        ElseIf g_Com2Option = COMM_OPTION_PCPROX Then
            optCom2PCProx.Checked = True
        ElseIf g_Com2Option = COMM_OPTION_HID Then
            optCom2HIDModule.Checked = True
        Else
            optCom2None.Checked = True
        End If

        If g_Com3Option = COMM_OPTION_NONE Then
            optCom3None.Checked = True
        ElseIf g_Com3Option = COMM_OPTION_MAGREADER Then
            optCom3MagneticStrip.Checked = True
        ElseIf g_Com3Option = COMM_OPTION_PCPROX Then
            optCom3PCProx.Checked = True
        ElseIf g_Com3Option = COMM_OPTION_HID Then
            optCom3HIDModule.Checked = True
        Else
            optCom3None.Checked = True
        End If

        If g_Com4Option = COMM_OPTION_NONE Then
            optCom4None.Checked = True
        ElseIf g_Com4Option = COMM_OPTION_MAGREADER Then
            optCom4MagneticStrip.Checked = True
        ElseIf g_Com4Option = COMM_OPTION_PCPROX Then
            optCom4PCProx.Checked = True
        ElseIf g_Com4Option = COMM_OPTION_HID Then
            optCom4HIDModule.Checked = True
        Else
            optCom4None.Checked = True
        End If

        ' Initialize Port Array
        MainScreenForm.InitializePorts(True)

        ' Assign previously saved values to combo boxes
        cboPorts1.Text = IIf(g_Com1Port = "", placeholder, g_Com1Port)
        ' An empty saved port name shows the placeholder. For example, g_Com2Port = "" displays
        ' the placeholder, while "COM3" displays COM3. These Text assignments can raise
        ' SelectedIndexChanged, but commsSettingsLoaded is still False here, so the duplicate
        ' check is skipped.
        cboPorts2.Text = IIf(g_Com2Port = "", placeholder, g_Com2Port)
        cboPorts3.Text = IIf(g_Com3Port = "", placeholder, g_Com3Port)
        cboPorts4.Text = IIf(g_Com4Port = "", placeholder, g_Com4Port)

        ' The other settings SaveCommsSettings writes
        chkAllowKeypadLogin.Checked = Not g_blnDisableKeypadLogin
        ' The checkbox is the inverse of the stored flag: it shows "allow" while the global holds
        ' "disable".
        chkQuickSignInOut.Checked = g_QuickSignInOut
        ' The stored delay is in milliseconds and the spinner shows seconds, clamped into the
        ' spinner's range. For example, 3000 ms shows as 3, and a value above Maximum shows as
        ' Maximum instead of raising an out-of-range error.
        nudQuickMessageDelay.Value = Math.Max(nudQuickMessageDelay.Minimum, Math.Min(nudQuickMessageDelay.Maximum, g_QuickMessageDelay / 1000))
        chkReaderDebugMode.Checked = g_blnReaderDebugMode
        chkSerialStripLeadingDigit.Checked = g_SerialStripLeadingDigit
        chkAssAuthToUnrecognizedCard.Checked = g_AssignAuthenticationToCard
        chkClearBadge.Checked = g_AllowClearBasge
        chkSendComToMuster.Checked = g_ForwardComDataToMustering
        ' Set last so that only selection changes made after loading run the duplicate-port check.
        commsSettingsLoaded = True
    End Sub

    ''' <summary>
    ''' Save all communcation settings to the registry
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveCommsSettings()

        ' This also turns off the duplicate-port check in the combo handlers. Within this file,
        ' only LoadCommsSettings sets the flag back to True.
        commsSettingsLoaded = False 'To prevent System Restart, when all the retry request is done
        ' Refreshed so the comparisons below use the same placeholder text the combos were filled
        ' with.
        placeholder = GlobalMessages.GetText(GlobalMessages.LabelMessages.CommPortOptionNone)

        ' Set com ports not selected to none
        If Not String.IsNullOrWhiteSpace(cboPorts1.Text) AndAlso cboPorts1.Text <> placeholder Then
            ' Only a real port name is stored. Choosing the placeholder closes the slot's port
            ' (InitializePorts no longer finds it by name), clears g_Com1Port and the Com1Port
            ' registry value and resets the option to 0. Blank text
            ' changes nothing at all. The same rule holds for ports 2 to 4.
            g_Com1Port = cboPorts1.Text
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Com1Port", g_Com1Port)
            ' The reader type is taken from the radio group only when a real port is chosen.
            ' Without a checked radio button it falls back to None.
            If optCom1None.Checked Then
                g_Com1Option = COMM_OPTION_NONE
            ElseIf optCom1MagneticStrip.Checked Then
                g_Com1Option = COMM_OPTION_MAGREADER
            ElseIf optCom1PCProx.Checked Then
                g_Com1Option = COMM_OPTION_PCPROX
            ElseIf optCom1HIDModule.Checked Then
                g_Com1Option = COMM_OPTION_HID
            Else
                g_Com1Option = COMM_OPTION_NONE
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Com1Option", g_Com1Option)
        ElseIf cboPorts1.Text = placeholder Then
            ' The port is closed only if the object exists and is open, so choosing the
            ' placeholder for an unused slot does not fail.
            If MainScreenForm.Com1 IsNot Nothing AndAlso MainScreenForm.Com1.IsOpen Then MainScreenForm.Com1.Close()
            g_Com1Port = ""
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Com1Port", g_Com1Port)
            g_Com1Option = COMM_OPTION_NONE
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Com1Option", g_Com1Option)
        End If

        ' Same three-way rule as slot 1: a real name is stored with its reader type, the
        ' placeholder clears the slot and closes its port, and blank text leaves everything
        ' unchanged.
        If Not String.IsNullOrWhiteSpace(cboPorts2.Text) AndAlso cboPorts2.Text <> placeholder Then
            g_Com2Port = cboPorts2.Text
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Com2Port", g_Com2Port)
            If optCom2None.Checked Then
                g_Com2Option = COMM_OPTION_NONE
            ElseIf optCom2MagneticStrip.Checked Then
                g_Com2Option = COMM_OPTION_MAGREADER
            ElseIf optCom2PCProx.Checked Then
                g_Com2Option = COMM_OPTION_PCPROX
            ElseIf optCom2HIDModule.Checked Then
                g_Com2Option = COMM_OPTION_HID
            Else
                g_Com2Option = COMM_OPTION_NONE
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Com2Option", g_Com2Option)
        ElseIf cboPorts2.Text = placeholder Then
            If MainScreenForm.Com2 IsNot Nothing AndAlso MainScreenForm.Com2.IsOpen Then MainScreenForm.Com2.Close()
            g_Com2Port = ""
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Com2Port", g_Com2Port)
            g_Com2Option = COMM_OPTION_NONE
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Com2Option", g_Com2Option)
        End If

        If Not String.IsNullOrWhiteSpace(cboPorts3.Text) AndAlso cboPorts3.Text <> placeholder Then
            g_Com3Port = cboPorts3.Text
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Com3Port", g_Com3Port)
            If optCom3None.Checked Then
                g_Com3Option = COMM_OPTION_NONE
            ElseIf optCom3MagneticStrip.Checked Then
                g_Com3Option = COMM_OPTION_MAGREADER
            ElseIf optCom3PCProx.Checked Then
                g_Com3Option = COMM_OPTION_PCPROX
            ElseIf optCom3HIDModule.Checked Then
                g_Com3Option = COMM_OPTION_HID
            Else
                g_Com3Option = COMM_OPTION_NONE
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Com3Option", g_Com3Option)
        ElseIf cboPorts3.Text = placeholder Then
            If MainScreenForm.Com3 IsNot Nothing AndAlso MainScreenForm.Com3.IsOpen Then MainScreenForm.Com3.Close()
            g_Com3Port = ""
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Com3Port", g_Com3Port)
            g_Com3Option = COMM_OPTION_NONE
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Com3Option", g_Com3Option)
        End If

        If Not String.IsNullOrWhiteSpace(cboPorts4.Text) AndAlso cboPorts4.Text <> placeholder Then
            g_Com4Port = cboPorts4.Text
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Com4Port", g_Com4Port)
            If optCom4None.Checked Then
                g_Com4Option = COMM_OPTION_NONE
            ElseIf optCom4MagneticStrip.Checked Then
                g_Com4Option = COMM_OPTION_MAGREADER
            ElseIf optCom4PCProx.Checked Then
                g_Com4Option = COMM_OPTION_PCPROX
            ElseIf optCom4HIDModule.Checked Then
                g_Com4Option = COMM_OPTION_HID
            Else
                g_Com4Option = COMM_OPTION_NONE
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Com4Option", g_Com4Option)
        ElseIf cboPorts4.Text = placeholder Then
            If MainScreenForm.Com4 IsNot Nothing AndAlso MainScreenForm.Com4.IsOpen Then MainScreenForm.Com4.Close()
            g_Com4Port = ""
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Com4Port", g_Com4Port)
            g_Com4Option = COMM_OPTION_NONE
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Com4Option", g_Com4Option)
        End If

        ' Initialize Port Array
        MainScreenForm.InitializePorts(False)

        ' save Allow Keypad Login settting
        Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DisableKeypadLogin", Not chkAllowKeypadLogin.Checked)

        ' Each setting below is written to the registry and then mirrored into its global, so the
        ' running program sees the change without reloading from the registry.
        g_blnDisableKeypadLogin = Not chkAllowKeypadLogin.Checked

        ' save quick sign in out setting
        Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "QuickSignInOut", chkQuickSignInOut.Checked)

        g_QuickSignInOut = chkQuickSignInOut.Checked

        ' save Quick Message Delay setting
        Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "QuickMessageDelay", nudQuickMessageDelay.Value * 1000)

        ' The spinner's seconds are stored as milliseconds. For example, 2.5 becomes 2500, which
        ' LoadCommsSettings divides back to 2.5.
        g_QuickMessageDelay = nudQuickMessageDelay.Value * 1000

        ' save Reader Debug Mode setting
        Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ReaderDebugMode", chkReaderDebugMode.Checked)

        g_blnReaderDebugMode = chkReaderDebugMode.Checked

        'Save Serial strip leading digit
        Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "SerialStripLeadingDigit", chkSerialStripLeadingDigit.Checked)
        g_SerialStripLeadingDigit = chkSerialStripLeadingDigit.Checked

        'Save g_AssignAuthenticationToCard
        Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "AssignAuthenticationToCard", chkAssAuthToUnrecognizedCard.Checked)
        g_AssignAuthenticationToCard = chkAssAuthToUnrecognizedCard.Checked

        ' save Allow Clear Badge (GM) setting

        Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "AllowClearBasge", chkClearBadge.Checked)

        g_AllowClearBasge = chkClearBadge.Checked

        ' Save Send Com Data to Muster
        g_ForwardComDataToMustering = chkSendComToMuster.Checked

        ' Unlike the settings above, this global is set before its registry write. The end state
        ' is the same.
        Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ForwardComDataToMustering", g_ForwardComDataToMustering)

    End Sub


#Region "Tab 2 - Appearance"


#End Region

#Region "Tab5 SecuritySystems"

#Region "Comm Port 1 Selected Changed"

    ''' <summary>
    ''' SelectedItem is cast to String, and the resulting text is written back to the combo. If the
    ''' pick duplicates another slot, the text is replaced by the placeholder. Setting the text to
    ''' the placeholder fires this handler again, but the placeholder skips the check, so the loop
    ''' ends there.
    ''' </summary>
    Private Sub cboPorts1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboPorts1.SelectedIndexChanged
        ' Get last selected item

        Dim selectedItem As String = CType(Me.cboPorts1.SelectedItem, String)
        Dim PortExists As Boolean = False
        ' The check runs only after LoadCommsSettings has finished and only for a real port name.
        ' Any number of slots can show the placeholder at the same time.
        If commsSettingsLoaded AndAlso selectedItem <> placeholder Then
            'If User makes New Selection update that selection

            ' Check to see if select option already used  
            PortExists = CheckPortExistance(selectedItem, 1)
        End If

        ' On a duplicate, a warning is shown, and the selection falls back to the placeholder
        ' instead of keeping the clash.
        If PortExists Then

            ' Show warning to user that the selection exists                
            MessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.PortAlreadySelected))

            ' Set the select back to none
            selectedItem = placeholder

        End If

        ' Always set the dropdown to the choice they made
        Me.cboPorts1.Text = selectedItem
    End Sub

#End Region

#Region "Comm Port 2 Selected Changed"

    ''' <summary>
    ''' Same logic as slot 1, except the check compares against slots 1, 3 and 4.
    ''' </summary>
    Private Sub cboPorts2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboPorts2.SelectedIndexChanged
        'Pick a selected value
        Dim selectedItem As String = CType(Me.cboPorts2.SelectedItem, String)
        Dim PortExists As Boolean = False


        If commsSettingsLoaded AndAlso selectedItem <> placeholder Then
            ' Check to see if select option already used
            PortExists = CheckPortExistance(selectedItem, 2)
        End If

        If PortExists Then

            ' Show warning to user that the selection exists                
            MessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.PortAlreadySelected))

            ' Set the select back to none
            selectedItem = placeholder

        End If

        ' Always set the dropdown to the choice they made
        Me.cboPorts2.Text = selectedItem

    End Sub

#End Region

#Region "Comm Port 3 Selected Changed"

    ''' <summary>
    ''' Same logic as slot 1, except the check compares against slots 1, 2 and 4.
    ''' </summary>
    Private Sub cboPorts3_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboPorts3.SelectedIndexChanged
        ' Get last selected item
        Dim selectedItem As String = CType(Me.cboPorts3.SelectedItem, String)
        Dim PortExists As Boolean = False

        If commsSettingsLoaded AndAlso selectedItem <> placeholder Then
            ' Check to see if select option already used
            PortExists = CheckPortExistance(selectedItem, 3)
        End If

        If PortExists Then

            ' Show warning to user that the selection exists                
            MessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.PortAlreadySelected))

            ' Set the select back to none
            selectedItem = placeholder

        End If

        ' Always set the dropdown to the choice they made
        Me.cboPorts3.Text = selectedItem
    End Sub

#End Region

#Region "Comm Port 4 Selected Changed"

    ''' <summary>
    ''' Same logic as slot 1, except the check compares against slots 1, 2 and 3.
    ''' </summary>
    Private Sub cboPorts4_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboPorts4.SelectedIndexChanged
        ' Get last selected item

        Dim selectedItem As String = CType(Me.cboPorts4.SelectedItem, String)
        Dim PortExists As Boolean = False

        If commsSettingsLoaded AndAlso selectedItem <> placeholder Then
            ' Check to see if select option already used
            PortExists = CheckPortExistance(selectedItem, 4)
        End If

        If PortExists Then

            ' Show warning to user that the selection exists                
            MessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.PortAlreadySelected))

            ' Set the select back to none
            selectedItem = placeholder

        End If

        ' Always set the dropdown to the choice they made
        Me.cboPorts4.Text = selectedItem

    End Sub

#End Region

    ''' <summary>
    ''' Returns True when selectedItem equals the current text of any of the other three combos. The
    ''' second argument (1 to 4) names the slot being changed, so that slot is left out of the
    ''' comparison. Any other number returns False.
    ''' </summary>
    Private Function CheckPortExistance(selectedItem As String, cboPortOne As Integer) As Boolean

        Dim blnPortExists As Boolean = False

        If cboPortOne = 1 Then
            ' For example, if cboPorts3 shows COM4 and the user picks COM4 in slot 1, the middle
            ' IIf matches and the result is True. If COM4 is in no other slot, every IIf falls
            ' through to False.
            blnPortExists = CType(IIf(selectedItem = cboPorts2.Text, True, IIf(selectedItem = cboPorts3.Text, True, IIf(selectedItem = cboPorts4.Text, True, False))), Boolean)
        End If

        If cboPortOne = 2 Then
            blnPortExists = CType(IIf(selectedItem = cboPorts1.Text, True, IIf(selectedItem = cboPorts3.Text, True, IIf(selectedItem = cboPorts4.Text, True, False))), Boolean)
        End If


        If cboPortOne = 3 Then
            blnPortExists = CType(IIf(selectedItem = cboPorts1.Text, True, IIf(selectedItem = cboPorts2.Text, True, IIf(selectedItem = cboPorts4.Text, True, False))), Boolean)
        End If

        If cboPortOne = 4 Then
            blnPortExists = CType(IIf(selectedItem = cboPorts1.Text, True, IIf(selectedItem = cboPorts2.Text, True, IIf(selectedItem = cboPorts3.Text, True, False))), Boolean)
        End If

        Return blnPortExists

    End Function

#End Region

#Region "GemaltoCR5400"

    ''' <summary>
    ''' Handles both enabled and checked changes. The four dependent controls are usable only when
    ''' the main scanner toggle is both enabled and checked, so disabling the main toggle also
    ''' disables the others even if it is still checked.
    ''' </summary>
    Private Sub chkEnableCR5400_EnabledChanged() Handles chkEnableCR5400.EnabledChanged, chkEnableCR5400.CheckedChanged
        Try
            chkEnableCR5400Logging.Enabled = chkEnableCR5400.Enabled AndAlso chkEnableCR5400.Checked
            chkStartCR5400OnStartup.Enabled = chkEnableCR5400.Enabled AndAlso chkEnableCR5400.Checked
            chkCR5400SendImage.Enabled = chkEnableCR5400.Enabled AndAlso chkEnableCR5400.Checked
            cmdStartStopCR5400.Enabled = chkEnableCR5400.Enabled AndAlso chkEnableCR5400.Checked
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Changing the send-image toggle's Enabled state raises this handler too. The chain is: main
    ''' toggle, then send-image toggle, then the nine image-setting toggles, each level following
    ''' the one above.
    ''' </summary>
    Private Sub chkCR5400SendImage_EnabledChanged() Handles chkCR5400SendImage.EnabledChanged, chkCR5400SendImage.CheckedChanged
        EnableDisableStoreImageSettings(chkCR5400SendImage.Enabled AndAlso chkCR5400SendImage.Checked)
    End Sub

    ''' <summary>
    ''' Sets the same enabled state on all nine image-setting toggles (three settings for each of
    ''' cropped, front and back).
    ''' </summary>
    Private Sub EnableDisableStoreImageSettings(toggle As Boolean)
        Try
            'Enable Disabled UI elements for different pages.
            chkStoreImage_Cropped.Enabled = toggle
            chkStoreImage_Front.Enabled = toggle
            chkStoreImage_Back.Enabled = toggle
            chkOnlyIfNewer_Cropped.Enabled = toggle
            chkOnlyIfNewer_Front.Enabled = toggle
            chkOnlyIfNewer_Back.Enabled = toggle
            chkReplaceExisting_Cropped.Enabled = toggle
            chkReplaceExisting_Front.Enabled = toggle
            chkReplaceExisting_Back.Enabled = toggle
            chkStoreImage_Front.Enabled = toggle
            chkStoreImage_Back.Enabled = toggle

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The globals are loaded from storage only when the cropped settings object is Nothing, so
    ''' edits already held in memory are kept. The settings are then pushed into the toggles.
    ''' </summary>
    Private Sub LoadDocScannerStoreImageSettings()
        'Reload settings, because user may have saved the settings and restarted the application.
        If g_croppedIDSettings Is Nothing Then Main.LoadDocScannerStoreImageSettings()

        LoadSettingsIntoControls()
        LoadDefaultImageSettingIntoControl()
    End Sub

    ''' <summary>
    ''' Pushes the three settings objects into their nine toggles by name through UpdateToggleBox.
    ''' Any exception, including a missing settings object, is logged and the rest of the load is
    ''' skipped.
    ''' </summary>
    Private Sub LoadSettingsIntoControls()
        Try
            ' All toggles are enabled before their values are written. Afterwards, the enabled
            ' state is set from the send-image toggle, so it ends up matching that toggle whatever
            ' the state was before.
            EnableDisableStoreImageSettings(True)
            'load cropped image settings
            UpdateToggleBox("Cropped", "StoreImage", g_croppedIDSettings.StoreImage)
            UpdateToggleBox("Cropped", "ReplaceExisting", g_croppedIDSettings.ReplaceExisting)
            UpdateToggleBox("Cropped", "OnlyIfNewer", g_croppedIDSettings.OnlyIfNewer)

            'load front image settings
            UpdateToggleBox("Front", "StoreImage", g_frontIDSettings.StoreImage)
            UpdateToggleBox("Front", "ReplaceExisting", g_frontIDSettings.ReplaceExisting)
            UpdateToggleBox("Front", "OnlyIfNewer", g_frontIDSettings.OnlyIfNewer)

            'load back image settings
            UpdateToggleBox("Back", "StoreImage", g_backIDSettings.StoreImage)
            UpdateToggleBox("Back", "ReplaceExisting", g_backIDSettings.ReplaceExisting)
            UpdateToggleBox("Back", "OnlyIfNewer", g_backIDSettings.OnlyIfNewer)
            ' Restores the rule that the image toggles are usable only while image sending is
            ' enabled and checked.
            EnableDisableStoreImageSettings(chkCR5400SendImage.Enabled AndAlso chkCR5400SendImage.Checked)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Finds the toggle by its naming pattern and sets it, so the settings-to-control mapping
    ''' depends on control names, not field references.
    ''' </summary>
    Private Sub UpdateToggleBox(category As String, settingName As String, value As Boolean)
        Try
            ' Builds the name from setting and category. For example, ("Front", "OnlyIfNewer")
            ' gives "chkOnlyIfNewer_Front", which matches the controls listed in
            ' UpdateDocScannerStoreImageSettings.
            Dim toggleName = "chk" + settingName + "_" + category
            ' Searches all nested controls, since the toggles sit inside tab pages. A control with
            ' that name but a different type makes the cast fail, and that exception is logged.
            Dim toggle = CType(Controls.Find(toggleName, True).FirstOrDefault(), YesNoToggle)
            ' A missing control is reported through the same catch block, so it is logged and no
            ' value is set, and the caller continues with the next toggle.
            If toggle Is Nothing Then
                Throw New ArgumentException("Control not found: " + toggleName)
            End If

            toggle.Checked = value

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a changed toggle back into the matching in-memory settings object. Nothing is
    ''' persisted here; the registry is updated only by SaveDocScannerStoreImageSettings.
    ''' </summary>
    Private Sub UpdateDocScannerStoreImageSettings(sender As Object, e As EventArgs) Handles _
        chkReplaceExisting_Cropped.CheckedChanged, chkStoreImage_Cropped.CheckedChanged, chkOnlyIfNewer_Cropped.CheckedChanged,
        chkReplaceExisting_Front.CheckedChanged, chkStoreImage_Front.CheckedChanged, chkOnlyIfNewer_Front.CheckedChanged,
        chkReplaceExisting_Back.CheckedChanged, chkStoreImage_Back.CheckedChanged, chkOnlyIfNewer_Back.CheckedChanged


        ' Changes count only while the ID scanner tab is showing, so value changes made while
        ' another tab is selected do not reach the settings objects.
        If TabControlVisitor.TabPages(TabControlVisitor.SelectedIndex).Text = tabIDScanner.Text Then
            'Update the UI elements with current selected doc scanner value
            Dim chkbox As YesNoToggle = Nothing
            Try
                ' The event may come from the toggle itself or from a child control whose parent
                ' is the toggle, so both are mapped to the toggle whose name carries the setting.
                If TypeOf (sender) Is YesNoToggle Then
                    chkbox = CType(sender, YesNoToggle)
                ElseIf Not sender.Parent Is Nothing AndAlso TypeOf (sender.Parent) Is YesNoToggle Then
                    chkbox = CType(sender.Parent, YesNoToggle)
                End If

                ' Events from any other source are ignored.
                If chkbox Is Nothing Then Exit Sub

                'While user id changing the doc scanner settings, if CR5400 is running stop it.
                If GemaltoScannerCR5400.IsRunning Then StopGemaltoCR5400()
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try

            Try
                'Parse each check boxes name to get Settings Categories (Cropped, Front, Back, etc.) and Property Settings (StoreImage, ReplaceExisting, etc.)
                Dim toggleNameArray = chkbox.Name.Split(New Char() {"_"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim propertyName = toggleNameArray(0).ToString().Replace("chk", "")
                Dim category As BDImage.IDImageExtendedProperty = Nothing
                ' The category picks which of the three global settings objects is edited. The
                ' object is changed in place, so the global sees the change at once.
                Select Case toggleNameArray(1).ToString()
                    Case "Cropped"
                        category = g_croppedIDSettings
                    Case "Front"
                        category = g_frontIDSettings
                    Case "Back"
                        category = g_backIDSettings
                    Case Else
                        Log.WriteLine("[Update Image ID Settings Doc Scanner]: Unknown category")
                End Select

                ' Only the three known property names are applied. Any other name is logged and
                ' leaves the settings unchanged.
                Select Case propertyName
                    Case "StoreImage"
                        category.StoreImage = chkbox.Checked
                    Case "ReplaceExisting"
                        category.ReplaceExisting = chkbox.Checked
                    Case "OnlyIfNewer"
                        category.OnlyIfNewer = chkbox.Checked
                    Case Else
                        Log.WriteLine("[Update Image ID Settings Doc Scanner]: Unknown setting.")
                End Select
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Save Doc Scanner Store Image Settings
    ''' </summary>
    Public Shared Sub SaveDocScannerStoreImageSettings()
        ' Shared, so it can be called without a form instance. It reads only the three globals.
        Try
            ' Entries are added in the order cropped, front, back, and any that are Nothing are
            ' skipped. The JSON array therefore holds zero to three entries; with all three
            ' missing it is an empty array.
            Dim idImageSettings As New List(Of BDImage.IDImageExtendedProperty)(3)
            If g_croppedIDSettings IsNot Nothing Then idImageSettings.Add(g_croppedIDSettings)
            If g_frontIDSettings IsNot Nothing Then idImageSettings.Add(g_frontIDSettings)
            If g_backIDSettings IsNot Nothing Then idImageSettings.Add(g_backIDSettings)

            ' The whole list is stored as one JSON string in the kiosk's registry key under
            ' HKEY_CURRENT_USER. Any failure is logged and the previously stored value stays as it
            ' was.
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DocScannerStoreImageSettings", JsonConvert.SerializeObject(idImageSettings))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
#End Region

#End Region


#End Region

#End Region

End Class
