' Releases the admin form's data sets, template and label images, printing-label objects and
' designer tables when the form is disposed. Disposable members are checked for Nothing, disposed,
' then cleared. Plain references are only cleared. A forced garbage collection follows, and any
' exception is logged rather than raised.
Imports System.ComponentModel
Imports HelperLibrary
Imports CefSharp
Imports CefSharp.WinForms
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports DAEIOBoard
Imports System.IO.Ports
Imports ElreVex.FundAllocationDeniedReasonName
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.Drawing.Printing
Imports EioboardAppUtilityService
Imports EioboardAppUtilityClientService
Imports Sytaria.IDCheck
Imports System.Media
Imports DevExpress.XtraEditors
Imports Settings = DAEIOBoard.Settings
Imports PrintingLabels

Imports DPFP
Imports DPFP.Capture
Imports DPFP.Verification
Imports ElreVex.CefUI

Imports EBLP
Imports EBInstaller

Imports System.Management
Imports Sytaria.IDCheck.Scanning

Imports AForge.Video
Imports AForge.Video.DirectShow

Partial Public Class frmAdmin
    Inherits ElreVex.frmBase

#Region "Popup/questions view fields"


#End Region

#Region "TemplateDesigner variables"


#End Region

#Region "Face Detect Code"
    ''' <summary>
    ''' Camera source from AForge.Video.DirectShow, declared WithEvents so handlers in the partial
    ''' class can attach with Handles clauses.
    ''' </summary>
    Public WithEvents videoDevice As VideoCaptureDevice

#End Region

    Private Sub frmAdmin_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            ' These references are only cleared, not disposed, so their objects become collectable
            ' once nothing else holds them.
            m_CustomColumns = Nothing
            m_PrintingLabelCustomColumns = Nothing
            m_DataTypeFormats = Nothing
            m_emptyCustomColumn = Nothing

            ' Each disposable follows the same order: test for Nothing, Dispose, then set to
            ' Nothing, so a second run skips it and later code finds Nothing rather than a
            ' disposed object.
            If Not ViewsDS Is Nothing Then
                ViewsDS.Dispose()
                ViewsDS = Nothing
            End If

            If Not ReturningButtonsDS Is Nothing Then
                ReturningButtonsDS.Dispose()
                ReturningButtonsDS = Nothing
            End If

            If Not StatusesButtonsDS Is Nothing Then
                StatusesButtonsDS.Dispose()
                StatusesButtonsDS = Nothing
            End If

            If Not m_templateImage Is Nothing Then
                m_templateImage.Dispose()
                m_templateImage = Nothing
            End If

            If Not m_PrintingLabel Is Nothing Then
                m_PrintingLabel.Dispose()
                m_PrintingLabel = Nothing
            End If

            If Not g_PrintingLabel Is Nothing Then
                g_PrintingLabel.Dispose()
                g_PrintingLabel = Nothing
            End If

            Dim tmpImg As Image

            ' Disposing a DataTable does not dispose Image objects held in its cells, so each
            ' row's two image columns are disposed first; TryCast gives Nothing for DBNull or
            ' non-image values, which are skipped.
            If Not tableBackgrounds Is Nothing Then
                For Each dr As DataRow In tableBackgrounds.Rows
                    tmpImg = TryCast(dr("OriginalImage"), Image)
                    If Not tmpImg Is Nothing Then tmpImg.Dispose()

                    tmpImg = TryCast(dr("Image"), Image)
                    If Not tmpImg Is Nothing Then tmpImg.Dispose()

                Next
                tableBackgrounds.Dispose()
                tableBackgrounds = Nothing
            End If

            If Not tableLabels Is Nothing Then
                tableLabels.Dispose()
                tableLabels = Nothing
            End If

            If Not tableButtons Is Nothing Then
                tableButtons.Dispose()
                tableButtons = Nothing
            End If

            If Not tableTextBoxes Is Nothing Then
                tableTextBoxes.Dispose()
                tableTextBoxes = Nothing
            End If

            If Not tableCustomControls Is Nothing Then
                tableCustomControls.Dispose()
                tableCustomControls = Nothing
            End If

            If Not tablePopups Is Nothing Then
                tablePopups.Dispose()
                tablePopups = Nothing
            End If


            ' Forces a collection so the memory released above is reclaimed now rather than at the
            ' next automatic collection.
            GC.Collect()
        Catch ex As Exception
            ' An exception skips the remaining steps; it is logged and not rethrown, so the
            ' Disposed event still completes normally.
            Log.WriteLine(ex)
        End Try
    End Sub


End Class
