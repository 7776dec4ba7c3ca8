' Shows the current user's paid hours for each day of a chosen date range in a grid, ending with a
' totals row, and opens a day's status history when its row is clicked. On load and on Show,
' GeneratePayRollData rebuilds the grid: PrepareData fills two dataset fields from stored
' procedures, then each day of the range is walked while time records are consumed in order. The
' Date text in each row is written with ShortDateFormat and parsed back with the same pattern when
' a row is clicked. Most handlers reset the logged-in form's auto-logoff counter.
Imports DAEIOBoard

Public Class frmReviewTimeRecords

#Region " Variables "

  Private dsPreviousStatus As DataSet = Nothing
  Private dsTimeRecord As DataSet = Nothing
  ''' <summary>
  ''' Set by the From picker's DropDown and cleared by its CloseUp, so MouseUp does not open the
  ''' custom picker while the native calendar is already open.
  ''' </summary>
  Dim dtpFromDateIsDropDownVisible As Boolean
  Dim dtpToDateIsDropDownVisible As Boolean
  ''' <summary>
  ''' The table built by FormatTimeDetailGrid and filled by GeneratePayRollData; the click handler
  ''' reads dates back from it by row index.
  ''' </summary>
  Dim dt As DataTable

  ''' <summary>
  ''' Replaced on load by the current culture's short date pattern; this value is only kept if
  ''' reading the culture fails.
  ''' </summary>
  Dim ShortDateFormat As String = "MM/dd/yyyy"

#End Region

#Region " Form Methods "
  ''' <summary>
  ''' Runs on every activation, so the button and label texts are applied each time the form comes
  ''' to the front.
  ''' </summary>
  Private Sub frmReviewTimeRecords_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    Try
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

  Private Sub frmReviewTimeRecords_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      Dim dateTimeFormats As System.Globalization.DateTimeFormatInfo = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat
      ShortDateFormat = dateTimeFormats.ShortDatePattern
    Catch ex As Exception
      Main.Log.WriteLine(ex)
      ShortDateFormat = "MM/dd/yyyy"
    End Try
    Try
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
      Try
        Main.globalClass.ResizeFormControls(Me, 16)

        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.CounterLabel, lblCounter, False)
        ' Default range is the last seven days through today, for example From 03/01 and To 03/08
        ' when today is 03/08.
        dtpFromDate.Value = DateTime.Today.AddDays(-7)
        dtpToDate.Value = DateTime.Today
        'Makes sure the server time zone offset is initialized before the date range is calculated.
        Caching.GetServertimeZoneOffset(Nothing)
        dgvReviewTimeRecord.CaptionVisible = False
        dgvReviewTimeRecord.ReadOnly = True
        dgvReviewTimeRecord.Font = New Font(Font.Name, lblDateFrom.Font.Size,
                                            FontStyle.Regular)
        GeneratePayRollData()
      Finally
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
      End Try
    Catch ex As Exception
      Main.Log.WriteLine(ex)
    End Try
  End Sub

  Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
    Try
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
      ' HitTest returns -1 when the click is not on a data row, so -1 here means "no row".
      Dim rowNumber As Object = -1
      Dim mousePos As System.Windows.Forms.MouseEventArgs = CType(e, System.Windows.Forms.MouseEventArgs)
      rowNumber = dgvReviewTimeRecord.HitTest(mousePos.X, mousePos.Y).Row

      If rowNumber > -1 Then
        ' Column 1 is the Date text written with Format(datCurrentDate, ShortDateFormat), so it
        ' must be parsed with the same pattern or the parse throws.
        Dim tempDate As Date = DateTime.ParseExact(CStr(dt.Rows(CInt(rowNumber))(1)), ShortDateFormat, System.Globalization.CultureInfo.CurrentCulture)
        ' Covers the whole clicked day: 03/05 00:00:00 becomes 03/05 23:59:59 (next midnight minus
        ' one second).
        Dim tempDate1 As Date = Convert.ToDateTime(tempDate.AddDays(1).AddSeconds(-1))
        Main.LoggedInForm.logOffCounter = Main.g_AutoLogOffAfter
        Main.o.LoadForm.StatusHistoryReview(tempDate, tempDate1)
      End If

    Catch ex As Exception
      Main.Log.WriteLine(ex)
    End Try

  End Sub

  ''' <summary>
  ''' Keeps the session alive by restoring the logged-in form's logoff counter to the configured
  ''' auto-logoff value.
  ''' </summary>
  Private Sub ResetTimer()
    Try
      Main.LoggedInForm.logOffCounter = Main.g_AutoLogOffAfter
    Catch ex As Exception
      Main.Log.WriteLine(ex)
    End Try
  End Sub

  Private Sub btnShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShow.Click
    Try
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
      Try
        ResetTimer()
        ' Equal From and To dates are allowed and give a single-day report.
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

  Public Sub SetCounterLabelText(ByVal value As String)
    lblCounter.Text = value
  End Sub

  Private Sub btnOneWeek_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOneWeek.Click
    Try
      Main.LoggedInForm.logOffCounter = Main.g_AutoLogOffAfter
      ' Six days after From gives seven rows, because both ends of the range are included.
      dtpToDate.Value = dtpFromDate.Value.AddDays(6)
    Catch ex As Exception
      Main.Log.WriteLine(ex)
    End Try
  End Sub

  Private Sub btnTwoWeek_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTwoWeeks.Click
    Try
      Main.LoggedInForm.logOffCounter = Main.g_AutoLogOffAfter
      ' Thirteen days after From gives a fourteen-day inclusive range.
      dtpToDate.Value = dtpFromDate.Value.AddDays(13)
    Catch ex As Exception
      Main.Log.WriteLine(ex)
    End Try
  End Sub

  Private Sub lblDateFrom_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDateFrom.ParentChanged
  End Sub

  ''' <summary>
  ''' Lets other code close this form and clear its global reference, as btnBack does.
  ''' </summary>
  Public Sub CloseForm()
    Me.Close()
    Main.ReviewTimeRecordsForm = Nothing
  End Sub

  ''' <summary>
  ''' Fills dsPreviousStatus and dsTimeRecord for GeneratePayRollData, so it must run before the
  ''' grid is built; each statement is assembled as text with values passed through the DataAccess
  ''' formatting helpers.
  ''' </summary>
  Private Sub PrepareData(ByVal datStartDate As Date, ByVal datEndDate As Date)
    Dim sSQL As String

    'Retrieve Information from the server
    'Select the statuses before datStartDate
    sSQL = "Exec eb_GetPreviousStatus "
    sSQL = sSQL & " @ContactSys = " & Main.o.DataAccess.DBInNum(CStr(Main.o.CurrentUser.ContactSys), False)
    sSQL = sSQL & " ,@CurrentDate = " & Main.o.DataAccess.DBInDate(HelperFunctions.DateOffset(datStartDate, True))
    sSQL = sSQL & " ,@DaysBack = 1 "
    ' The first row's Paid value gives the paid state in effect before the range starts.
    dsPreviousStatus = Main.o.DataAccess.LoadSQLFromWeb(sSQL)

    'Select status Changes in the time period.
    sSQL = "Exec eb_GetReportTimeAndAttendance "
    sSQL = sSQL & " @ContactSys = " & Main.o.DataAccess.DBInNum(CStr(Main.o.CurrentUser.ContactSys), False)
    sSQL = sSQL & " ,@OrganizationSys = " & Main.o.DataAccess.DBInNum(CStr(Main.o.CurrentUser.OrganizationSys), False)
    sSQL = sSQL & " ,@StartDateTime = " & Main.o.DataAccess.DBInDate(HelperFunctions.DateOffset(datStartDate, True))
    sSQL = sSQL & " ,@EndDateTime = " & Main.o.DataAccess.DBInDate(HelperFunctions.DateOffset(datEndDate, True))
    ' Rows must come back in ascending TimeStamp order, because GeneratePayRollData reads them one
    ' after another with a single advancing index.
    dsTimeRecord = Main.o.DataAccess.LoadSQLFromWeb(sSQL)
  End Sub

  Private Sub FormatTimeDetailGrid()
    dt = New DataTable
    dt.Columns.Add("Day")
    dt.Columns.Add("Date")
    dt.Columns.Add("Time")
    dt.Columns.Add("Time_Color")

    Dim ts As New DataGridTableStyle
    ' Time_Color gets no column style, so it stays in the row data without being shown as a grid
    ' column.
    Dim cs As DataGridColumnStyle = New ColumnStyle(CInt(lblDateFrom.Font.Size), Me.ForeColor)
    cs.MappingName = "Day"
    cs.HeaderText = "Day"
    ' Day and Date each take a third of the grid's width and Time a quarter.
    cs.Width = CInt(dgvReviewTimeRecord.Width / 3)
    ts.GridColumnStyles.Add(cs)
    cs = Nothing
    cs = New ColumnStyle(CInt(lblDateFrom.Font.Size), Me.ForeColor)
    cs.MappingName = "Date"
    cs.HeaderText = "Date"
    cs.Width = CInt(dgvReviewTimeRecord.Width / 3)
    ts.GridColumnStyles.Add(cs)
    cs = Nothing
    cs = New ColumnStyle(CInt(lblDateFrom.Font.Size), Me.ForeColor)
    cs.MappingName = "Time"
    cs.HeaderText = "Time"
    cs.Width = CInt(dgvReviewTimeRecord.Width / 4)
    ts.GridColumnStyles.Add(cs)
    cs = Nothing
    ts.RowHeadersVisible = False
    dgvReviewTimeRecord.TableStyles.Clear()
    dgvReviewTimeRecord.TableStyles.Add(ts)
  End Sub

  ''' <summary>
  ''' Computes paid hours per day by tracking paid/unpaid transitions. datTalliedDateTime marks when
  ''' the current paid stretch began, and lngPreviousPaid carries the paid state from record to
  ''' record and from day to day. Example: a paid record at 08:00 and an unpaid one at 16:30 on the
  ''' same day give 510 minutes, shown as "8.50".
  ''' </summary>
  Private Sub GeneratePayRollData()
    FormatTimeDetailGrid()

    Dim datDateTime As Date
    Dim datTalliedDateTime As Date
    Dim datStart As Date
    Dim datEnd As Date
    Dim datCurrentDate As Date
    Dim datCurrentEndDate As Date
    Dim dblTotalTime As Double = 0
    Dim dblTime As Double
    Dim lngPaid As Integer
    Dim lngPreviousPaid As Integer
    Dim lngModified As Integer
    Dim lngModificationFlag As Integer
    Dim lngEmployeeSys As Long
    Dim bolRoundTime As Boolean
    Dim dblMinutes As Double
    Dim intDBIndex As Integer
    Dim intDataGridRowCount As Integer

    'Set the start date to the beginning of the first day and the end date
    'to the last second of the last day.
    datStart = New DateTime(dtpFromDate.Value.Year, dtpFromDate.Value.Month, dtpFromDate.Value.Day, 0, 0, 0)
    ' With midnight and 23:59:59 as the bounds, the outer loop below makes exactly one row per
    ' calendar day, including both ends.
    datEnd = New DateTime(dtpToDate.Value.Year, dtpToDate.Value.Month, dtpToDate.Value.Day, 23, 59, 59)

    PrepareData(datStart, datEnd)

    ' Builds the grid when either query returned rows. Otherwise the grid is bound to the new empty table.
    If Not dsPreviousStatus Is Nothing AndAlso dsPreviousStatus.Tables.Count <> 0 AndAlso dsPreviousStatus.Tables(0).Rows.Count <> 0 _
      OrElse Not dsTimeRecord Is Nothing AndAlso dsTimeRecord.Tables.Count <> 0 AndAlso dsTimeRecord.Tables(0).Rows.Count <> 0 Then

      If Not dsPreviousStatus Is Nothing AndAlso dsPreviousStatus.Tables.Count > 0 AndAlso dsPreviousStatus.Tables(0).Rows.Count > 0 Then
        lngPreviousPaid = CInt(Main.o.DataAccess.DBOLong(dsPreviousStatus.Tables(0).Rows(0).Item("Paid")))
        ' datTalliedDateTime is reset to midnight at the start of each day, so a paid state
        ' carried in from before the range starts counting at 00:00.
        datTalliedDateTime = datStart
      End If

      Me.SuspendLayout()
      dgvReviewTimeRecord.SuspendLayout()
      intDBIndex = 0
      ' Starts at -1 because it is incremented before each new row is added, so it always holds
      ' the index of the row just added.
      intDataGridRowCount = -1
      datCurrentDate = datStart
      Do While DateDiff(DateInterval.Second, datCurrentDate, datEnd) >= 0
        intDataGridRowCount += 1
        ' Adds an empty row and then fills its columns by name through the row index.
        dt.Rows.Add(New HelperLibrary.ArrayList(Of Object)().ToArray)
        dt.Rows.Item(intDataGridRowCount).Item("Day") = datCurrentDate.DayOfWeek.ToString
        dt.Rows.Item(intDataGridRowCount).Item("Date") = Format(datCurrentDate, ShortDateFormat)
        ' Preloads the timestamp of the next unconsumed record; intDBIndex is not reset between
        ' days, so records already counted are never read again.
        If intDBIndex < dsTimeRecord.Tables(0).Rows.Count Then
          datDateTime = CDate(dsTimeRecord.Tables(0).Rows(intDBIndex).Item("TimeStamp"))
        End If
        datTalliedDateTime = New DateTime(datCurrentDate.Year, datCurrentDate.Month, datCurrentDate.Day, 0, 0, 0)
        datCurrentEndDate = New DateTime(datCurrentDate.Year, datCurrentDate.Month, datCurrentDate.Day, 23, 59, 59)

        ' Caps today's end at the current time. For a future day the end falls before that day's
        ' midnight, so no time is added and the row shows 0.00.
        If DateDiff(DateInterval.Second, Now, datCurrentEndDate) >= 0 Then datCurrentEndDate = Now

        dblMinutes = 0
        lngModificationFlag = 0
        For i As Integer = intDBIndex To dsTimeRecord.Tables(0).Rows.Count - 1
          ' Stops at the first record after this day's end and leaves it for the next day's pass.
          If DateDiff(DateInterval.Second, datDateTime, datCurrentEndDate) < 0 Then Exit For

          dblTime = 0
          lngEmployeeSys = CLng(dsTimeRecord.Tables(0).Rows(i).Item("ContactSys"))
          lngPaid = CInt(dsTimeRecord.Tables(0).Rows(i).Item("Paid"))
          lngModified = CInt(dsTimeRecord.Tables(0).Rows(i).Item("Modified"))
          Dim lngCurrentValue As Integer = CInt(dsTimeRecord.Tables(0).Rows(i).Item("CurrentValue"))
          ' Any modified record on the day marks the whole day; the mark is shown as a trailing
          ' "*" and a yellow Time_Color.
          If lngModified = 1 Then
            lngModificationFlag = 1
          End If

          ' Records whose CurrentValue is 0 are skipped for timing but still consumed and still
          ' count toward the modified flag.
          If lngCurrentValue <> 0 Then
            'If payroll days is set earlier than datStart and this is the first modification
            'to an employee's log, from datTalliedDateTime we get the time at which the Paid 
            'Status comes true first if the Paid status is true. 
            If lngPaid = 1 AndAlso lngPaid <> lngPreviousPaid Then
              ' The stretch start moves to this record's timestamp only if it falls on or after
              ' the day's midnight.
              If DateDiff(DateInterval.Second, datCurrentDate, datDateTime) >= 0 Then datTalliedDateTime = datDateTime
            End If

            'add the time from the last paid status change until the change to unpaid. 
            If lngPreviousPaid = 1 AndAlso lngPaid = 0 Then
              If DateDiff(DateInterval.Second, datCurrentDate, datDateTime) >= 0 Then
                ' Adds the whole minutes from the stretch start to this unpaid record.
                dblTime = DateDiff(DateInterval.Minute, datTalliedDateTime, datDateTime)
              End If
            End If
            dblMinutes += dblTime
            lngPreviousPaid = lngPaid
          End If
          ' Prefetches the next record's timestamp for the exit test at the top of the next pass.
          If i + 1 < dsTimeRecord.Tables(0).Rows.Count Then datDateTime = CDate(dsTimeRecord.Tables(0).Rows(i + 1).Item("TimeStamp"))
          intDBIndex += 1
        Next i

        'If the employee was clocked on as of the current day and the day is not over yet, 
        'add the total time from the time of the last modification until the end of the day as of now.  
        If lngPreviousPaid = 1 AndAlso DateDiff(DateInterval.Second, datTalliedDateTime, datCurrentEndDate) > 0 Then
          ' Counts the still-open paid stretch up to the day end. The extra minute covers the last
          ' second: a stretch from 00:00:00 to 23:59:59 is 1439 minutes, plus 1 makes 1440, which
          ' is 24.00 hours.
          dblTime = DateDiff(DateInterval.Minute, datTalliedDateTime, datCurrentEndDate)
          dblMinutes = dblMinutes + dblTime + 1
        End If

        ' Converts minutes to hours, so 510 minutes becomes 8.5.
        dblMinutes = dblMinutes / 60
        If bolRoundTime Then
          dblMinutes = RoundTime(dblMinutes)
        End If
        ' The flagged text, such as "8.50*", is also what the grid shows.
        If lngModificationFlag = 1 Then
          dt.Rows.Item(intDataGridRowCount).Item("Time") = FormatPaidTime(dblMinutes) & "*"
          dt.Rows.Item(intDataGridRowCount).Item("Time_Color") = "FFFF00"
        Else
          dt.Rows.Item(intDataGridRowCount).Item("Time") = FormatPaidTime(dblMinutes)
        End If
        ' The total adds the same hour values shown in the rows, rounded or not.
        dblTotalTime = dblTotalTime + dblMinutes
        datCurrentDate = DateAdd(DateInterval.Day, 1, datCurrentDate)
      Loop

      'add the daily totals to the total total row
      Dim arra As New HelperLibrary.ArrayList(Of Object)()
      arra.Add("")
      ' "Totals:" goes in the Date column and the summed hours in the Time column; the Day column
      ' is left blank.
      arra.Add("Totals:")
      arra.Add(Format(System.Math.Round(dblTotalTime, 2), "#0.00"))
      dt.Rows.Add(arra.ToArray)

      ' Binding after all rows are added and resuming layout makes the grid refresh once.
      dgvReviewTimeRecord.DataSource = dt
      dgvReviewTimeRecord.ResumeLayout()
      Me.ResumeLayout()
      dt.Dispose()
      dsPreviousStatus.Dispose()
      dsTimeRecord.Dispose()

    Else
      dgvReviewTimeRecord.DataSource = dt
    End If
  End Sub

  ''' <summary>
  ''' Rounds hours to the nearest quarter: 7.6 becomes 30.4 quarters, which rounds to 30, giving
  ''' 7.5. Math.Round sends midpoints to the even number, so 7.625 becomes 30.5 quarters, then 30,
  ''' also giving 7.5.
  ''' </summary>
  Function RoundTime(ByVal dblValue As Double) As Double
    On Error Resume Next

    Dim dblTemp As Double

    dblTemp = dblValue * 4
    dblTemp = CDbl(System.Math.Round(dblTemp, 0))
    Return dblTemp / 4
  End Function

  Function FormatPaidTime(ByVal dblAmountPaid As Double) As String
    On Error Resume Next

    ' Two decimals with at least one integer digit, so 0.5 shows as "0.50" and 12.345 shows as
    ' "12.35" or "12.34" depending on how the double rounds.
    Return Format(System.Math.Round(dblAmountPaid, 2), "#0.00")
  End Function

  Private Sub dtpFromDate_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpFromDate.MouseUp
    Try
      ' Clicks left of the dropdown button open the custom picker. The button is taken as a square
      ' as wide as the control is tall, so the area right of Width minus Height is left to the
      ' native dropdown.
      If e.Location.X < dtpFromDate.Width - dtpFromDate.Height AndAlso Not dtpFromDateIsDropDownVisible Then
        frmDateTimePicker.ShowDateTimePicker(dtpFromDate, False, HelperLibrary.AdvDateTimePicker.DateTimePickerFormat.MMDDYYYY, UseBackgroundImage, BackgroundImageType, False, False)
      End If
    Catch ex As Exception
      Main.Log.WriteLine(ex)
    End Try
  End Sub

  Private Sub dtpToDate_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpToDate.MouseUp
    Try
      ' Same button-area test as the From picker, using the To picker's own visibility flag.
      If e.Location.X < dtpToDate.Width - dtpToDate.Height AndAlso Not dtpToDateIsDropDownVisible Then
        frmDateTimePicker.ShowDateTimePicker(dtpToDate, False, HelperLibrary.AdvDateTimePicker.DateTimePickerFormat.MMDDYYYY, UseBackgroundImage, BackgroundImageType, False, False)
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

  Private Sub frmReviewTimeRecords_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
    ResetTimer()
  End Sub

  ''' <summary>
  ''' Closes an open date picker form so it does not outlive this form.
  ''' </summary>
  Private Sub frmReviewTimeRecords_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    Try
      If Not Main.DateTimePickerForm Is Nothing AndAlso Not Main.DateTimePickerForm.IsDisposed Then
        Main.DateTimePickerForm.CloseForm()
      End If
    Catch ex As Exception
      Main.Log.WriteLine(ex)
    End Try
  End Sub

#End Region
End Class
