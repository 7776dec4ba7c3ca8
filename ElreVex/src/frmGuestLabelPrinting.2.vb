' Shows a preview of a label template filled with the current user's field values, lets the user
' pick a printer, prints the label and then logs the user off. On load the form fills the printer
' list, selects the configured printer, and calls the shared LoadTemplate. LoadTemplate
' initializes a PrintingLabel, maps each supported template object to a user field, fetches that
' field's values for the current contact and writes text or pictures into the label; the rendered
' PNG becomes the preview. CheckErrors validates the template and printer, CheckErrorsInternally
' shows the result in lblError, and HandleControls turns that into the Print button state. The
' shared LoadTemplate, CheckErrors and Print overloads work without a form instance by falling
' back to the global template path and printer name.
Imports ElreVex.Main
Imports DAEIOBoard.BasicData
Imports PrintingLabels
Imports System.Drawing.Printing
Imports System.IO
Imports DAEIOBoard.SettingTypes
Imports HelperLibrary

Public Class frmGuestLabelPrinting
    Inherits frmGuestBase


    ''' <summary>
    ''' Preview image owned by the form; it is replaced and disposed only through the TemplateImage
    ''' property.
    ''' </summary>
    Private m_templateImage As Image
    ''' <summary>
    ''' Label engine created with the form and disposed in FormClosed; LoadTemplateInternally and
    ''' cmdPrint_Click skip their work once it is Nothing.
    ''' </summary>
    Private m_PrintingLabel As New PrintingLabels.PrintingLabel

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

#Region " Code - lblWelcome "
    Private Sub frmGuestLabelPrinting_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub

    ''' <summary>
    ''' Order matters: the combo must be filled before the configured printer is selected, and the
    ''' template is loaded before the error check, so the Print button state reflects both.
    ''' </summary>
    Private Sub frmGuestLabelPrinting_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Log.WriteLine("Loading GuestLabelPrinting Form")


            globalClass.ResizeFormControls(Me, 16)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Print, cmdPrint, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Done, cmdClose, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.LabelPrinting, lblWelcome, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Printer, lblPrinter, True)

            cmdPrint.Tag = GlobalMessages.ButtonMessages.Print
            cmdClose.Tag = GlobalMessages.ButtonMessages.Done
            
            FillPrintersCombo()
            cmbPrinter.SelectedItem = g_LabelPrintingPrinterName
            ' If the configured name is not in the list, SelectedItem leaves the index at -1;
            ' falling back to 0 selects the "[Choose a Printer]" placeholder, which keeps Print
            ' disabled.
            If cmbPrinter.SelectedIndex < 0 Then cmbPrinter.SelectedIndex = 0

            LoadTemplateInternally(g_LabelPrintingTemplatePath)

            ' Validates without the printer connection check, which is deferred until Print is
            ' clicked.
            CheckErrorsInternally()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmGuestLabelPrinting_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Setting the property to Nothing clears the picture box and disposes the held preview
            ' image.
            TemplateImage = Nothing
            m_PrintingLabel.Dispose()
            ' Cleared after disposal so any later handler that tests m_PrintingLabel for Nothing
            ' does nothing instead of using a disposed label.
            m_PrintingLabel = Nothing
            GC.Collect()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmbPrinter_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbPrinter.SelectedIndexChanged
        Try
            ' Re-validates on every selection change, without checking the printer connection.
            CheckErrorsInternally()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Closes each open guest-flow form and clears its global reference, each in its own Try so one
    ''' failing Close does not stop the rest; afterwards the session is logged off, the main screen
    ''' is shown and this form's own global is cleared.
    ''' </summary>
    Private Sub GuestLogOff()

        If AssignIDForm IsNot Nothing Then
            Try
                AssignIDForm.Close()
                AssignIDForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        If GuestToSeeForm IsNot Nothing Then
            Try
                GuestToSeeForm.Close()
                GuestToSeeForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        If GuestCompanyForm IsNot Nothing Then
            Try
                GuestCompanyForm.Close()
                GuestCompanyForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        If GuestSignInForm IsNot Nothing Then
            Try
                GuestSignInForm.Close()
                GuestSignInForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        If GuestSignOutForm IsNot Nothing Then
            Try
                GuestSignOutForm.Close()
                GuestSignOutForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        If GuestLoginForm IsNot Nothing Then
            ' The login form is left open when it is the configured startup form, under either of
            ' the two startup names.
            If g_StartUpForm <> "Guest Login" AndAlso g_StartUpForm <> "Visitor Login" Then
                Try
                    GuestLoginForm.Close()
                    GuestLoginForm = Nothing
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            End If
        End If

        If GuestConfirmationForm IsNot Nothing Then
            Try
                GuestConfirmationForm.Close()
                GuestConfirmationForm = Nothing
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If

        LogOff()
        ShowDefaultMainScreen(False, False, Me, False)
        GuestLabelPrintingForm = Nothing

    End Sub

    Public Property TemplateImage() As Image
        Get
            Return m_templateImage
        End Get
        Set(value As Image)
            ' The picture box gets the new image before the old one is disposed, so it never shows
            ' an image that has already been disposed.
            PictureBoxTemplate.Image = value
            If m_templateImage IsNot Nothing Then
                m_templateImage.Dispose()
                m_templateImage = Nothing
            End If
            m_templateImage = value
        End Set
    End Property
   
    ''' <summary>
    ''' Fills the form's own label; a preview is rendered only when initialization succeeded,
    ''' otherwise the preview is cleared.
    ''' </summary>
    Private Sub LoadTemplateInternally(templateFileName As String)


        If m_PrintingLabel IsNot Nothing Then
            LoadTemplate(m_PrintingLabel, templateFileName)
            If m_PrintingLabel.IsInitialized Then
                TemplateImage = m_PrintingLabel.RenderToPngImage
            Else
                TemplateImage = Nothing
            End If
        End If
    End Sub

    Public Shared Sub LoadTemplate(ByRef printingLabel As PrintingLabel)
        LoadTemplate(printingLabel, g_LabelPrintingTemplatePath)
    End Sub

    ''' <summary>
    ''' Works in two passes over the template objects: the first collects the user field IDs to
    ''' query, the second writes each fetched value into its object. It returns early, leaving
    ''' objects unfilled, when the label is Nothing, the template fails to initialize, no field is
    ''' mapped, or there is no organization or current contact.
    ''' </summary>
    Public Shared Sub LoadTemplate(ByRef printingLabel As PrintingLabel, templateFileName As String)

        Dim objectsToLoadIDs As New List(Of Integer)
        Dim userFieldID As Integer
        Dim ds As DataSet

        Dim objectName As String
        Dim labelObjectType As PrintingLabels.ObjectType
        Dim labelImage As Drawing.Image = Nothing
        Dim memoStream As MemoryStream = Nothing
        Dim pictureColumnValue As String
        Dim valueTypeSys As DAEIOBoard.SettingValueTypes
        Dim valueTypeSys_Int As Integer = 0

        If printingLabel Is Nothing Then
            Exit Sub
        End If

        printingLabel.TemplateFileName = templateFileName
        Try

            ' An empty template name skips Initialize, so IsInitialized stays false and the method
            ' exits below; initialization exceptions are only logged.
            If Not String.IsNullOrEmpty(printingLabel.TemplateFileName) Then
                printingLabel.Initialize()
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
        If Not printingLabel.IsInitialized Then Exit Sub

        ' An object counts only when its type is supported and it maps to a field ID above zero; a
        ' field mapped from several objects is added once per object.
        For Each objectName In printingLabel.ObjectNames

            If Main.IsLabelPrinterObjectTypeSupported(printingLabel.GetObjectType(objectName)) Then
                userFieldID = Main.GetLabelTemplateUserField(templateFileName, objectName)
                If userFieldID > 0 Then
                    objectsToLoadIDs.Add(userFieldID)
                End If
            End If
        Next

        If objectsToLoadIDs.Count <= 0 OrElse g_OrganizationSys <= 0 OrElse o Is Nothing OrElse o.CurrentUser Is Nothing OrElse o.CurrentUser.ContactSys <= 0 Then Exit Sub

        ' The guest log key is passed only when it is positive; otherwise Nothing is passed in its
        ' place.
        If o.CurrentUser.GuestLogSys > 0 Then
            ds = daBoard.GetContactAllColumnValuesFormatted(CInt(g_OrganizationSys), CInt(o.CurrentUser.ContactSys), CInt(o.CurrentUser.GuestLogSys), objectsToLoadIDs)
        Else
            ds = daBoard.GetContactAllColumnValuesFormatted(CInt(g_OrganizationSys), CInt(o.CurrentUser.ContactSys), Nothing, objectsToLoadIDs)
        End If

        ' Both CustomColumnSys and ColumnValue are required because the loop below reads them from
        ' every row without further checks.
        If ds Is Nothing OrElse ds.Tables.Count <= 0 OrElse Not ds.Tables(0).Columns.Contains("CustomColumnSys") OrElse Not ds.Tables(0).Columns.Contains("ColumnValue") Then
            Exit Sub
        End If

        ' The second pass repeats the type and mapping checks, since the ID list above holds no
        ' link back to object names.
        For Each objectName In printingLabel.ObjectNames
            labelObjectType = printingLabel.GetObjectType(objectName)
            If Not Main.IsLabelPrinterObjectTypeSupported(labelObjectType) Then Continue For
            userFieldID = Main.GetLabelTemplateUserField(templateFileName, objectName)
            If userFieldID <= 0 Then Continue For

            For Each dr As DataRow In ds.Tables(0).Rows
                ' Rows are matched by CustomColumnSys; the Exit For at the end of the loop body
                ' means only the first matching row is applied.
                If Not Convert.ToInt32(dr("CustomColumnSys")) = userFieldID Then Continue For

                Try

                    If labelObjectType = PrintingLabels.ObjectType.Picture Then

                        ' Any image or stream left from an earlier object is released before this
                        ' one is built.
                        If labelImage IsNot Nothing Then
                            labelImage.Dispose() : labelImage = Nothing
                        End If

                        If memoStream IsNot Nothing Then
                            memoStream.Dispose() : memoStream = Nothing
                        End If

                        ' Defaults to Text; SettingValueTypeSys is optional and is accepted only
                        ' when it parses to a value defined in SettingValueTypes.
                        valueTypeSys = DAEIOBoard.SettingValueTypes.Text
                        If ds.Tables(0).Columns.Contains("SettingValueTypeSys") AndAlso Not String.IsNullOrWhiteSpace(Convert.ToString(dr("SettingValueTypeSys"))) Then
                            valueTypeSys_Int = 0
                            If Integer.TryParse(Convert.ToString(dr("SettingValueTypeSys")), valueTypeSys_Int) AndAlso [Enum].IsDefined(GetType(DAEIOBoard.SettingValueTypes), valueTypeSys_Int) Then
                                valueTypeSys = CType(valueTypeSys_Int, DAEIOBoard.SettingValueTypes)
                            End If
                        End If

                        ' Only these two value types yield a picture; a picture object with any
                        ' other value type is left unchanged.
                        If valueTypeSys = DAEIOBoard.SettingValueTypes.UploadedFiles OrElse CInt(valueTypeSys) = 146 Then
                            pictureColumnValue = Nothing
                            ' The unformatted value is preferred, falling back to ColumnValue when
                            ' it is missing or blank.
                            If ds.Tables(0).Columns.Contains("UnformattedColumnValue") AndAlso Not String.IsNullOrWhiteSpace(Convert.ToString(dr("UnformattedColumnValue"))) Then
                                pictureColumnValue = Convert.ToString(dr("UnformattedColumnValue"))
                            ElseIf Not String.IsNullOrWhiteSpace(Convert.ToString(dr("ColumnValue"))) Then
                                pictureColumnValue = Convert.ToString(dr("ColumnValue"))
                            End If
                            If Not String.IsNullOrWhiteSpace(pictureColumnValue) Then
                                ' The file name without its extension is used as an image ID, e.g.
                                ' "1234.png" becomes "1234", which parses to 1234 and is passed to
                                ' GetImages; non-numeric or non-positive names load nothing.
                                pictureColumnValue = Path.GetFileNameWithoutExtension(pictureColumnValue)
                                valueTypeSys_Int = 0
                                If Not String.IsNullOrWhiteSpace(pictureColumnValue) AndAlso Integer.TryParse(pictureColumnValue, valueTypeSys_Int) AndAlso valueTypeSys_Int > 0 Then
                                    Dim foundImage As BDImage = daBoard.GetImages(valueTypeSys_Int, True, True, Nothing, Nothing).ToList(Of BDImage)().FirstOrDefault
                                    If foundImage IsNot Nothing AndAlso foundImage.ImageData IsNot Nothing AndAlso foundImage.ImageData.Length > 0 Then
                                        memoStream = New MemoryStream(foundImage.ImageData)
                                    End If
                                End If

                                ' A stream is created only when the image record has data, so an
                                ' empty or missing image leaves the object unchanged.
                                If memoStream IsNot Nothing Then
                                    labelImage = Drawing.Image.FromStream(memoStream)
                                    printingLabel.SetObjectValue(objectName, labelImage)
                                End If

                            End If

                        End If

                    Else
                        ' Every non-picture supported object receives the display-formatted
                        ' ColumnValue as text.
                        printingLabel.SetObjectValue(objectName, Convert.ToString(dr("ColumnValue")))
                    End If
                Catch ex As NotSupportedException
                    Main.Log.WriteLine(New NotSupportedException(String.Format("[Printing Label]: Cannot set label object '{0}' of type '{1}.{2}Template: {3}", objectName, labelObjectType.ToString, Environment.NewLine, printingLabel.TemplateFileName), ex))
                Finally
                    ' The image and stream are disposed right after SetObjectValue, and this
                    ' method keeps no reference to them past that call.
                    If labelImage IsNot Nothing Then
                        labelImage.Dispose() : labelImage = Nothing
                    End If
                    If memoStream IsNot Nothing Then
                        memoStream.Dispose() : memoStream = Nothing
                    End If

                End Try
                Exit For
            Next
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the list with the placeholder first and then restores the previous selection; if it
    ''' has gone, or listing printers fails and only the placeholder remains, index 0 is selected.
    ''' </summary>
    Public Sub FillPrintersCombo()
        Dim printers As New List(Of String)
        printers.Add("[Choose a Printer]")

        Try
            printers.AddRange(PrintingLabels.PrintingLabel.GetPrinterNames.ToArray)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Dim SelectedItem As String = TryCast(cmbPrinter.SelectedItem, String)

        cmbPrinter.Items.Clear()
        For Each printerName In printers
            cmbPrinter.Items.Add(printerName)
        Next
        cmbPrinter.SelectedItem = SelectedItem
        If cmbPrinter.SelectedIndex < 0 Then cmbPrinter.SelectedIndex = 0
    End Sub


    Public Sub HandleControls()
        ' Print is enabled only for a real printer (index above 0) and only when a global printer
        ' name is also configured.
        cmdPrint.Enabled = cmbPrinter.SelectedIndex > 0 AndAlso Not String.IsNullOrEmpty(g_LabelPrintingPrinterName)
        lblError.Visible = lblError.Text.Trim.Length > 0
    End Sub

    Public Shared Function CheckErrors(Optional checkIsPrinterConnected As Boolean = True, Optional throwException As Boolean = False) As String
        Return CheckErrors(g_LabelPrintingPrinterName, checkIsPrinterConnected, throwException)
    End Function

    ''' <summary>
    ''' Checks in order: template configured, template file exists, then, if asked, a printer chosen
    ''' and connected; only the first failure is reported. Names starting with "[" count as no
    ''' printer, which covers the placeholder. Returns an empty string on success, or throws a plain
    ''' Exception with the message when throwException is set.
    ''' </summary>
    Public Shared Function CheckErrors(printerName As String, Optional checkIsPrinterConnected As Boolean = True, Optional throwException As Boolean = False) As String
        Dim errorString = String.Empty

        If String.IsNullOrEmpty(g_LabelPrintingTemplatePath) Then
            errorString = GlobalMessages.GetText(GlobalMessages.LabelMessages.PleaseConfigureATemplateForPrintingLabel)
        ElseIf Not File.Exists(g_LabelPrintingTemplatePath) Then
            errorString = GlobalMessages.GetText(GlobalMessages.LabelMessages.LabelTemplateIsNotFound)
        ElseIf checkIsPrinterConnected Then

            If String.IsNullOrEmpty(printerName) OrElse printerName.StartsWith("[") Then
                errorString = GlobalMessages.GetText(GlobalMessages.LabelMessages.NoPrinterIsSelected)
            ElseIf Not PrintingLabel.CheckIsPrinterConnected(printerName) Then
                errorString = GlobalMessages.GetText(GlobalMessages.LabelMessages.PrinterIsNotConnected)
            End If
        End If


        If throwException AndAlso Not String.IsNullOrEmpty(errorString) Then
            Throw New Exception(errorString)
        End If

        Return errorString
    End Function

    ''' <summary>
    ''' Index 0 or less yields the select-a-printer message without calling CheckErrors; the result
    ''' is True only when lblError ends up empty.
    ''' </summary>
    Private Function CheckErrorsInternally(Optional checkIsPrinterConnected As Boolean = False) As Boolean
        If cmbPrinter.SelectedIndex <= 0 Then
            lblError.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.PleaseSelectAPrinter)
        Else
            lblError.Text = CheckErrors(Convert.ToString(cmbPrinter.SelectedItem), checkIsPrinterConnected)
        End If
        HandleControls()
        Return lblError.Text = String.Empty
    End Function

    Public Shared Sub Print(ByRef printingLabel As PrintingLabel, Optional suppressErrors As Boolean = True)
        Print(printingLabel, g_LabelPrintingPrinterName, suppressErrors)
    End Sub

    ''' <summary>
    ''' Null labels and validation failures are raised inside the Try, so they are handled like
    ''' print errors: one log line with printer, template, user name and status is always written,
    ''' and the exception is rethrown wrapped only when suppressErrors is False.
    ''' </summary>
    Public Shared Sub Print(ByRef printingLabel As PrintingLabel, printerName As String, Optional suppressErrors As Boolean = True)

        Dim printingStatus As String = String.Empty
        Dim visitorName As String = String.Empty
        Dim stackedException As Exception = Nothing

        Try

            If printingLabel Is Nothing Then
                Throw New NullReferenceException("PrintingLabel object cannot be null.")
            End If

            ' Throws on any error, including a disconnected printer, so the label is never sent to
            ' an unvalidated printer.
            CheckErrors(printerName, True, True)

            If Not o Is Nothing AndAlso Not o.CurrentUser Is Nothing Then
                ' Used only for the log line; it stays empty when no current user is set.
                visitorName = o.CurrentUser.GuestName
            End If

            printingLabel.Print(printerName)
            printingStatus = "Successfully"

        Catch ex As Exception
            stackedException = ex
            printingStatus = "Error" & vbCrLf & AdvMessageBox.PrintExceptionRec(ex)

        End Try

        Log.WriteLine(String.Format("[LabelPrinter]: Printer Name: {0}, Template: {1}, Visitor Name: {2}, Printing Status: {3}", printerName, If(printingLabel IsNot Nothing, printingLabel.TemplateFileName, String.Empty), visitorName, printingStatus))

        If stackedException IsNot Nothing AndAlso Not suppressErrors Then
            Throw New Exception(stackedException.Message, stackedException)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Validates with the connection check first; Print is called with suppressErrors False, so a
    ''' failure reaches the message box and skips the logoff.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

        Try
           
            If m_PrintingLabel IsNot Nothing AndAlso CheckErrorsInternally(True) Then

                Print(m_PrintingLabel, Convert.ToString(cmbPrinter.SelectedItem), False)

                ' After a successful print, the summary (when enabled) and logoff run only when
                ' the close-after-print setting is on; otherwise the form stays open for another
                ' print.
                If g_LabelPrintingClosePrintPreview Then
                    If g_GuestSummaryEnabled Then o.LoadForm.GuestSummary()
                    GuestLogOff()
                End If

            End If

        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub


    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Try
            ' Done runs the same summary and logoff sequence as a successful print, without
            ' printing.
            If g_GuestSummaryEnabled Then o.LoadForm.GuestSummary()
            GuestLogOff()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' True while the printer list is dropped down; it gates the inherited timer.
    ''' </summary>
    Private m_dropDownOpened As Boolean = False

    Private Sub cmbPrinter_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPrinter.DropDown
        m_dropDownOpened = True
    End Sub

    Private Sub cmbPrinter_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPrinter.DropDownClosed
        m_dropDownOpened = False
    End Sub

    Protected Overrides Sub timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The inherited tick is skipped while the list is open, so the base timer cannot act while
        ' the user is choosing a printer.
        If Not m_dropDownOpened Then MyBase.timer_Tick(sender, e)
    End Sub

    Protected Overrides Sub ResetTimer()
        ' The reset is likewise skipped while the list is open; it takes effect again only on
        ' calls made after DropDownClosed clears the flag.
        If Not m_dropDownOpened Then MyBase.ResetTimer()
    End Sub

End Class
