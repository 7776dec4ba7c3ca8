Imports DAEIOBoard

''' <summary>
''' Lists the status changes of the logged-in user between the two dates it is built with, one
''' row a change: time, status and comment. Opened from a day of the time records review.
''' </summary>
Public Class frmStatusHistoryReview

#Region " Variables "

    ''' <summary>
    ''' Set only by the constructor; it labels the form and is the lower bound of the query.
    ''' </summary>
    Private datStartDate As Date
    ''' <summary>
    ''' Set only by the constructor; it is the upper bound of the query and is never shown.
    ''' </summary>
    Private datEndDate As Date
    ''' <summary>
    ''' Holds whatever LoadStatusHistory got back from the web load; only its first table is read.
    ''' </summary>
    Private dsStatusHistory As DataSet = Nothing
    ''' <summary>
    ''' Built empty with three text columns by FormatStatusHistoryGrid, then filled by
    ''' LoadStatusHistory and bound to the grid, so the grid must be formatted before it is loaded.
    ''' </summary>
    Dim dt As DataTable

#End Region

#Region " Form Methods "

    ''' <summary>
    ''' InitializeComponent runs first so the controls exist; the dates are only stored here and
    ''' used later in Load.
    ''' </summary>
    Public Sub New(ByVal startDate As Date, ByVal endDate As Date)
        ' This call is required by the designer.
        InitializeComponent()

        datStartDate = startDate
        datEndDate = endDate
    End Sub

    Private Sub frmStatusHistoryReview_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Back, btnBack, True)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Grid setup runs before loading because LoadStatusHistory adds rows to dt, which
    ''' FormatStatusHistoryGrid creates; if dt were still Nothing, NewRow would throw, land in the
    ''' outer Catch and leave the grid empty.
    ''' </summary>
    Private Sub frmStatusHistoryReview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Try
                Main.globalClass.ResizeFormControls(Me, 16)

                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.CounterLabel, lblCounter, False)
                ' Only the start date is shown, in the current culture's long date pattern, so a
                ' range that spans several days is still headed by its first day.
                lblDate.Text = Format(datStartDate, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.LongDatePattern)
                dgvStatusHistory.CaptionVisible = False
                dgvStatusHistory.ReadOnly = True

                FormatStatusHistoryGrid()
                LoadStatusHistory()
            Finally
                ' In Finally so the wait cursor is cleared even when loading throws.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End Try
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Try
            CloseForm()
            ' CloseForm has already cleared Main.StatusHistoryReviewForm, so the review form can
            ' be brought back in front.
            If Main.ReviewTimeRecordsForm IsNot Nothing Then Main.ReviewTimeRecordsForm.Activate()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub dgvStatusHistory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvStatusHistory.Click
        Try
            ' Any tap restarts the auto log-off countdown.
            If Main.LoggedInForm IsNot Nothing Then Main.LoggedInForm.logOffCounter = Main.g_AutoLogOffAfter
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub SetCounterLabelText(ByVal value As String)
        lblCounter.Text = value
    End Sub

    ''' <summary>
    ''' Callers close through here rather than Close so the shared Main.StatusHistoryReviewForm
    ''' reference never points at a closed form.
    ''' </summary>
    Public Sub CloseForm()
        Me.Close()
        Main.StatusHistoryReviewForm = Nothing
    End Sub

#End Region

#Region " Data "

    ''' <summary>
    ''' Column widths are fractions of the grid width, one quarter plus two thirds, which leaves a
    ''' twelfth free; a 240-pixel grid gives 60, 80 and 80 pixels. Each MappingName must match a
    ''' column name in dt for its style to apply.
    ''' </summary>
    Private Sub FormatStatusHistoryGrid()
        dt = New DataTable
        dt.Columns.Add("Time")
        dt.Columns.Add("Status")
        dt.Columns.Add("Comment")

        Dim ts As New DataGridTableStyle
        ' CInt rounds the label's Single font size to the nearest whole number, and halves go to
        ' the even number, so 10.5 becomes 10.
        Dim cs As DataGridColumnStyle = New ColumnStyle(CInt(lblDate.Font.Size), Me.ForeColor)
        cs.MappingName = "Time"
        cs.HeaderText = "Time"
        ' The division yields a Double that CInt rounds the same way, so a width of 242 gives
        ' 60.5, which becomes 60.
        cs.Width = CInt(dgvStatusHistory.Width / 4)
        ts.GridColumnStyles.Add(cs)
        cs = New ColumnStyle(CInt(lblDate.Font.Size), Me.ForeColor)
        cs.MappingName = "Status"
        cs.HeaderText = "Status"
        cs.Width = CInt(dgvStatusHistory.Width / 3)
        ts.GridColumnStyles.Add(cs)
        cs = New ColumnStyle(CInt(lblDate.Font.Size), Me.ForeColor)
        cs.MappingName = "Comment"
        cs.HeaderText = "Comment"
        cs.Width = CInt(dgvStatusHistory.Width / 3)
        ts.GridColumnStyles.Add(cs)
        ts.RowHeadersVisible = False
        dgvStatusHistory.TableStyles.Add(ts)
    End Sub

    ''' <summary>
    ''' The current user's contact and organization, plus both dates passed through
    ''' HelperFunctions.DateOffset, go into one Exec string. Each row of the first returned table
    ''' becomes one grid row.
    ''' </summary>
    Private Sub LoadStatusHistory()
        Dim sSQL As String
        sSQL = "Exec eb_GetReportTimeAndAttendance "
        sSQL = sSQL & " @ContactSys = " & Main.o.DataAccess.DBInNum(CStr(Main.o.CurrentUser.ContactSys), False)
        sSQL = sSQL & " ,@OrganizationSys = " & Main.o.DataAccess.DBInNum(CStr(Main.o.CurrentUser.OrganizationSys), False)
        sSQL = sSQL & " ,@StartDateTime = " & Main.o.DataAccess.DBInDate(HelperFunctions.DateOffset(datStartDate, True))
        sSQL = sSQL & " ,@EndDateTime = " & Main.o.DataAccess.DBInDate(HelperFunctions.DateOffset(datEndDate, True))
        dsStatusHistory = Main.o.DataAccess.LoadSQLFromWeb(sSQL)

        ' With no data set or no table, the grid is still bound below, so it shows only its
        ' headers.
        If dsStatusHistory IsNot Nothing AndAlso dsStatusHistory.Tables.Count > 0 Then
            Dim tbl As DataTable = dsStatusHistory.Tables(0)
            For Each row As DataRow In tbl.Rows
                Dim newRow As DataRow = dt.NewRow
                ' Columns are checked on every row; a missing column or a null TimeStamp leaves
                ' that cell DBNull rather than failing the row.
                If tbl.Columns.Contains("TimeStamp") AndAlso Not IsDBNull(row("TimeStamp")) Then
                    newRow("Time") = Format(CDate(row("TimeStamp")), System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern)
                End If
                If tbl.Columns.Contains("Status") Then newRow("Status") = Main.o.DataAccess.DBOStr(row("Status"))
                If tbl.Columns.Contains("Comment") Then newRow("Comment") = Main.o.DataAccess.DBOStr(row("Comment"))
                dt.Rows.Add(newRow)
            Next
        End If

        ' Bound even when nothing was added, so an empty result gives an empty grid.
        dgvStatusHistory.DataSource = dt
    End Sub

#End Region

End Class
