' Builds the designer half of a Windows form, declaring its WithEvents controls along with the
' view-editing state kept in DataSets, dictionaries and lists. The constructor runs
' InitializeComponent, which has to happen before any of the declared controls are used. Dispose
' releases the components container and then hands off to the base form.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Filtering
Imports DAEIOBoard.BasicData
Imports HelperLibrary
Imports AForge
Imports AForge.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAddEditView
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtFontSize As System.Windows.Forms.TextBox
    Friend WithEvents txtRepeatColumnSet As System.Windows.Forms.TextBox
    Friend WithEvents txtInterval As System.Windows.Forms.TextBox
    Friend WithEvents lblTimes As System.Windows.Forms.Label
    Friend WithEvents lblMintues As System.Windows.Forms.Label
    Friend WithEvents lblInterval As System.Windows.Forms.Label
    Friend WithEvents lblRepeatColumnSet As System.Windows.Forms.Label
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents lblFontColor As System.Windows.Forms.Label
    Friend WithEvents lblSortColumn As System.Windows.Forms.Label
    Friend WithEvents tabHTMLBoards As System.Windows.Forms.TabPage
    Friend WithEvents lstHTMLBoards As System.Windows.Forms.ListView
    Friend WithEvents btnHTMLResources As System.Windows.Forms.Button
    Friend WithEvents btnHTMLDesigner As System.Windows.Forms.Button
    Friend WithEvents rbDisplayResources As System.Windows.Forms.RadioButton
    Friend WithEvents viewLoader As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pbViewLoader As AForge.Controls.PictureBox

    'Variable Interval is use for custom interval that admin typed
    Dim Interval As Int32
    ''' <summary>
    ''' These are Nullable so that an unset scroll interval stays distinct from an interval of zero.
    ''' </summary>
    Dim autoScrollInterval As Nullable(Of Int32)
    Dim groupScrollInterval As Nullable(Of Int32)

    Public ViewId As Int32
    'for variable of check box
    Dim checkBoxWidth As Integer = 100
    Dim checkBoxHeight As Integer = 15
    Private dsView As DataSet
    Private dsViewColumns As DataSet
    Private dsViewFilters As DataSet
    Private dsViewGroupByHeaders As DataSet
    Private dsHTMLBoards As DataSet
    ''' <summary>
    ''' Unlike the collections declared after it, this list starts as Nothing, so it must be
    ''' assigned before any member is called on it.
    ''' </summary>
    Dim listOfInVisibleCheckBoxes As HelperLibrary.ArrayList(Of CheckBox)
    Dim listOfCustomHeaders As New Dictionary(Of Int32, String)
    Dim listOfGroupByHeaders As New Dictionary(Of Int32, System.Data.DataRow)
    Dim listOfVisibleColumnSys As New HelperLibrary.ArrayList(Of Int32)
    Dim customColumnsList As New List(Of DAEIOBoard.BasicData.BDCustomColumns)
    Dim dataTypeFormatList As List(Of DAEIOBoard.BasicData.BDDataTypeFormats) = New List(Of DAEIOBoard.BasicData.BDDataTypeFormats)()
    ''' <summary>
    ''' This holds a radio button's name as a string rather than a reference to the control.
    ''' </summary>
    Dim currentDisplayType As String = "rbDisplayUsers" 'Default to User
    Private activeBoard As Integer = -1

    ''' <summary>
    ''' dgvColumns starts as Nothing, while the two header grids are created by their field
    ''' initializers, which run before the constructor body and therefore before
    ''' InitializeComponent.
    ''' </summary>
    Friend WithEvents dgvColumns As System.Windows.Forms.DataGridView
    Friend WithEvents dgvColumnHeaders As New System.Windows.Forms.DataGridView
    Friend WithEvents dgvGroupByHeaders As New System.Windows.Forms.DataGridView

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components are released only on an explicit dispose, when disposing is True, and
        ' only if components is not Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs on every call, after the components have been released.
        MyBase.Dispose(disposing)
    End Sub
End Class
