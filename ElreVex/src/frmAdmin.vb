' Holds the state of an administration form derived from frmBase. It declares control references
' with WithEvents so that Handles clauses can bind their events, and private fields for a timer,
' list view selections, data sets, data tables, images and screening settings. Option Strict On
' forbids implicit narrowing conversions and late binding, so values read from these controls,
' data sets and tables need explicit casts. Option Explicit On requires every variable to be
' declared.
Option Strict On
Option Explicit On


Imports ElreVex.APIs
Imports DAEIOBoard.BasicData
Imports System.Drawing.Printing
Imports ElreVex.UtilFunctions
Imports PrintingLabels
Imports HelperLibrary
Imports HelperLibrary.RegistryHandler
Imports System.Math
Imports DAEIOBoard
Imports EBLP
Imports ElreVex.PrintingHelper
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAdmin
    Inherits frmBase

#Region "Form variables"

    ''' <summary>
    ''' A System.Timers.Timer raises Elapsed on a thread-pool thread unless SynchronizingObject is
    ''' set. Without that, any handler that touches the form's controls has to marshal through
    ''' Invoke.
    ''' </summary>
    Private SyncCheckTimer As System.Timers.Timer


#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses, and assigning a different control
    ''' to one of these fields moves those handlers to the new instance. Friend access makes every
    ''' control reachable from anywhere in the same assembly, not only from this form.
    ''' </summary>
    Friend WithEvents tabAdmin As System.Windows.Forms.TabControl
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents chkRequirePINwithUserID As YesNoToggle
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents cmdSave As HelperLibrary.AdvButton
    Friend WithEvents cmdCancel As HelperLibrary.AdvButton
    Friend WithEvents cmdRegister As HelperLibrary.AdvButton
    Friend WithEvents cmdExitApplication As HelperLibrary.AdvButton
    Friend WithEvents tabDoorControl As System.Windows.Forms.TabPage
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents cboStartupScreen As System.Windows.Forms.ComboBox
    Friend WithEvents lblStartupScreen As System.Windows.Forms.Label
    Friend WithEvents chkEnableStatusView As YesNoToggle
    Friend WithEvents tabViews As System.Windows.Forms.TabPage
    Friend WithEvents tabStatusButtons As System.Windows.Forms.TabPage
    Friend WithEvents tabReturningButtons As System.Windows.Forms.TabPage
    Friend WithEvents tabGuests As System.Windows.Forms.TabPage
    Friend WithEvents lstViews As System.Windows.Forms.ListView
    Friend WithEvents cmdDeleteView As HelperLibrary.AdvButton
    Friend WithEvents cmdNewView As HelperLibrary.AdvButton
    Friend WithEvents cmdEditView As HelperLibrary.AdvButton
    Friend WithEvents cmdDeleteStatusButton As HelperLibrary.AdvButton
    Friend WithEvents cmdNewStatusButton As HelperLibrary.AdvButton
    Friend WithEvents cmdEditStatusButton As HelperLibrary.AdvButton
    Friend WithEvents lstStatusButtons As System.Windows.Forms.ListView
    Friend WithEvents cmdDeleteReturningButton As HelperLibrary.AdvButton
    Friend WithEvents cmdNewReturningButton As HelperLibrary.AdvButton
    Friend WithEvents cmdEditReturningButton As HelperLibrary.AdvButton
    Friend WithEvents lstReturningButtons As System.Windows.Forms.ListView
    Friend WithEvents cmdUpStatus As HelperLibrary.AdvButton
    Friend WithEvents cmdDownStatus As HelperLibrary.AdvButton
    Friend WithEvents cmdUpReturning As HelperLibrary.AdvButton
    Friend WithEvents cmdDownReturning As HelperLibrary.AdvButton
    Friend WithEvents cmdTest As HelperLibrary.AdvButton
    Friend WithEvents tabStatus As System.Windows.Forms.TabPage
    Friend WithEvents chkShowLastUpdatedInLoggedIn As YesNoToggle
    Friend WithEvents chkShowCommentInLoggedIn As YesNoToggle
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents txtAutoLogOff As System.Windows.Forms.TextBox
    Friend WithEvents lblAutoLogOf As System.Windows.Forms.Label
    Friend WithEvents chkShowCustomerSelection As YesNoToggle
    Friend WithEvents lblGuestStatusesAfterPreregistered As System.Windows.Forms.Label
    Friend WithEvents cmbGuestStatusesAfterPreregistered As System.Windows.Forms.ComboBox
    Friend WithEvents lblPoEReq As System.Windows.Forms.Label
    Friend WithEvents chkShowOpenMustering As YesNoToggle
    Friend WithEvents tabAutoUpdate As System.Windows.Forms.TabPage
    Friend WithEvents lblIdelMin As System.Windows.Forms.Label
    Friend WithEvents lblIdleWait As System.Windows.Forms.Label
    Friend WithEvents chkEnableAutoUpdates As YesNoToggle
    Friend WithEvents chkAllowFaceID As YesNoToggle
    Friend WithEvents chkSendComToMuster As YesNoToggle
    Friend WithEvents chkUseStartsWithSearch As YesNoToggle
    Friend WithEvents chkAllowOnlyAlphabetsInVisitorNameSearch As YesNoToggle
    Friend WithEvents lblPicFromIdImage As System.Windows.Forms.Label
    Friend WithEvents gbCropped As System.Windows.Forms.GroupBox
    Friend WithEvents gbFront As System.Windows.Forms.GroupBox
    Friend WithEvents gbBack As System.Windows.Forms.GroupBox
    Friend WithEvents chkReplaceExisting_Cropped As YesNoToggle
    Friend WithEvents chkStoreImage_Cropped As YesNoToggle
    Friend WithEvents chkOnlyIfNewer_Cropped As YesNoToggle
    Friend WithEvents chkReplaceExisting_Front As YesNoToggle
    Friend WithEvents chkStoreImage_Front As YesNoToggle
    Friend WithEvents chkOnlyIfNewer_Front As YesNoToggle
    Friend WithEvents chkReplaceExisting_Back As YesNoToggle
    Friend WithEvents chkStoreImage_Back As YesNoToggle
    Friend WithEvents chkOnlyIfNewer_Back As YesNoToggle
    Friend WithEvents TabFaceScanner As System.Windows.Forms.TabPage
    Friend WithEvents lblFaceScannerStatus As System.Windows.Forms.Label
    Friend WithEvents btnSyncWithDevice As HelperLibrary.AdvButton
    Friend WithEvents chkUseFaceEnrollmentAsContactPic As YesNoToggle
    Friend WithEvents btnCancelFaceSync As HelperLibrary.AdvButton
    ''' <summary>
    ''' A BackgroundWorker runs DoWork off the UI thread. When started from the UI thread, it raises
    ''' ProgressChanged and RunWorkerCompleted back on that thread. ReportProgress and CancelAsync
    ''' throw unless WorkerReportsProgress and WorkerSupportsCancellation are enabled.
    ''' </summary>
    Friend WithEvents bwFaceSync As System.ComponentModel.BackgroundWorker
    Friend WithEvents progBarFaceSync As System.Windows.Forms.ProgressBar
    Friend WithEvents chkEnableAutoFaceSync As YesNoToggle
    Friend WithEvents lblTimeOfFaceSync As System.Windows.Forms.Label
    Friend WithEvents dtpFaceSyncTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkAllowNonNumericIDs As YesNoToggle
    Friend WithEvents chkDeactivateOnSignOut As YesNoToggle
    Friend WithEvents chkDisableButtonsDuringFaceEnrollment As YesNoToggle
    Friend WithEvents btnRebootScanner As HelperLibrary.AdvButton
    Friend WithEvents lblDeleteBiometric As System.Windows.Forms.Label
    Friend WithEvents txtBiometricToDelete As System.Windows.Forms.TextBox
    Friend WithEvents btnDeleteBiometric As HelperLibrary.AdvButton
    Friend WithEvents lblIgnoreScansClarification As System.Windows.Forms.Label
    Friend WithEvents lblIgnoreMultipleScansReceived As System.Windows.Forms.Label
    Friend WithEvents chkIgnoreMultipleScansReceived As YesNoToggle

#Region "views"
    ''' <summary>
    ''' Because this counter is a field rather than a local, its value persists between calls and is
    ''' shared by every member of the form that reads or writes it. A loop that calls another member
    ''' which also uses i can therefore see its count changed.
    ''' </summary>
    Private i As Integer
    Private CellText As String

    Private GuestQuestionColumnHeader As System.Windows.Forms.ColumnHeader
    Private ViewsColumnHeader As System.Windows.Forms.ColumnHeader
    Private ReturningButtonsColumnHeader As System.Windows.Forms.ColumnHeader
    Private StatusesButtonsColumnHeader As System.Windows.Forms.ColumnHeader

    ''' <summary>
    ''' These ListViewItem fields start as Nothing. They hold only a reference to an item, so the
    ''' item stays owned by whichever ListView it was added to.
    ''' </summary>
    Private LstiViews As System.Windows.Forms.ListViewItem
    Private CurrentListViewItem As System.Windows.Forms.ListViewItem
    ''' <summary>
    ''' As an Integer field this defaults to 0 until assigned, so 0 cannot be told apart from "not
    ''' yet set" by value alone.
    ''' </summary>
    Private CurrentView As Integer
    ''' <summary>
    ''' This data set, like the other DataSet fields below, starts as Nothing and must be assigned
    ''' before its Tables are read.
    ''' </summary>
    Private ViewsDS As System.Data.DataSet

    Private LstiReturningButtons As System.Windows.Forms.ListViewItem
    Private CurrentReturnButtonSys As Integer
    Private ReturningButtonsDS As System.Data.DataSet

    Private LstiStatusesButtons As System.Windows.Forms.ListViewItem
    Private CurrentStatusesButtonSys As Integer
    Private StatusesButtonsDS As System.Data.DataSet


#End Region

#Region "Visitor Management"
#Region "Variables"


    Private m_templateImage As Image
    ''' <summary>
    ''' These lists start as Nothing rather than empty, so adding to them or looping over them
    ''' before assignment throws NullReferenceException.
    ''' </summary>
    Private m_CustomColumns As List(Of BDCustomColumns)
    Private m_PrintingLabelCustomColumns As List(Of BDCustomColumns)
    Private m_DataTypeFormats As List(Of BDDataTypeFormats)

    ''' <summary>
    ''' These data tables start as Nothing. Unless they are added to a shared DataSet, they carry no
    ''' relations or constraints between one another.
    ''' </summary>
    Private tableBackgrounds As DataTable
    Private tableLabels As DataTable
    Private tableButtons As DataTable
    Private tableTextBoxes As DataTable
    Private tableCustomControls As DataTable
    Private tablePopups As DataTable

    Private currentTab As AdminTabPages

    ''' <summary>
    ''' FilterInfoCollection enumerates the DirectShow devices of the requested category when it is
    ''' constructed, so it lists only the devices present at that moment. Unlike the other state
    ''' fields it is Public, so code outside the form can read or replace it.
    ''' </summary>
    Public videoDevices As AForge.Video.DirectShow.FilterInfoCollection

    ''' <summary>
    ''' Bitmap and Image wrap GDI+ resources. Replacing such a field without calling Dispose on the
    ''' old object leaves that memory held until finalization.
    ''' </summary>
    Private sourceImage As Bitmap
#End Region

#End Region

    ''' <summary>
    ''' These are two separate references of the same type. If both are pointed at one object, a
    ''' change made through either one shows in both, so keeping them apart needs distinct
    ''' instances.
    ''' </summary>
    Private editScreeningSettings As BDScreeningSettings
    Private currentScreeningSettings As BDScreeningSettings

    ''' <summary>
    ''' A Boolean field defaults to False when the form is created and keeps its last assigned value
    ''' for the life of the form instance.
    ''' </summary>
    Private testLoginBeforeSaveSuccess As Boolean


End Class
