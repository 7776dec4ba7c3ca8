Imports System.Net.Http
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.ServiceModel
Imports System.Timers
Imports Common
Imports DAEIOBoard
Imports DAEIOBoard.SqlHelper
Imports DAEIOBoard.T9300_SMCB
Imports DAEIOBoard.TrayServiceReference
Imports EBInstaller
Imports Newtonsoft.Json
Imports PrintingLabels
Imports RelayFormApp
Imports SerialPortLibrary
Imports SerialSQLHelper
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMainScreen
    Inherits frmBase
    Implements DAEIOBoard.TrayServiceReference.IEBServiceCallback
    Implements IHandleService

    Public dontLoadStartupForm As Boolean

    Private timeChangedNotification As Integer
    ''' <summary>
    ''' Until it is assigned, a Date field holds its default of 1 January of year 1, so the first
    ''' elapsed-time comparison against it sees a very large gap.
    ''' </summary>
    Private timeOfLastCacheCheck As Date

    ''' <summary>
    ''' Threading.Timer callbacks run on thread-pool threads, not the UI thread. tmrQueueCheck
    ''' behaves the same unless SynchronizingObject is set.
    ''' </summary>
    Public tmrOfflineCacheCheck As System.Threading.Timer
    Public processingCard As Boolean
    ''' <summary>
    ''' Queue(Of T) is not thread-safe, so access from timer callbacks and from the UI thread needs
    ''' a shared lock.
    ''' </summary>
    Public UserIdQueue As Queue(Of UserIdQueueItem)

    Public tmrQueueCheck As Timers.Timer

    Public IdleUpdater As AutoUpdater
    Private showWindowedChanged As Boolean

    Public UtilHost As ServiceHost

#Region "vars"

    Private mi_Transfer As Remote.cTransfer
    Private mi_Service As System.Runtime.Remoting.ObjRef
    Private mi_Channel As System.Runtime.Remoting.Channels.Tcp.TcpChannel

    ''' <summary>
    ''' The form implements IEBServiceCallback, so it can act as the callback instance for this
    ''' duplex client.
    ''' </summary>
    Private ebServiceClient As TrayServiceReference.EBServiceClient
    Private m_IsTrayIconProcessRunning As Boolean

#End Region

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' The component container is disposed only on the explicit Dispose path, never from a
		' finalizer.
		If disposing AndAlso components IsNot Nothing Then
			' Disposing the container also disposes every component built with Me.components: all
			' the Windows Forms timers plus Com1 and Com2, but not Com3, Com4, the three
			' background workers, tmrQueueCheck or tmrOfflineCacheCheck.
			components.Dispose()
		End If
		' The base call runs on both the explicit and the finalizer path, so base form cleanup
		' does not depend on the disposing flag.
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainScreen))
		Me.tmrErrorMessage = New System.Windows.Forms.Timer(Me.components)
		Me.lblErrorMessage = New System.Windows.Forms.Label()
		Me.tmrShowLoginForm = New System.Windows.Forms.Timer(Me.components)
		Me.cmdStatusBoard = New System.Windows.Forms.Button()
		Me.cmdGuestSignInOut = New System.Windows.Forms.Button()
		Me.cmdEmployeeLogin = New System.Windows.Forms.Button()
		Me.tmrDoorTimerCom1 = New System.Windows.Forms.Timer(Me.components)
		Me.tmrDoorTimerCom2 = New System.Windows.Forms.Timer(Me.components)
		Me.tmrDoorTimerCom3 = New System.Windows.Forms.Timer(Me.components)
		Me.tmrDoorTimerCom4 = New System.Windows.Forms.Timer(Me.components)
		Me.cmdResources = New System.Windows.Forms.Button()
		Me.tmrShowStartupForm = New System.Windows.Forms.Timer(Me.components)
		Me.picSytaria = New System.Windows.Forms.PictureBox()
		Me.picEIOBoard = New System.Windows.Forms.PictureBox()
		Me.picFingerprint = New System.Windows.Forms.PictureBox()
		Me.Com2 = New System.IO.Ports.SerialPort(Me.components)
		Me.lblTime = New System.Windows.Forms.Label()
		Me.tmrCurrentTime = New System.Windows.Forms.Timer(Me.components)
		Me.tmrDoorControlIgnoreCommsOff = New System.Windows.Forms.Timer(Me.components)
		Me.btnOpenApp = New System.Windows.Forms.Button()
		Me.btnOpenMustering = New System.Windows.Forms.Button()
		Me.bwLoadEIOBoardDBSettings = New System.ComponentModel.BackgroundWorker()
		Me.tmrEBKioskTrayService = New System.Windows.Forms.Timer(Me.components)
		Me.lblConnectionMessage = New System.Windows.Forms.Label()
		Me.bwLoadViews = New System.ComponentModel.BackgroundWorker()
		Me.tmrRelayControlTimer = New System.Windows.Forms.Timer(Me.components)
		Me.Com1 = New System.IO.Ports.SerialPort(Me.components)
		Me.bwPrintLabel = New System.ComponentModel.BackgroundWorker()
		CType(Me.picSytaria, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picEIOBoard, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picFingerprint, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'tmrErrorMessage
		'
		Me.tmrErrorMessage.Interval = 5000
		'
		'lblErrorMessage
		'
		Me.lblErrorMessage.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.lblErrorMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
		Me.lblErrorMessage.ForeColor = System.Drawing.Color.Red
		Me.lblErrorMessage.Location = New System.Drawing.Point(22, 32)
		Me.lblErrorMessage.Name = "lblErrorMessage"
		Me.lblErrorMessage.Size = New System.Drawing.Size(276, 20)
		Me.lblErrorMessage.TabIndex = 1
		Me.lblErrorMessage.Text = "ERROR MESSAGE"
		Me.lblErrorMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblErrorMessage.Visible = False
		'
		'cmdStatusBoard
		'
		Me.cmdStatusBoard.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.cmdStatusBoard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
		Me.cmdStatusBoard.Location = New System.Drawing.Point(83, 137)
		Me.cmdStatusBoard.Name = "cmdStatusBoard"
		Me.cmdStatusBoard.Size = New System.Drawing.Size(145, 31)
		Me.cmdStatusBoard.TabIndex = 5
		Me.cmdStatusBoard.Text = "Status Board"
		Me.cmdStatusBoard.Visible = False
		'
		'cmdGuestSignInOut
		'
		Me.cmdGuestSignInOut.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.cmdGuestSignInOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
		Me.cmdGuestSignInOut.Location = New System.Drawing.Point(83, 100)
		Me.cmdGuestSignInOut.Name = "cmdGuestSignInOut"
		Me.cmdGuestSignInOut.Size = New System.Drawing.Size(145, 31)
		Me.cmdGuestSignInOut.TabIndex = 4
		Me.cmdGuestSignInOut.Text = "Visitor Sign In/Out"
		Me.cmdGuestSignInOut.Visible = False
		'
		'cmdEmployeeLogin
		'
		Me.cmdEmployeeLogin.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.cmdEmployeeLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
		Me.cmdEmployeeLogin.Location = New System.Drawing.Point(83, 63)
		Me.cmdEmployeeLogin.Name = "cmdEmployeeLogin"
		Me.cmdEmployeeLogin.Size = New System.Drawing.Size(145, 31)
		Me.cmdEmployeeLogin.TabIndex = 3
		Me.cmdEmployeeLogin.Text = "Employee Login"
		'
		'tmrDoorTimerCom1
		'
		Me.tmrDoorTimerCom1.Interval = 5000
		'
		'tmrDoorTimerCom2
		'
		Me.tmrDoorTimerCom2.Interval = 5000
		'
		'cmdResources
		'
		Me.cmdResources.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.cmdResources.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
		Me.cmdResources.Location = New System.Drawing.Point(83, 174)
		Me.cmdResources.Name = "cmdResources"
		Me.cmdResources.Size = New System.Drawing.Size(145, 31)
		Me.cmdResources.TabIndex = 6
		Me.cmdResources.Text = "Resource Availability"
		'
		'tmrShowStartupForm
		'
		Me.tmrShowStartupForm.Enabled = True
		Me.tmrShowStartupForm.Interval = 200
		'
		'picSytaria
		'
		Me.picSytaria.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.picSytaria.BackColor = System.Drawing.Color.Transparent
		Me.picSytaria.Image = Global.ElreVex.My.Resources.Resources.SytariaLogo
		Me.picSytaria.Location = New System.Drawing.Point(273, 191)
		Me.picSytaria.Name = "picSytaria"
		Me.picSytaria.Size = New System.Drawing.Size(45, 45)
		Me.picSytaria.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
		Me.picSytaria.TabIndex = 2
		Me.picSytaria.TabStop = False
		'
		'picEIOBoard
		'
		Me.picEIOBoard.BackColor = System.Drawing.Color.Transparent
		Me.picEIOBoard.Image = CType(resources.GetObject("picEIOBoard.Image"), System.Drawing.Image)
		Me.picEIOBoard.Location = New System.Drawing.Point(6, 191)
		Me.picEIOBoard.Name = "picEIOBoard"
		Me.picEIOBoard.Size = New System.Drawing.Size(45, 45)
		Me.picEIOBoard.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
		Me.picEIOBoard.TabIndex = 3
		Me.picEIOBoard.TabStop = False
		'
		'picFingerprint
		'
		Me.picFingerprint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.picFingerprint.Image = CType(resources.GetObject("picFingerprint.Image"), System.Drawing.Image)
		Me.picFingerprint.Location = New System.Drawing.Point(298, 0)
		Me.picFingerprint.Name = "picFingerprint"
		Me.picFingerprint.Size = New System.Drawing.Size(20, 20)
		Me.picFingerprint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
		Me.picFingerprint.TabIndex = 1
		Me.picFingerprint.TabStop = False
		'
		'lblTime
		'
		Me.lblTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
		Me.lblTime.ForeColor = System.Drawing.Color.Black
		Me.lblTime.Location = New System.Drawing.Point(3, 0)
		Me.lblTime.Name = "lblTime"
		Me.lblTime.Size = New System.Drawing.Size(69, 20)
		Me.lblTime.TabIndex = 0
		'
		'tmrCurrentTime
		'
		Me.tmrCurrentTime.Interval = 1000
		'
		'tmrDoorControlIgnoreCommsOff
		'
		Me.tmrDoorControlIgnoreCommsOff.Interval = 1000
		'
		'btnOpenApp
		'
		Me.btnOpenApp.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.btnOpenApp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
		Me.btnOpenApp.Location = New System.Drawing.Point(83, 211)
		Me.btnOpenApp.Name = "btnOpenApp"
		Me.btnOpenApp.Size = New System.Drawing.Size(145, 31)
		Me.btnOpenApp.TabIndex = 7
		Me.btnOpenApp.Text = "Open App"
		Me.btnOpenApp.UseVisualStyleBackColor = True
		'
		'btnOpenMustering
		'
		Me.btnOpenMustering.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.btnOpenMustering.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
		Me.btnOpenMustering.Location = New System.Drawing.Point(83, 211)
		Me.btnOpenMustering.Name = "btnOpenMustering"
		Me.btnOpenMustering.Size = New System.Drawing.Size(145, 31)
		Me.btnOpenMustering.TabIndex = 8
		Me.btnOpenMustering.Text = "Open Mustering"
		Me.btnOpenMustering.UseVisualStyleBackColor = True
		'
		'bwLoadEIOBoardDBSettings
		'
		Me.bwLoadEIOBoardDBSettings.WorkerReportsProgress = True
		Me.bwLoadEIOBoardDBSettings.WorkerSupportsCancellation = True
		'
		'tmrEBKioskTrayService
		'
		Me.tmrEBKioskTrayService.Enabled = True
		Me.tmrEBKioskTrayService.Interval = 2000
		'
		'lblConnectionMessage
		'
		Me.lblConnectionMessage.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.lblConnectionMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblConnectionMessage.ForeColor = System.Drawing.Color.Red
		Me.lblConnectionMessage.Location = New System.Drawing.Point(22, 46)
		Me.lblConnectionMessage.Name = "lblConnectionMessage"
		Me.lblConnectionMessage.Size = New System.Drawing.Size(276, 19)
		Me.lblConnectionMessage.TabIndex = 2
		Me.lblConnectionMessage.Text = "CONNECTION IS DOWN"
		Me.lblConnectionMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblConnectionMessage.Visible = False
		'
		'bwLoadViews
		'
		Me.bwLoadViews.WorkerSupportsCancellation = True
		'
		'tmrRelayControlTimer
		'
		Me.tmrRelayControlTimer.Interval = 5000
		'
		'bwPrintLabel
		'
		Me.bwPrintLabel.WorkerSupportsCancellation = True
		'
		'frmMainScreen
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.White
		Me.BackgroundImageType = GlobalMessages.Backgrounds.MainScreen
		Me.ClientSize = New System.Drawing.Size(320, 240)
		Me.Controls.Add(Me.cmdEmployeeLogin)
		Me.Controls.Add(Me.cmdGuestSignInOut)
		Me.Controls.Add(Me.lblConnectionMessage)
		Me.Controls.Add(Me.cmdStatusBoard)
		Me.Controls.Add(Me.cmdResources)
		Me.Controls.Add(Me.lblErrorMessage)
		Me.Controls.Add(Me.btnOpenApp)
		Me.Controls.Add(Me.btnOpenMustering)
		Me.Controls.Add(Me.picFingerprint)
		Me.Controls.Add(Me.picSytaria)
		Me.Controls.Add(Me.picEIOBoard)
		Me.Controls.Add(Me.lblTime)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmMainScreen"
		Me.Text = "Sytaria Kiosk"
		CType(Me.picSytaria, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picEIOBoard, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picFingerprint, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
    ''' <summary>
    ''' Interval is 5000 ms but the timer is not enabled here, so it ticks only after code starts
    ''' it; lblErrorMessage starts hidden with placeholder text.
    ''' </summary>
    Friend WithEvents tmrErrorMessage As System.Windows.Forms.Timer
    Friend WithEvents lblErrorMessage As System.Windows.Forms.Label
    ''' <summary>
    ''' No Interval is set for this timer, so it keeps the Windows Forms default of 100 ms and stays
    ''' disabled until started.
    ''' </summary>
    Friend WithEvents tmrShowLoginForm As System.Windows.Forms.Timer
    Friend WithEvents cmdStatusBoard As System.Windows.Forms.Button
    Friend WithEvents cmdGuestSignInOut As System.Windows.Forms.Button
    ''' <summary>
    ''' Of the four stacked menu buttons, Status Board and Visitor Sign In/Out start hidden, while
    ''' Employee Login and Resource Availability start visible.
    ''' </summary>
    Friend WithEvents cmdEmployeeLogin As System.Windows.Forms.Button
    ''' <summary>
    ''' Com1 and Com2 door timers get 5000 ms, while the Com3 and Com4 timers are given no Interval
    ''' and keep the 100 ms default.
    ''' </summary>
    Friend WithEvents tmrDoorTimerCom1 As System.Windows.Forms.Timer
    Friend WithEvents tmrDoorTimerCom2 As System.Windows.Forms.Timer
    Friend WithEvents tmrDoorTimerCom3 As System.Windows.Forms.Timer
    Friend WithEvents tmrDoorTimerCom4 As System.Windows.Forms.Timer
    Friend WithEvents cmdResources As System.Windows.Forms.Button
    ''' <summary>
    ''' This timer starts enabled, so it first ticks 200 ms after the message loop runs.
    ''' </summary>
    Friend WithEvents tmrShowStartupForm As System.Windows.Forms.Timer
    Friend WithEvents picSytaria As System.Windows.Forms.PictureBox
    Friend WithEvents picEIOBoard As System.Windows.Forms.PictureBox
    Friend WithEvents picFingerprint As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' SerialPort raises DataReceived on a thread-pool thread, so handlers for these ports must
    ''' marshal to the UI thread before touching controls.
    ''' </summary>
    Friend WithEvents Com2 As System.IO.Ports.SerialPort
    ''' <summary>
    ''' Com3 and Com4 are likewise not created in InitializeComponent and stay Nothing until
    ''' assigned.
    ''' </summary>
    Friend WithEvents Com3 As System.IO.Ports.SerialPort
    Friend WithEvents Com4 As System.IO.Ports.SerialPort
    Friend WithEvents lblTime As System.Windows.Forms.Label
    ''' <summary>
    ''' Ticks every 1000 ms once enabled; lblTime has no text until something writes it.
    ''' </summary>
    Friend WithEvents tmrCurrentTime As System.Windows.Forms.Timer
    Friend WithEvents tmrDoorControlIgnoreCommsOff As System.Windows.Forms.Timer
    ''' <summary>
    ''' Only this worker sets WorkerReportsProgress, so calling ReportProgress on bwLoadViews or
    ''' bwPrintLabel throws InvalidOperationException.
    ''' </summary>
    Friend WithEvents bwLoadEIOBoardDBSettings As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' This timer starts enabled and ticks every 2 seconds once the message loop runs, with no
    ''' other code needed to start it.
    ''' </summary>
    Friend WithEvents tmrEBKioskTrayService As System.Windows.Forms.Timer
    Friend WithEvents lblConnectionMessage As System.Windows.Forms.Label
    ''' <summary>
    ''' CancelAsync on this worker only sets CancellationPending, so DoWork must check that flag for
    ''' cancellation to stop it.
    ''' </summary>
    Friend WithEvents bwLoadViews As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' btnOpenApp and btnOpenMustering share location (83, 211) and size 145 by 31; btnOpenApp is
    ''' added to Controls first, so it sits in front when both are visible.
    ''' </summary>
    Friend WithEvents btnOpenApp As System.Windows.Forms.Button
    Friend WithEvents btnOpenMustering As System.Windows.Forms.Button
    ''' <summary>
    ''' Interval 5000 ms, disabled until started.
    ''' </summary>
    Friend WithEvents tmrRelayControlTimer As System.Windows.Forms.Timer
    Friend WithEvents Com1 As System.IO.Ports.SerialPort
    Friend WithEvents bwPrintLabel As System.ComponentModel.BackgroundWorker
End Class
