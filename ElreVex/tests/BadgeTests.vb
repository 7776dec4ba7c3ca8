Imports System.IO
Imports System.Windows.Forms
Imports ElreVex
Imports DYMO.Label.Framework

''' <summary>
''' Badge printing as a visitor's sign-in leads to it: the label template set in the kiosk's settings, its
''' field mapped to the visitor's name column, printed by the main screen's label worker through
''' PrintingLabels' PrintingLabel on the DYMO printer the stand-in offers (appSettings DYMO.Printers / DYMO.PrintFolder).
''' </summary>
Public Class BadgeTests
    Implements IDisposable

    Private Const Printer As String = "DYMO LabelWriter 450"
    Private ReadOnly template As String = Path.Combine(Path.GetTempPath(), "elrevex-badge-" & Guid.NewGuid().ToString("N") & ".label")

    Public Sub New()
        ' A badge with one person field (a Visitor object) named VisitorName.
        File.WriteAllText(template,
            "<DieCutLabel Version=""8.0"" Units=""twips""><PaperOrientation>Landscape</PaperOrientation>" &
            "<DrawCommands><RoundRectangle X=""0"" Y=""0"" Width=""1581"" Height=""5040"" Rx=""270"" Ry=""270"" /></DrawCommands>" &
            "<ObjectInfo><Visitor><Name>VisitorName</Name><StyledText><Element><String>NAME</String>" &
            "<Attributes><Font Family=""Arial"" Size=""14"" Bold=""True"" /></Attributes></Element></StyledText></Visitor>" &
            "<Bounds X=""200"" Y=""200"" Width=""4600"" Height=""600"" /></ObjectInfo></DieCutLabel>")
        OnUIThread(Sub()
                 StartVisitorKiosk()
                 ' Visitors' contacts numbered from 120 on (the label worker prints only for ContactSys 100 and up).
                 Seed("INSERT INTO Users (UserSys, ContactSys, OrganizationSys, FirstName, LastName) VALUES (120, 120, 1, 'Henry', 'Host');" &
                      "INSERT INTO CustomColumns (CustomColumnSys, OrganizationSys, ColumnName, SettingValueTypeSys, MappedColumnName) VALUES (2, 1, 'Visitor Name', 1, 'FirstLastName')")
                 g_PrintingLabel = Nothing
             End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            EndVisitorKiosk(Sub() g_PrintingLabel = Nothing)
        Finally
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Sytaria\EIOBoardKiosk\" & Path.GetFileNameWithoutExtension(template), False)
            File.Delete(template)
        End Try
    End Sub

    ''' <summary>The admin's label settings: printing on, the printer, the template and its field's column.</summary>
    Private Sub LabelSettings(Optional preview As Boolean = False)
        Setting("LabelPrintingEnabled", True)
        Setting("LabelPrintingShowPrintPreview", preview)
        Setting("LabelPrintingPrinterName", Printer)
        Setting("LabelPrintingTemplatePath", template)
        SetLabelTemplateUserField(template, "VisitorName", 2)
        LoadEIOBoardSettings()
    End Sub

    <Fact>
    Public Sub SignInPrintsTheVisitorsBadge()
        OnUIThread(Sub()
                       LabelSettings()
                       Dim before = Framework.PrintedLabels.Count

                       SignIn("Jane Visitor", "Delivery")
                       PumpUntil(Function() Framework.PrintedLabels.Count > before)

                       Dim printed = Framework.PrintedLabels.Skip(before).Single()
                       Assert.Equal(Printer, printed.PrinterName)
                       Assert.Equal("Jane Visitor", printed.Text)
                       Assert.True(File.Exists(printed.FileName))
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>With the print preview on, the preview screen offers the DYMO printer (its native name shortened) and Print prints the badge.</summary>
    <Fact>
    Public Sub PreviewOffersTheLabelPrinterAndPrints()
        OnUIThread(Sub()
                       LabelSettings(preview:=True)
                       Dim before = Framework.PrintedLabels.Count

                       SignIn("Jane Visitor", "Delivery")
                       Dim preview = GuestLabelPrintingForm
                       Assert.NotNull(preview)
                       Dim printers = Member(Of ComboBox)(preview, "cmbPrinter")
                       Assert.Equal({"[Choose a Printer]", Printer}, printers.Items.Cast(Of String)().ToArray())
                       Assert.Equal(Printer, printers.SelectedItem)
                       CallPrivate(preview, "cmdPrint_Click", preview, EventArgs.Empty)

                       Assert.Equal("Jane Visitor", Framework.PrintedLabels.Skip(before).Single().Text)
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>Two visitors in a row: the label kept between them (g_PrintingLabel) must carry the second one's name, not the first's.</summary>
    <Fact>
    Public Sub NextVisitorGetsTheirOwnBadge()
        OnUIThread(Sub()
                       LabelSettings()
                       Dim before = Framework.PrintedLabels.Count
                       SignIn("Jane Visitor", "Delivery")
                       PumpUntil(Function() Framework.PrintedLabels.Count > before)
                       SignIn("John Caller", "Interview")
                       PumpUntil(Function() Framework.PrintedLabels.Count > before + 1)

                       Assert.Equal({"Jane Visitor", "John Caller"}, Framework.PrintedLabels.Skip(before).Select(Function(l) l.Text).ToArray())
                       NoDialogs()
                   End Sub)
    End Sub

End Class
