' Holds part of the shared Main module: form references whose events the module can handle, helper
' subs that raise the ID-card scanner events, and a remoting TCP port setting kept in the
' registry. The port property caches its value in _remotingTCPPort, so the registry is read at
' most once while the cache is filled.
Imports System.Net.NetworkInformation
Imports System.Management
Imports Microsoft.Win32
Imports System.Web
Imports System.Windows.Forms
Imports System.Drawing
Imports ElreVex.EIOBoardKioskService
Imports EioboardAppUtilityService
Imports EioboardAppUtilityClientService
Imports System.ServiceModel
Imports HelperLibrary
Imports TwainDotNet
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Runtime.Remoting

Partial Friend Module Main
	
#Region "Global Variables"

#Region "Event Definitions"
#End Region    

#Region "Form Declarations"

	Public WithEvents FingerPrintsEnrollmentForm As frmFingerPrintEnrollment
	Public WithEvents FingerPrintRegConfirmForm As frmFingerPrintRegConfirm
#End Region

#Region "Event Interations"
	''' <summary>
	''' Raises the event with a Nothing sender, so handlers must take the payload from the
	''' EventArgs(Of T) value rather than from the sender.
	''' </summary>
	Public Sub InvokeIDCardScannerSourceNamesReady(devicesList As String())
		RaiseEvent IDCardScannerSourceNamesReady(Nothing, New EventArgs(Of String())(devicesList))
	End Sub
	Public Sub InvokeIDCardParsed(parser As Sytaria.IDCheck.SytariaIDParser)
		RaiseEvent IDCardParsed(Nothing, New EventArgs(Of Sytaria.IDCheck.SytariaIDParser)(parser))
	End Sub
	Public Sub InvokeIDCardScannerDeviceStateChanged(state As DeviceState)
		RaiseEvent IDCardScannerDeviceStateChanged(Nothing, New EventArgs(Of DeviceState)(state))
	End Sub	
#End Region

#Region "App Utility Service"


	Public Property RemotingTCPPort() As Integer
		Get
			'Find if we already assigned a port number in registry
			If _remotingTCPPort Is Nothing Then
				_remotingTCPPort = GetRegistrySettingValue("RemotingTCPPort", Nothing, EBRegistryKey)
			End If

			'If not, then write the default one (8735)
			If _remotingTCPPort Is Nothing Then
				_remotingTCPPort = 8735
				Registry.SetValue(EBRegistryKey, "RemotingTCPPort", _remotingTCPPort, RegistryValueKind.DWord)
			End If

			' The cache holds an Object, either the registry value or the boxed default, so it is
			' converted on each read.
			Return Convert.ToInt32(_remotingTCPPort)
		End Get
		Set(ByVal value As Integer)
			' Writes to the registry only when the cache is empty or the value changes; setting
			' 8735 while 8735 is cached skips the write.
			If _remotingTCPPort Is Nothing OrElse Not Convert.ToInt32(_remotingTCPPort) = value Then
				_remotingTCPPort = value
				Registry.SetValue(EBRegistryKey, "RemotingTCPPort", value, RegistryValueKind.DWord)
			End If
		End Set
	End Property
#End Region

#End Region


End Module
