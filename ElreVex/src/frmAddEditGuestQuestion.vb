' Declares the state of a designer-generated Windows Forms dialog: WithEvents control fields,
' public nullable identifiers and a current question object, private lists, a default-value
' string, an optional text box and a boolean flag. The constructor runs InitializeComponent to
' build the layout. Dispose releases the component container before the base form.
Imports System.Drawing
Imports DevExpress.Utils.Editors
Imports DevExpress.XtraEditors
Imports DAEIOBoard.BasicData
Imports DAEIOBoard.Service.Guest
Imports DAEIOBoard.Service.Basic
Imports DAEIOBoard.Utility
Imports DAEIOBoard
Imports WebColorDialog
Imports ElreVex.GuestCustomizations
Imports Sytaria.IDCheck
Imports HelperLibrary.NewGroupTreeSelectionForm
Imports HelperLibrary.Dialog
Imports System.ComponentModel
Imports DAEIOBoard.Service.Printer
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAddEditGuestQuestion
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkHideOnPrereg As ElreVex.YesNoToggle
    Friend WithEvents chkRequireOnPrereg As ElreVex.YesNoToggle
    Friend WithEvents lblHostProfiles As System.Windows.Forms.Label
    Friend WithEvents flpLoader As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pbLoader As AForge.Controls.PictureBox

#Region "Properties"

    ''' <summary>
    ''' Nullable, so a caller can leave these without a value, which is distinct from zero.
    ''' </summary>
    Property CurrentQuestionProfileSys() As System.Nullable(Of Integer)
    Property CurrentQuestionSys() As System.Nullable(Of Integer)
    ''' <summary>
    ''' These auto-implemented properties have New initializers, so each list starts empty rather
    ''' than Nothing.
    ''' </summary>
    Private Property Questions() As New List(Of BDQuestion)
    Property CurrentQuestion() As BDQuestion
    Private Property CustomColumns() As New List(Of BDCustomColumns)
    Private Property HereToSeeProfiles() As New List(Of BDGuestHereToSeeProfile)
    Private Property BDExtendedProperties() As New List(Of BDExtendedProperty)

    Private defaultValue As String

    ''' <summary>
    ''' Its WithEvents handlers attach only once a TextBox is assigned.
    ''' </summary>
    Private WithEvents txtDefaultValue As TextBox = Nothing

    Private rerunBWLoadFile As Boolean = False

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposes the container only on explicit disposal, and only when it exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Form's dispose runs in both cases.
        MyBase.Dispose(disposing)
    End Sub

End Class
