''' <summary>
''' Shows the current user's paid time per day over a chosen date range and lets them open the
''' status history of one day. GeneratePayRollData rebuilds the table dt and its grid style through
''' FormatTimeDetailGrid, fetches two result sets through PrepareData, then walks the range day by
''' day, pairing unpaid-to-paid and paid-to-unpaid changes into hours. It ends with a Totals row and
''' binds dt to the grid. The row click handler reads dates back out of dt using the same
''' ShortDateFormat that wrote them. Most user actions reset the auto-logoff counter on the
''' logged-in form.
''' </summary>
Public Class frmReviewTimeRecords

    ''' <summary>
    ''' Filled by PrepareData; the Paid value of its first row seeds Prev_Paid, so a paid shift
    ''' already running when the range starts is counted from the first day.
    ''' </summary>
    Dim dsPreviousStatus As DataSet = Nothing
    Dim dsTimeRecord As DataSet = Nothing

    ''' <summary>
    ''' Set by the DropDown and CloseUp handlers, so the MouseUp handlers do not open the custom
    ''' picker while the control's own calendar is open.
    ''' </summary>
    Private dtpFromDateIsDropDownVisible As Boolean
    Private dtpToDateIsDropDownVisible As Boolean

    ''' <summary>
    ''' Rebuilt on every GeneratePayRollData call; the click handler indexes its rows with the
    ''' grid's row number, so row order must match the grid.
    ''' </summary>
    Dim dt As DataTable
    ''' <summary>
    ''' Used both to write the Date column and to parse it back in the click handler, so both must
    ''' use the same pattern; Load replaces the default with the culture's short date pattern.
    ''' </summary>
    Dim ShortDateFormat As String = "MM/dd/yyyy"

    Private Sub frmReviewTimeRecords_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        Try
            ' Button and label texts are applied on every activation, not only on load.
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.OneWeek, btnOneWeek, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.TwoWeeks, btnTwoWeeks, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Show, btnShow, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Back, btnBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.FromDate, lblDateFrom, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ToDate, lblDateTo, True)

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmReviewTimeRecords_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Dim ci As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
            Dim dateFormats As System.Globalization.DateTimeFormatInfo = ci.DateTimeFormat
            ShortDateFormat = dateFormats.ShortDatePattern

        Catch ex As Exception
            Main.Log.WriteLine(ex)
            ' Falls back to the default pattern if reading the culture fails, keeping format and
            ' parse in step.
            ShortDateFormat = "MM/dd/yyyy"
        End Try
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Try
                'globalclass is created before calling everything
                Main.globalClass.ResizeFormControls(Me, 16)
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.CounterLabel, lblCounter, False)

                ' Defaults to an inclusive eight-day range, e.g. today 03/10 gives 03/03 through
                ' 03/10.
                dtpFromDate.Value = DateTime.Today.AddDays(-7)
                dtpToDate.Value = DateTime.Today

                Caching.GetServertimeZoneOffset(Nothing)

                dgvReviewTimeRecord.CaptionVisible = False
                dgvReviewTimeRecord.ReadOnly = True

                dgvReviewTimeRecord.Font = New System.Drawing.Font(Me.Font.Name, lblDateFrom.Font.Size, Drawing.FontStyle.Regular)
                ' Fills the grid once on load with the default range.
                GeneratePayRollData()
            Finally
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End Try
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        Try
            ' Recreates the logged-in form if none exists, then clears the shared reference to
            ' this form so a new instance is created next time.
            If Main.LoggedInForm Is Nothing Then Main.LoggedInForm = New frmLoggedIn
            Main.LoggedInForm.Show()
            Main.LoggedInForm.Activate()
            Me.Close()
            Main.ReviewTimeRecordsForm = Nothing
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub dgvReviewTimeRecord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvReviewTimeRecord.Click
        Try
            Dim rowNum As Object = -1
            Dim args As MouseEventArgs = CType(e, MouseEventArgs)

            ' HitTest returns -1 when the click is not on a row, which skips the lookup.
            rowNum = dgvReviewTimeRecord.HitTest(args.X, args.Y).Row

            If rowNum > -1 Then
                ' Column 1 is Date; on the Totals row it holds "Totals:", which ParseExact
                ' rejects, so the Catch logs it and nothing opens.
                Dim selectedDay As DateTime = DateTime.ParseExact(CStr(dt.Rows(CInt(rowNum)).Item(1)), ShortDateFormat, System.Globalization.CultureInfo.CurrentCulture)
                ' Covers the whole selected day, e.g. 03/05 00:00:00 to 03/05 23:59:59.
                Dim selectedDayEnd As DateTime = Convert.ToDateTime(selectedDay.AddDays(1).AddSeconds(-1))
                Main.LoggedInForm.logOffCounter = Main.g_AutoLogOffAfter
                Main.o.LoadForm.StatusHistoryReview(selectedDay, selectedDayEnd)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub ResetTimer()
        Try
            Main.LoggedInForm.logOffCounter = Main.g_AutoLogOffAfter
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Try
                ResetTimer()
                ' Value includes the time of day, so equal dates with a later From time are also
                ' rejected; no reload happens.
                If dtpFromDate.Value > dtpToDate.Value Then
                    AdvMessageBox.Show(New Exception("Invalid Date Range"))
                    Exit Sub
                End If
                GeneratePayRollData()
            Finally
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End Try
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lets other code set the counter label text.
    ''' </summary>
    Public Sub SetCounterLabelText(value As String)
        lblCounter.Text = value
    End Sub

    Private Sub btnOneWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOneWeek.Click

        Try
            Main.LoggedInForm.logOffCounter = Main.g_AutoLogOffAfter
            ' Sets an inclusive seven-day range, e.g. From 03/01 gives To 03/07; the grid is not
            ' reloaded until Show is pressed.
            dtpToDate.Value = dtpFromDate.Value.AddDays(6)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnTwoWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTwoWeeks.Click

        Try
            Main.LoggedInForm.logOffCounter = Main.g_AutoLogOffAfter
            ' Sets an inclusive fourteen-day range, e.g. From 03/01 gives To 03/14.
            dtpToDate.Value = dtpFromDate.Value.AddDays(13)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub lblDateFrom_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDateFrom.ParentChanged

    End Sub

    ''' <summary>
    ''' Closes the form like Back does but without showing the logged-in form.
    ''' </summary>
    Public Sub CloseForm()
        Me.Close()
        Main.ReviewTimeRecordsForm = Nothing
    End Sub

    ''' <summary>
    ''' Builds two EXEC strings by concatenating values formatted through DBInNum and DBInDate,
    ''' after shifting dates with DateOffset, and stores both result sets in the form fields for
    ''' GeneratePayRollData.
    ''' </summary>
    Private Sub PrepareData(ByVal datStartDate As Date, ByVal datEndDate As Date)

        Dim selectQuery As String

        selectQuery = "Exec eb_GetPreviousStatus "
        selectQuery = selectQuery & " @ContactSys = " & Main.o.DataAccess.DBInNum(CStr(Main.o.CurrentUser.ContactSys), False)
        selectQuery = selectQuery & " ,@CurrentDate = " & Main.o.DataAccess.DBInDate(HelperFunctions.DateOffset(datStartDate, True))
        selectQuery = selectQuery & " ,@DaysBack = 1 "
        dsPreviousStatus = Main.o.DataAccess.LoadSQLFromWeb(selectQuery)

        selectQuery = "Exec eb_GetReportTimeAndAttendance "
        selectQuery = selectQuery & " @ContactSys = " & Main.o.DataAccess.DBInNum(CStr(Main.o.CurrentUser.ContactSys), False)
        selectQuery = selectQuery & " ,@OrganizationSys = " & Main.o.DataAccess.DBInNum(CStr(Main.o.CurrentUser.OrganizationSys), False)
        selectQuery = selectQuery & " ,@StartDateTime = " & Main.o.DataAccess.DBInDate(HelperFunctions.DateOffset(datStartDate, True))
        selectQuery = selectQuery & " ,@EndDateTime = " & Main.o.DataAccess.DBInDate(HelperFunctions.DateOffset(datEndDate, True))
        dsTimeRecord = Main.o.DataAccess.LoadSQLFromWeb(selectQuery)
    End Sub

    ''' <summary>
    ''' Creates a fresh dt with four columns; only Day, Date and Time get column styles, so
    ''' Time_Color stays hidden. Widths are a third, a third and a quarter of the grid.
    ''' </summary>
    Private Sub FormatTimeDetailGrid()

        dt = New DataTable()

        dt.Columns.Add("Day")
        dt.Columns.Add("Date")
        dt.Columns.Add("Time")
        dt.Columns.Add("Time_Color")

        Dim TStyle As New DataGridTableStyle()

        Dim TextBoxColumn As DataGridColumnStyle = New ColumnStyle(CInt(lblDateFrom.Font.Size), Me.ForeColor)
        TextBoxColumn.MappingName = "Day"
        TextBoxColumn.HeaderText = "Day"
        TextBoxColumn.Width = CInt(dgvReviewTimeRecord.Width / 3)
        TStyle.GridColumnStyles.Add(TextBoxColumn)

        TextBoxColumn = Nothing
        TextBoxColumn = New ColumnStyle(CInt(lblDateFrom.Font.Size), Me.ForeColor)
        TextBoxColumn.MappingName = "Date"
        TextBoxColumn.HeaderText = "Date"
        TextBoxColumn.Width = CInt(dgvReviewTimeRecord.Width / 3)
        TStyle.GridColumnStyles.Add(TextBoxColumn)

        TextBoxColumn = Nothing
        TextBoxColumn = New ColumnStyle(CInt(lblDateFrom.Font.Size), Me.ForeColor)
        TextBoxColumn.MappingName = "Time"
        TextBoxColumn.HeaderText = "Time"
        TextBoxColumn.Width = CInt(dgvReviewTimeRecord.Width / 4)
        TStyle.GridColumnStyles.Add(TextBoxColumn)

        TextBoxColumn = Nothing
        TStyle.RowHeadersVisible = False

        dgvReviewTimeRecord.TableStyles.Add(TStyle)


    End Sub

    ''' <summary>
    ''' Consumes the time records with one forward cursor x shared across days, so the rows are
    ''' taken to be in ascending TimeStamp order.
    ''' </summary>
    Private Sub GeneratePayRollData()

        FormatTimeDetailGrid()

        Dim TimeStamp As Date
        Dim TodayStartDate As Date
        Dim TodayEndDate As Date
        ' Range bounds are stretched to whole days, midnight of From to 23:59:59 of To.
        Dim TimeDayStart As Date = New Date(dtpFromDate.Value.Year, dtpFromDate.Value.Month, dtpFromDate.Value.Day, 0, 0, 0)
        Dim TimeDayEnd As Date = New Date(dtpToDate.Value.Year, dtpToDate.Value.Month, dtpToDate.Value.Day, 23, 59, 59)
        Dim LastShiftStartPerDay As Date
        Dim TotalPaidTime As Double = 0

        PrepareData(TimeDayStart, TimeDayEnd)

        Dim TimeTotalPerDay As Double
        Dim RoundingNeeded As Boolean
        Dim NotCompliant_UserModified As Integer
        Dim modded As Integer
        Dim crude_TimeSpanDuringSwap As Double
        Dim Current_Paid As Integer
        Dim Prev_Paid As Integer
        Dim x As Integer
        Dim rndx As Integer
        Dim drs As HelperLibrary.ArrayList(Of Object)

        ' When neither query returns rows, the grid is bound to the new empty table.
        If (dsPreviousStatus IsNot Nothing AndAlso dsPreviousStatus.Tables.Count <> 0 AndAlso dsPreviousStatus.Tables(0).Rows.Count <> 0) _
            OrElse (dsTimeRecord IsNot Nothing AndAlso dsTimeRecord.Tables.Count <> 0 AndAlso dsTimeRecord.Tables(0).Rows.Count <> 0) Then

            ' Only the first row of the previous-status result is read.
            If dsPreviousStatus IsNot Nothing AndAlso dsPreviousStatus.Tables.Count > 0 AndAlso dsPreviousStatus.Tables(0).Rows.Count > 0 Then
                Prev_Paid = Main.o.DataAccess.DBOLong(dsPreviousStatus.Tables(0).Rows(0).Item("Paid"))
                LastShiftStartPerDay = TimeDayStart
            End If

            Me.SuspendLayout()
            dgvReviewTimeRecord.SuspendLayout()
            x = 0
            rndx = -1
            TodayStartDate = TimeDayStart
            ' Runs once per day while the day's start is not after the range end.
            Do While DateDiff("s", TodayStartDate, TimeDayEnd) >= 0 'For each day
                rndx = rndx + 1
                ' Adds an empty row and fills it by index rndx.
                dt.Rows.Add(New HelperLibrary.ArrayList(Of Object)().ToArray)
                dt.Rows(rndx).Item("Day") = TodayStartDate.DayOfWeek.ToString
                dt.Rows(rndx).Item("Date") = Format(TodayStartDate, ShortDateFormat)

                ' Peeks the timestamp of the first record not yet consumed.
                If x < dsTimeRecord.Tables(0).Rows.Count Then
                    TimeStamp = dsTimeRecord.Tables(0).Rows(x).Item("TimeStamp")
                End If

                ' Each day restarts the shift start at midnight, so a paid shift carried over from
                ' the previous day counts from 00:00.
                LastShiftStartPerDay = New Date(TodayStartDate.Year, TodayStartDate.Month, TodayStartDate.Day, 0, 0, 0)
                TodayEndDate = New Date(TodayStartDate.Year, TodayStartDate.Month, TodayStartDate.Day, 23, 59, 59)
                ' Caps the current day at Now. For a future day Now falls before its midnight, so
                ' the carry-over check below adds nothing.
                If (DateDiff("s", Now, TodayEndDate) >= 0) Then
                    TodayEndDate = Now
                End If

                TimeTotalPerDay = 0
                modded = 0
                ' Stops at the first record after the day's end; x advances per consumed record,
                ' so the next day resumes there.
                For y As Integer = x To dsTimeRecord.Tables(0).Rows.Count - 1
                    'Identify who the user is (ContactSys); the current status and determine if current status was modified
                    If DateDiff("s", TimeStamp, TodayEndDate) < 0 Then Exit For

                    crude_TimeSpanDuringSwap = 0
                    Dim userID As Long
                    Dim ShowStatusInReport As Integer
                    userID = dsTimeRecord.Tables(0).Rows(y).Item("ContactSys")
                    Current_Paid = dsTimeRecord.Tables(0).Rows(y).Item("Paid")
                    NotCompliant_UserModified = dsTimeRecord.Tables(0).Rows(y).Item("Modified")
                    ' Records with CurrentValue 0 are still consumed and can still flag the day as
                    ' modified, but do not change the paid state.
                    ShowStatusInReport = dsTimeRecord.Tables(0).Rows(y).Item("CurrentValue")

                    If NotCompliant_UserModified = 1 Then
                        modded = 1
                    End If

                    If ShowStatusInReport <> 0 Then
                        'Calculate difference between shift start and clock off 
                        '(store if changing from an OUT to an IN status)
                        'If changing from IN to OUT (and current status is Paid) then store current time difference
                        '(note if current status is unpaid then does not add to paid total)
                        If Current_Paid = 1 AndAlso Current_Paid <> Prev_Paid AndAlso DateDiff("s", TodayStartDate, TimeStamp) >= 0 Then
                            LastShiftStartPerDay = TimeStamp
                        End If
                        If Prev_Paid = 1 AndAlso Current_Paid = 0 AndAlso DateDiff("s", TodayStartDate, TimeStamp) >= 0 Then
                            ' Minutes of the closed paid stretch, e.g. shift start 08:00 and
                            ' unpaid at 12:30 gives 270.
                            crude_TimeSpanDuringSwap = DateDiff("n", LastShiftStartPerDay, TimeStamp)
                        End If
                        TimeTotalPerDay += crude_TimeSpanDuringSwap
                        ' Prev_Paid carries across days, so an open shift continues into the next
                        ' day.
                        Prev_Paid = Current_Paid
                    End If
                    If (y + 1) < dsTimeRecord.Tables(0).Rows.Count Then
                        TimeStamp = dsTimeRecord.Tables(0).Rows(y + 1).Item("TimeStamp")
                    End If
                    x = x + 1
                Next

                ' A shift still paid at the day's end is counted up to that end. DateDiff with "n"
                ' counts minute boundaries, e.g. 22:00:00 to 23:59:59 gives 119, plus 1 makes 120,
                ' which is 2 hours.
                If Prev_Paid = 1 AndAlso DateDiff("s", LastShiftStartPerDay, TodayEndDate) > 0 Then
                    crude_TimeSpanDuringSwap = DateDiff("n", LastShiftStartPerDay, TodayEndDate)
                    TimeTotalPerDay += crude_TimeSpanDuringSwap + 1
                End If
                ' Converts minutes to hours.
                TimeTotalPerDay = TimeTotalPerDay / 60
                If RoundingNeeded = 1 Then
                    TimeTotalPerDay = RoundTime(TimeTotalPerDay)
                End If

                'Add modded variable where populates the value on spent time report
                If modded = 1 Then
                    ' Days with any modified record get an asterisk and a Time_Color value.
                    dt.Rows(rndx).Item("Time") = FormatPaidTime((TimeTotalPerDay)) & "*"
                    dt.Rows(rndx)("Time_Color") = "FFFF00"
                Else
                    dt.Rows(rndx).Item("Time") = FormatPaidTime(TimeTotalPerDay)
                End If

                ' The total is summed from the unrounded daily hours.
                TotalPaidTime += (TimeTotalPerDay)
                TodayStartDate = DateAdd("d", 1, TodayStartDate)
            Loop

            drs = New HelperLibrary.ArrayList(Of Object)
            drs.Add("")
            drs.Add("Totals:")
            ' Values map to Day, Date and Time; the total is rounded to two decimals, e.g. 37.456
            ' shows as 37.46.
            drs.Add(Format(Math.Round(TotalPaidTime, 2), "#0.00"))
            dt.Rows.Add(drs.ToArray)

            ' The grid is bound only after all rows and the Totals row exist, with layout
            ' suspended while rows are built.
            dgvReviewTimeRecord.DataSource = dt
            dgvReviewTimeRecord.ResumeLayout()
            Me.ResumeLayout()


            dt.Dispose()

            dsPreviousStatus.Dispose()
            dsTimeRecord.Dispose()

        Else
            ' With no rows from either query, the grid shows the empty table with no Totals row.
            dgvReviewTimeRecord.DataSource = dt
        End If

    End Sub

    Private Sub dtpFromDate_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpFromDate.MouseUp

        Try
            ' Opens the custom picker only for clicks left of the drop-down button area, taken as
            ' a square the height of the control. For example, width 200 and height 30 accept X
            ' below 170.
            If e.Location.X < (dtpFromDate.Width - dtpFromDate.Height) AndAlso Not dtpFromDateIsDropDownVisible Then
                frmDateTimePicker.ShowDateTimePicker(dtpFromDate, False, HelperLibrary.AdvDateTimePicker.DateTimePickerFormat.ShortDate, Me.UseBackgroundImage, Me.BackgroundImageType, False, False)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub

    Private Sub dtpToDate_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpToDate.MouseUp

        Try

            If e.Location.X < (dtpToDate.Width - dtpToDate.Height) AndAlso Not dtpToDateIsDropDownVisible Then
                frmDateTimePicker.ShowDateTimePicker(dtpToDate, False, HelperLibrary.AdvDateTimePicker.DateTimePickerFormat.ShortDate, Me.UseBackgroundImage, Me.BackgroundImageType, False, False)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)

        End Try
    End Sub

    Private Sub dtpFromDate_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFromDate.DropDown
        dtpFromDateIsDropDownVisible = True
    End Sub

    Private Sub dtpFromDate_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFromDate.CloseUp
        dtpFromDateIsDropDownVisible = False
    End Sub

    Private Sub dtpToDate_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpToDate.CloseUp
        dtpToDateIsDropDownVisible = False
    End Sub

    Private Sub dtpToDate_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpToDate.DropDown
        dtpToDateIsDropDownVisible = True
    End Sub

    ''' <summary>
    ''' Clicks on the form's own surface also reset the auto-logoff counter.
    ''' </summary>
    Private Sub frmReviewTimeRecords_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        ResetTimer()
    End Sub

    Private Sub frmReviewTimeRecords_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        Try

            ' Closes the shared date picker form if it exists and is not yet disposed, so it does
            ' not outlive this form.
            If Not Main.DateTimePickerForm Is Nothing Then
                If Not Main.DateTimePickerForm.IsDisposed Then
                    Main.DateTimePickerForm.CloseForm()
                End If
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub
End Class
