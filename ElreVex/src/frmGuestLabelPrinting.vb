' Runs the guest label-printing screen. It lists the installed label printers that use the native
' driver suffix, previews the configured template and prints it for the current guest, then ends
' the guest session. On load the form fills the printer list, selects the configured printer,
' loads the template into the shared g_PrintingLabel and validates the setup. After that, each
' change of printer selection runs the validation again and refreshes lblError and the Print
' button. The shared LoadTemplate, FormatTemplate, CheckErrors and Print members work without a
' form instance: loading initializes and then formats, formatting fills the template objects from
' the contact's custom column values, and printing formats when needed, validates by throwing, and
' then prints.
Imports DAEIOBoard
Imports PrintingLabels
Imports HelperLibrary
Imports System.Runtime.InteropServices
Imports System.IO

Public Class frmGuestLabelPrinting
    Inherits frmGuestBase

    Private Sub frmGuestLabelPrinting_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub frmGuestLabelPrinting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.DoubleBuffered = True

            Log.WriteLine("Loading GuestLabelPrinting Form")

            ' resize
            globalClass.ResizeFormControls(Me, 16)

            ' GlobalMessages
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Print, cmdPrint, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Done, cmdClose, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.LabelPrinting, lblWelcome, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Printer, lblPrinter, True)

            ' For automatic Multilingual translation
            cmdPrint.Tag = GlobalMessages.ButtonMessages.Print
            cmdClose.Tag = GlobalMessages.ButtonMessages.Done

            FillPrintersCombo()

            ' The stored printer name carries the native-driver suffix, but the list shows names
            ' without it, so the suffix is removed before matching. If nothing ends up selected,
            ' the next check falls back to the placeholder entry at index 0.
            cmbPrinter.SelectedItem = g_LabelPrintingPrinterName.Replace(" (DYMO Native)", "")

            If cmbPrinter.SelectedIndex < 0 Then
                cmbPrinter.SelectedIndex = 0
            End If

            ' The template loads after the printer is chosen. CheckErrorsInternally then runs last
            ' and overwrites any lblError text the template load set, without probing whether the
            ' printer is connected.
            LoadTemplateInternally(g_LabelPrintingTemplatePath)

            CheckErrorsInternally()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestLabelPrinting_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Assigning Nothing through the property clears the preview control and disposes the
            ' image the form held.
            TemplateImage = Nothing


            GC.Collect()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmbPrinter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPrinter.SelectedIndexChanged
        Try
            ' The connection check is off by default here, so changing the selection only updates
            ' the error text and the Print button state.
            CheckErrorsInternally()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each guest-flow form is closed in its own Try so that one failing Close does not stop the
    ''' others, and each global reference is set to Nothing. After that the session is logged off,
    ''' the shared label's values are cleared, the main screen is shown and this form's global
    ''' reference is dropped.
    ''' </summary>
    Private Sub GuestLogOff()
        'Close all forms
        If AssignIDForm IsNot Nothing Then
            Try
                AssignIDForm.Close() : AssignIDForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        If GuestToSeeForm IsNot Nothing Then
            Try
                GuestToSeeForm.Close() : GuestToSeeForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        If GuestCompanyForm IsNot Nothing Then
            Try
                GuestCompanyForm.Close() : GuestCompanyForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        If GuestSignInForm IsNot Nothing Then
            Try
                GuestSignInForm.Close() : GuestSignInForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        If GuestSignOutForm IsNot Nothing Then
            Try
                GuestSignOutForm.Close() : GuestSignOutForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        If GuestLoginForm IsNot Nothing Then
            ' The login form stays open when it is the configured startup form, which is matched
            ' by either of these two names.
            If g_StartUpForm <> "Guest Login" AndAlso g_StartUpForm <> "Visitor Login" Then
                Try
                    GuestLoginForm.Close() : GuestLoginForm = Nothing
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            End If
        End If
        If GuestConfirmationForm IsNot Nothing Then
            Try
                GuestConfirmationForm.Close() : GuestConfirmationForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        LogOff(True)
        ' Removes the values FormatTemplate wrote into the shared label for this guest, so they
        ' are not printed for the next one.
        g_PrintingLabel.ClearObjectValues()
        ShowDefaultMainScreen(False, False, Me, False)
        GuestLabelPrintingForm = Nothing
    End Sub

#Region "TemplateImage"

    ''' <summary>
    ''' Image currently shown in PictureBoxTemplate and owned by this form; the property setter
    ''' disposes the previous one.
    ''' </summary>
    Private m_templateImage As Image
    Public Property TemplateImage As Image
        Get
            Return m_templateImage
        End Get
        Set(value As Image)
            ' The picture box switches to the new image before the old one is disposed, so the
            ' control is never left pointing at a disposed image.
            PictureBoxTemplate.Image = value

            If m_templateImage IsNot Nothing Then
                m_templateImage.Dispose()
                m_templateImage = Nothing
            End If
            m_templateImage = value
        End Set
    End Property

    ''' <summary>
    ''' When the shared label is Nothing, nothing happens. Otherwise the label is loaded and, if
    ''' formatting succeeded, rendered as a PNG for the preview. If it is not formatted, the preview
    ''' is cleared and lblError asks for a template to be configured.
    ''' </summary>
    Private Sub LoadTemplateInternally(ByVal templateFileName As String)
        If g_PrintingLabel IsNot Nothing Then
            LoadTemplate(g_PrintingLabel, templateFileName)

            If g_PrintingLabel.IsFormatted Then
                TemplateImage = g_PrintingLabel.RenderToPngImage
            Else
                TemplateImage = Nothing

                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseConfigureATemplateForPrintingLabel, lblError, True)
            End If
        End If
    End Sub

#End Region

#Region "Printing Functions"

    Public Shared Sub LoadTemplate(ByRef printingLabel As PrintingLabel)
        ' Uses the configured template path.
        LoadTemplate(printingLabel, g_LabelPrintingTemplatePath)
    End Sub

    ''' <summary>
    ''' Assigns the path, then initializes from it only if the label is not yet initialized and the
    ''' path is non-empty. After that it formats only if not yet formatted. An already initialized
    ''' label is not reloaded from a new path. Exceptions are logged here and not thrown, so callers
    ''' check IsFormatted afterwards.
    ''' </summary>
    Public Shared Sub LoadTemplate(ByRef printingLabel As PrintingLabel, ByVal templateFileName As String)
        Log.WriteLine("Guest Label Printing: Start Load Template")
        If printingLabel IsNot Nothing Then
            printingLabel.TemplateFileName = templateFileName

            Try
                If Not printingLabel.IsInitialized AndAlso Not String.IsNullOrEmpty(printingLabel.TemplateFileName) Then
                    printingLabel.Initialize(printingLabel.TemplateFileName)
                End If

                If Not printingLabel.IsFormatted Then
                    FormatTemplate(printingLabel)
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Makes two passes over the template objects. The first collects the custom column ids mapped
    ''' to supported objects. The second runs after one query for the current contact's values and
    ''' writes the matching values into the objects. No query runs unless a column is mapped, an
    ''' organization is set and o.CurrentUser has a positive ContactSys.
    ''' </summary>
    Public Shared Sub FormatTemplate(ByRef printingLabel As PrintingLabel)
        Dim customColumns As New List(Of Integer)
        Dim customColumnSys As Integer
        Dim dsContactColumnValues As DataSet
        Dim objectType As DTypeObject
        Dim templatedImage As Image = Nothing
        Dim imgData As MemoryStream = Nothing
        Dim settingValueTypeSys As VisitorsIDBLL.SettingValueTypes
        Dim settingValueTypeSysInt As Integer = 0
        Dim imageCodeInt As Integer = 0

        If printingLabel IsNot Nothing AndAlso printingLabel.IsInitialized Then
            For Each objectName As String In printingLabel.ObjectNames
                If IsLabelPrinterObjectTypeSupported(printingLabel.GetObjectType(objectName)) Then
                    ' An id of 0 or less means the object has no mapped user field. Duplicates are
                    ' kept, so two objects mapped to column 7 give [7, 7].
                    customColumnSys = GetLabelTemplateUserField(printingLabel.TemplateFileName, objectName)

                    If customColumnSys > 0 Then
                        customColumns.Add(customColumnSys)
                    End If
                End If
            Next

            If customColumns.Count > 0 AndAlso g_OrganizationSys > 0 AndAlso o IsNot Nothing AndAlso o.CurrentUser IsNot Nothing AndAlso o.CurrentUser.ContactSys > 0 Then
                Log.WriteLine($"Preparing to print. Getting contact info with following values: ContactSys: {o.CurrentUser.ContactSys}, GuestLogSys: {o.CurrentUser.GuestLogSys}, CustomColumns: {ListToString(customColumns)}")

                ' A positive GuestLogSys limits the values to that visit. Otherwise Nothing is
                ' passed in its place.
                If o.CurrentUser.GuestLogSys > 0 Then
                    dsContactColumnValues = daBoard.GetContactAllColumnValuesFormatted(g_OrganizationSys, o.CurrentUser.ContactSys, o.CurrentUser.GuestLogSys, customColumns, False)
                Else
                    dsContactColumnValues = daBoard.GetContactAllColumnValuesFormatted(g_OrganizationSys, o.CurrentUser.ContactSys, Nothing, customColumns, False)
                End If

                ' Both key columns must exist in the first table. If either is missing, or no data
                ' came back, no object is set and the contact id is logged.
                If dsContactColumnValues IsNot Nothing AndAlso dsContactColumnValues.Tables.Count > 0 AndAlso dsContactColumnValues.Tables(0).Columns.Contains("CustomColumnSys") AndAlso dsContactColumnValues.Tables(0).Columns.Contains("ColumnValue") Then
                    For Each objectName As String In printingLabel.ObjectNames
                        objectType = printingLabel.GetObjectType(objectName)

                        If IsLabelPrinterObjectTypeSupported(objectType) Then
                            customColumnSys = GetLabelTemplateUserField(printingLabel.TemplateFileName, objectName)
                            If customColumnSys > 0 Then
                                ' Every row whose CustomColumnSys matches is applied, so several
                                ' matching rows set the same object once each, in row order.
                                For Each row As DataRow In dsContactColumnValues.Tables(0).Rows
                                    If Convert.ToInt32(row("CustomColumnSys")) = customColumnSys Then
                                        Try
                                            If objectType = DTypeObject.Image Then
                                                ' Anything left over from an earlier row is released
                                                ' before a new image is built.
                                                templatedImage?.Dispose() : templatedImage = Nothing
                                                imgData?.Dispose() : imgData = Nothing

                                                ' The setting type starts as None. Only a numeric
                                                ' value that is a defined member of
                                                ' SettingValueTypes replaces it. Non-numeric text or
                                                ' an undefined number keeps None, and then the image
                                                ' branch below sets nothing.
                                                settingValueTypeSys = VisitorsIDBLL.SettingValueTypes.None
                                                If dsContactColumnValues.Tables(0).Columns.Contains("SettingValueTypeSys") AndAlso
                                                    Not String.IsNullOrWhiteSpace(Convert.ToString(row("SettingValueTypeSys"))) Then

                                                    settingValueTypeSysInt = 0
                                                    If Integer.TryParse(Convert.ToString(row("SettingValueTypeSys")), settingValueTypeSysInt) AndAlso [Enum].IsDefined(GetType(VisitorsIDBLL.SettingValueTypes), settingValueTypeSysInt) Then
                                                        settingValueTypeSys = DirectCast(settingValueTypeSysInt, VisitorsIDBLL.SettingValueTypes)
                                                    End If
                                                End If

                                                ' Only these two setting types are resolved into
                                                ' pictures. Any other type on an Image object leaves
                                                ' that object unchanged.
                                                If settingValueTypeSys = VisitorsIDBLL.SettingValueTypes.IDImage OrElse
                                                    settingValueTypeSys = VisitorsIDBLL.SettingValueTypes.BadgeHistoryImage Then

                                                    Dim imgCode As String = Nothing

                                                    ' The unformatted value is preferred. The formatted
                                                    ' ColumnValue is used only when the unformatted
                                                    ' column is absent or blank.
                                                    If dsContactColumnValues.Tables(0).Columns.Contains("UnformattedColumnValue") AndAlso Not String.IsNullOrWhiteSpace(Convert.ToString(row("UnformattedColumnValue"))) Then
                                                        imgCode = Convert.ToString(row("UnformattedColumnValue"))
                                                    ElseIf Not String.IsNullOrWhiteSpace(Convert.ToString(row("ColumnValue"))) Then
                                                        imgCode = Convert.ToString(row("ColumnValue"))
                                                    End If

                                                    If Not String.IsNullOrWhiteSpace(imgCode) Then
                                                        ' The value may be a file name or a path. Only its
                                                        ' base name is kept, and it must parse as a positive
                                                        ' integer image id. For example, "photos/42.jpg"
                                                        ' gives 42, while "photo.jpg" gives no id and no
                                                        ' image.
                                                        imgCode = Path.GetFileNameWithoutExtension(imgCode)
                                                        imageCodeInt = 0

                                                        If Not String.IsNullOrWhiteSpace(imgCode) Then
                                                            If Integer.TryParse(imgCode, imageCodeInt) AndAlso imageCodeInt > 0 Then
                                                                ' Only the first image record returned is used. Its
                                                                ' FileName is downloaded for the organization and
                                                                ' wrapped in a stream.
                                                                Dim img As BasicData.BDImage = daBoard.GetImages(imageCodeInt, True, False).ToList(Of BasicData.BDImage).FirstOrDefault
                                                                If img IsNot Nothing Then
                                                                    imgData = New MemoryStream(daBoard.DownloadImage(g_OrganizationSys, img.FileName))
                                                                End If
                                                            End If

                                                        End If

                                                        If imgData IsNot Nothing Then
                                                            Log.WriteLine($"Printing with image, columnValue: {imgCode}")

                                                            ' The stream is decoded into a bitmap and scaled to
                                                            ' 204 by 204 before it is assigned to the label
                                                            ' object.
                                                            templatedImage = ImageProcessor.ResizeImage(New Bitmap(Image.FromStream(imgData)), 204, 204)

                                                            printingLabel.SetObjectValue(objectName, templatedImage)
                                                        Else
                                                            Log.WriteLine($"No imageData found: columnValue: {imgCode}, parsed columnValue: {imageCodeInt}")
                                                        End If
                                                    Else
                                                        Log.WriteLine("No image found, columnValue was empty")
                                                    End If
                                                End If
                                            Else
                                                printingLabel.SetObjectValue(objectName, Convert.ToString(row("ColumnValue")))
                                            End If
                                        Catch nfex As NotSupportedException
                                            Log.WriteLine(New NotSupportedException($"[Printing Label]: Cannot set label object '{objectName}' of type '{objectType.ToString}.{Environment.NewLine}Template: {printingLabel.TemplateFileName}", nfex))
                                        Finally
                                            ' The image and stream are disposed after every
                                            ' matched row, whatever the outcome, so nothing
                                            ' carries over to the next object or row.
                                            If templatedImage IsNot Nothing Then
                                                templatedImage.Dispose() : templatedImage = Nothing
                                            End If
                                            If imgData IsNot Nothing Then
                                                imgData.Dispose() : imgData = Nothing
                                            End If
                                        End Try
                                    End If
                                Next
                            End If
                        End If
                    Next
                Else
                    Log.WriteLine($"No data found for user with contactsys: {o.CurrentUser.ContactSys}")
                End If

            End If

            Log.WriteLine("Label Printing: End Format Template")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list as a placeholder at index 0 followed by each printer whose name has the
    ''' vendor prefix and the native-driver suffix, shown without the suffix. If enumeration fails,
    ''' only the placeholder remains. The previous selection is applied again by text, and index 0
    ''' is the fallback.
    ''' </summary>
    Public Sub FillPrintersCombo()
        Dim printers As New List(Of String)
        printers.Add("[Choose a Printer]")
        Try
            For Each printerName As String In PrintingLabels.PrintingLabel.GetPrinterNames()
                If printerName.StartsWith("DYMO") AndAlso printerName.EndsWith(" (DYMO Native)") Then
                    printers.Add(printerName.Replace(" (DYMO Native)", ""))
                End If
            Next
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Dim selectedPrinter As String = TryCast(cmbPrinter.SelectedItem, String)

        cmbPrinter.Items.Clear()
        For Each s As String In printers
            cmbPrinter.Items.Add(s)
        Next

        cmbPrinter.SelectedItem = selectedPrinter

        If cmbPrinter.SelectedIndex < 0 Then
            cmbPrinter.SelectedIndex = 0
        End If
    End Sub

    Public Sub HandleControls()
        ' Printing needs a real entry chosen, since index 0 is the placeholder. It also needs a
        ' configured printer name that is still non-empty after the suffix is removed.
        cmdPrint.Enabled = cmbPrinter.SelectedIndex > 0 AndAlso Not String.IsNullOrEmpty(g_LabelPrintingPrinterName.Replace(" (DYMO Native)", ""))

        ' The error label is shown only when it holds non-blank text.
        lblError.Visible = lblError.Text.Trim.Length > 0
    End Sub

    Public Shared Function CheckErrors(Optional ByVal checkIsPrinterConnected As Boolean = True, Optional ByVal throwException As Boolean = False) As String
        ' Validates against the configured printer with the suffix removed.
        Return CheckErrors(g_LabelPrintingPrinterName.Replace(" (DYMO Native)", ""), checkIsPrinterConnected, throwException)
    End Function

    ''' <summary>
    ''' Checks run in priority order and only the first problem is reported: no template path,
    ''' template file missing, then, only when asked, no printer name or a placeholder name starting
    ''' with "[", then printer not connected. An empty string means no problem. With throwException
    ''' set, the message is thrown as an Exception.
    ''' </summary>
    Public Shared Function CheckErrors(ByVal printerName As String,
                                          Optional ByVal checkIsPrinterConnected As Boolean = True,
                                          Optional ByVal throwException As Boolean = False) As String

        Dim errorMessage As String = String.Empty

        If String.IsNullOrEmpty(g_LabelPrintingTemplatePath) Then
            errorMessage = GlobalMessages.GetText(GlobalMessages.LabelMessages.PleaseConfigureATemplateForPrintingLabel)
        ElseIf Not File.Exists(g_LabelPrintingTemplatePath) Then
            errorMessage = GlobalMessages.GetText(GlobalMessages.LabelMessages.LabelTemplateIsNotFound)
        ElseIf checkIsPrinterConnected Then
            If String.IsNullOrEmpty(printerName) OrElse printerName.StartsWith("[") Then
                errorMessage = GlobalMessages.GetText(GlobalMessages.LabelMessages.NoPrinterIsSelected)
            ElseIf Not PrintingLabels.PrintingLabel.CheckIsPrinterConnected(printerName) Then
                errorMessage = GlobalMessages.GetText(GlobalMessages.LabelMessages.PrinterIsNotConnected)
            End If
        End If

        If throwException AndAlso Not String.IsNullOrEmpty(errorMessage) Then
            Throw New Exception(errorMessage)
        End If

        Return errorMessage
    End Function

    ''' <summary>
    ''' An index of 0 or less gives the select-a-printer message without calling CheckErrors.
    ''' Otherwise the combo text is checked, without the connection probe unless requested. The
    ''' result is True when lblError ends up empty.
    ''' </summary>
    Private Function CheckErrorsInternally(Optional ByVal checkIsPrinterConnected As Boolean = False) As Boolean
        If cmbPrinter.SelectedIndex <= 0 Then
            lblError.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.PleaseSelectAPrinter)
        Else
            lblError.Text = CheckErrors(Convert.ToString(cmbPrinter.SelectedItem), checkIsPrinterConnected)
        End If

        HandleControls()

        Return (lblError.Text = String.Empty)
    End Function

    Public Shared Sub Print(ByRef printingLabel As PrintingLabel, Optional ByVal suppressErrors As Boolean = True)
        ' Prints to the configured printer with the suffix removed.
        Print(printingLabel, g_LabelPrintingPrinterName.Replace(" (DYMO Native)", ""), suppressErrors)
    End Sub

    ''' <summary>
    ''' Any failure before or during printing is caught, and one log line records the printer,
    ''' template, visitor and status. The error is thrown again, wrapped, only when suppressErrors
    ''' is False, so the default call never throws to its caller.
    ''' </summary>
    Public Shared Sub Print(ByRef printingLabel As PrintingLabel, ByVal printerName As String, Optional ByVal suppressErrors As Boolean = True)
        Dim status As String = String.Empty
        Dim visitorName As String = String.Empty
        Dim ex As Exception = Nothing

        Try
            If printingLabel Is Nothing Then
                Throw New NullReferenceException("PrintingLabel object cannot be null.")
            End If
            If printingLabel.TemplateFileName Is Nothing Then
                Throw New NullReferenceException("Printing Template object cannot be null.")
            End If

            If Not printingLabel.IsFormatted Then
                FormatTemplate(printingLabel)
            End If

            ' This throws on the first validation problem and includes the connection check, so
            ' printingLabel.Print is reached only when validation passes.
            CheckErrors(printerName, True, True)

            If o IsNot Nothing AndAlso o.CurrentUser IsNot Nothing Then
                ' The visitor name is used only for the log line.
                visitorName = o.CurrentUser.GuestName
            End If

            printingLabel.Print(printerName)

            status = "Successfully"
        Catch fex As Exception
            ex = fex
            status = "Error" & Environment.NewLine & AdvMessageBox.PrintExceptionRec(fex)
        End Try

        Log.WriteLine($"[LabelPrinter]: Printer Name: {printerName}, Template: {printingLabel.TemplateFileName}, Visitor Name: {visitorName}, Printing Status: {status}")

        If ex IsNot Nothing AndAlso Not suppressErrors Then
            Throw New Exception(ex.Message, ex)
        End If
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Try

            If g_PrintingLabel IsNot Nothing Then

                ' Errors are not suppressed here, so a failed print reaches AdvMessageBox.Show and
                ' the steps that end the guest session are skipped.
                Print(g_PrintingLabel, Convert.ToString(cmbPrinter.SelectedItem).Replace(" (DYMO Native)", ""), False)

                ' The guest is sent on and logged off only when the close-after-print setting is
                ' on. Otherwise the form stays open so the label can be printed again.
                If g_LabelPrintingClosePrintPreview Then
                    ' Success
                    If g_GuestSummaryEnabled Then
                        o.LoadForm.GuestSummary()
                    Else
                        MainScreenForm.CheckDoorAccess(False)
                    End If
                    GuestLogOff()
                End If
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Try
            ' The same hand-off as after a successful print, but without printing. Errors here are
            ' only logged.
            If g_GuestSummaryEnabled Then
                o.LoadForm.GuestSummary()
            Else
                MainScreenForm.CheckDoorAccess(False)
            End If
            GuestLogOff()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' True while the printer dropdown is open. The timer overrides below skip the base timer
    ''' behaviour during that time.
    ''' </summary>
    Private m_dropDownOpened As Boolean = False
    Private Sub cmbPrinter_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPrinter.DropDown
        m_dropDownOpened = True
    End Sub

    Private Sub cmbPrinter_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPrinter.DropDownClosed
        m_dropDownOpened = False
    End Sub

    Protected Overrides Sub timer_Tick(sender As Object, e As EventArgs)
        If Not m_dropDownOpened Then
            MyBase.timer_Tick(sender, e)

            ' While there is no preview, each tick starts bwPrintLabel with the argument
            ' "Confirmed" unless it is already busy, then tries to load the template again. Once a
            ' preview exists, both steps stop.
            If TemplateImage Is Nothing Then
                If Not MainScreenForm.bwPrintLabel.IsBusy Then
                    MainScreenForm.bwPrintLabel.RunWorkerAsync("Confirmed")
                End If

                LoadTemplateInternally(g_LabelPrintingTemplatePath)
            End If
        End If
    End Sub

    Protected Overrides Sub ResetTimer()
        ' Resetting is skipped while the dropdown is open, matching the tick override.
        If Not m_dropDownOpened Then
            MyBase.ResetTimer()
        End If
    End Sub

    ''' <summary>
    ''' Returns the organization's report templates as typed records. An empty result set or any
    ''' error gives an empty list, and the error is logged.
    ''' </summary>
    Public Shared Function GetUrlsCore() As List(Of DAEIOBoard.BasicData.BDTemplate)
        Dim urls As New List(Of DAEIOBoard.BasicData.BDTemplate)
        Try
            Dim ds As DataSet = daBoard.GetReportTemplateList(g_OrganizationSys, Nothing)
            If ds IsNot Nothing AndAlso ds.Tables?(0).Rows?.Count > 0 Then
                urls = ds.ToList(Of DAEIOBoard.BasicData.BDTemplate)(True)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
        Return urls
    End Function


    ''' <summary>
    ''' Joins the ids with ", " for log messages; for example, [3, 7, 7] gives "3, 7, 7", and an
    ''' empty list gives an empty string.
    ''' </summary>
    Public Shared Function ListToString(items As List(Of Integer)) As String
        Dim newList As String = ""
        Dim firstIteration As Boolean = True
        For Each item In items
            If firstIteration Then
                newList = newList & item
                firstIteration = False
            Else
                newList = newList & ", " & item
            End If
        Next

        Return newList
    End Function
End Class
