' Shows the screen where a user picks when they will be back for a status change, then sends that
' status update. On load it pre-fills the comment from the current status row and sets up the
' location and customer combos according to the user's settings. It then scales the layout to the
' primary screen and builds pages of returning buttons from a web query or the offline cache.
' LocateControls must run before LoadReturningButtons, because it sets the button and panel sizes
' that the paging grid uses. Each button encodes its row data in its Name, and its click handler
' reads that back to compute a return date and time. Every update path then calls
' LoggedInForm.UpdateStatus, returns to the default main screen and clears the global
' StatusDetailForm reference.
Imports HelperLibrary
Imports HelperLibrary.Keyboard
Imports HelperLibrary.AdvDateTimePicker
Imports DAEIOBoard

Public Class frmStatusDetail

    ''' <summary>
    ''' Filled by the click handlers from the computed return moment, as a DB date string and a
    ''' FormatTime string, just before they are passed to UpdateStatus.
    ''' </summary>
    Public strReturningDate As String, strReturningTime As String
    ''' <summary>
    ''' When True, every update path refuses a comment that is empty or whitespace only and leaves
    ''' the form open.
    ''' </summary>
    Public requireComment As Boolean
    ''' <summary>
    ''' When non-empty, this value and strColorCode are copied onto LoggedInForm before each
    ''' UpdateStatus call.
    ''' </summary>
    Public strSelectedStat As String
    Public strColorCode As String

    ''' <summary>
    ''' Size of one returning button. These start at the designer values 100x30, and LocateControls
    ''' multiplies them by the adjusted screen ratios when scaling applies.
    ''' </summary>
    Private BWidth As Object = 100
    Private BHeight As Object = 30
    ''' <summary>
    ''' Usable button-panel area recorded by LocateControls. LoadReturningButtons restores the panel
    ''' to this size before each page, because AdjustButtonsPanelDimentions may have shrunk it for a
    ''' short last page.
    ''' </summary>
    Private PWidth As Object = 320
    Private PHeight As Object = 70
    ''' <summary>
    ''' Zero-based page index into the button rows, moved by cmdNext and cmdPrevious.
    ''' </summary>
    Private CurrentPage As Object = 0
    ''' <summary>
    ''' The first table holds one row per returning button. Its columns IsCustom, IsUnknown,
    ''' ButtonCaption and ReturningButtonSys are required, and AmountOfTime, UnitOfTime and AtHour
    ''' are read only if present.
    ''' </summary>
    Private DSButtons As DataSet
    ''' <summary>
    ''' Vertical gap in pixels between stacked rows, recomputed in LocateControls as Int(2 * height
    ''' ratio).
    ''' </summary>
    Private verticalSpacing As Integer = 2

    ''' <summary>
    ''' Reapplies the localized captions of the five fixed buttons on every activation; any failure
    ''' is only logged.
    ''' </summary>
    Private Sub frmStatusDetail_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Update, cmdUpdate, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.PreviousBackward, cmdPrevious, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.NextForward, cmdNext, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Cancel, cmdCancel, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Clear, cmdClear, True)

        Catch ex As Exception

            Log.WriteLine(ex)

        End Try

    End Sub

    ''' <summary>
    ''' The order matters: comment prefill, then the location combo, then the customer combo, then
    ''' LocateControls for sizes, and only then the returning buttons. An exception anywhere is
    ''' logged and skips the remaining steps, including the label captions at the end.
    ''' </summary>
    Private Sub frmStatusDetail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Dim strLocationSys As Integer = -1

            Log.WriteLine("Loading StatusDetails Form")

            ' Reserves room for g_Comment inside a 255-character limit; for example, a
            ' 20-character g_Comment leaves 235 characters for the user.
            txtComment.MaxLength = 255 - g_Comment.Length

            ' The existing comment is pre-filled only when a current status row exists and
            ' ClearFieldsAfterFirstSelectForStatus is False for the chosen status; otherwise the
            ' box starts empty.
            If o.CurrentUser IsNot Nothing AndAlso o.CurrentUser.ContactStatus IsNot Nothing AndAlso _
                o.CurrentUser.ContactStatus.Rows.Count > 0 AndAlso Not ClearFieldsAfterFirstSelectForStatus(g_lngStatusSys) Then

                'Load comment to edit if already exists
                If o.CurrentUser.ContactStatus.Columns.Contains("Comment") Then
                    txtComment.Text = DAEIOBoard.BasicData.BDStatus.ParseFormatedComment(Convert.ToString(Me.o.CurrentUser.ContactStatus.Rows(0)("Comment")))
                End If

            End If


            ' The location combo is filled only when the user shows location with status or in the
            ' comment, and either a selection mode other than -1 is set or prompting is on. It is
            ' visible only when prompting, but it still feeds GetLocationSys and FormatComment
            ' when hidden.
            If o.CurrentUser.ShowLocationWithStatus OrElse o.CurrentUser.ShowLocationInStatusComment Then

                If g_ShowLocationSelection <> -1 OrElse g_PromptLocationForStatusUpdate Then

                    LoadLocationsCombo()
                    lblLocation.Visible = g_PromptLocationForStatusUpdate
                    cboLocations.Visible = g_PromptLocationForStatusUpdate
                    ' GetLocationSys treats index 0 as no location and returns 0, so this is the
                    ' form's default.
                    cboLocations.SelectedIndex = 0

                    ' A mode of -3 takes LocationSys from the current status row, and -2 takes the
                    ' user's organization location. Any other value is used directly as a
                    ' LocationSys; with -1 plus prompting this yields -1, so index 0 stays
                    ' selected.
                    Select Case g_ShowLocationSelection

                        Case -3

                            If o.CurrentUser.ContactStatus IsNot Nothing AndAlso o.CurrentUser.ContactStatus.Rows.Count > 0 AndAlso o.CurrentUser.ContactStatus.Columns.Contains("LocationSys") AndAlso Not IsDBNull(Me.o.CurrentUser.ContactStatus.Rows(0)("LocationSys")) Then

                                strLocationSys = Convert.ToInt32(Me.o.CurrentUser.ContactStatus.Rows(0)("LocationSys"))

                            End If

                        Case -2

                            strLocationSys = o.CurrentUser.OrganizationLocationSys

                        Case Else

                            strLocationSys = g_ShowLocationSelection

                    End Select

                    ' When the status clears its fields and this flag is set, the preselection is
                    ' dropped so the combo stays at index 0.
                    If g_ClearLocationIfStatusIsSetToClear AndAlso o.CurrentUser IsNot Nothing AndAlso o.CurrentUser.ContactStatus IsNot Nothing AndAlso o.CurrentUser.ContactStatus.Rows.Count > 0 _
                        AndAlso ClearFieldsAfterFirstSelectForStatus(g_lngStatusSys) Then

                        strLocationSys = -1

                    End If

                    ' Only positive ids are searched, and if none matches the selection stays at
                    ' index 0. Every item is cast to Location, so a non-Location item throws here
                    ' and Load's catch ends the method.
                    If strLocationSys > 0 Then

                        For i As Integer = 0 To cboLocations.Items.Count - 1

                            If DirectCast(cboLocations.Items(i), Location).LocationSys = strLocationSys Then

                                cboLocations.SelectedIndex = i

                                Exit For

                            End If

                        Next

                    End If

                Else

                    lblLocation.Visible = False
                    cboLocations.Visible = False

                End If

            Else

                lblLocation.Visible = False
                cboLocations.Visible = False

            End If

            ' The customer combo is filled and shown only when the customer setting is on and
            ' g_ShowCustomerSelection is True; GetAccountSys returns 0 while it sits at its first
            ' item.
            If o.CurrentUser.ShowCustomerLocationWithStatus OrElse o.CurrentUser.ShowCustomerLocationInStatusComment Then

                If g_ShowCustomerSelection Then
                    LoadAccountsCombo()
                    lblCustomer.Visible = True
                    cboAccounts.Visible = True
                Else
                    lblCustomer.Visible = False
                    cboAccounts.Visible = False
                End If

            Else

                lblCustomer.Visible = False
                cboAccounts.Visible = False

            End If

            ' Must precede LoadReturningButtons, because it sets BWidth, BHeight, PWidth and
            ' PHeight.
            LocateControls()

            ' Kept hidden until a custom returning button is clicked.
            panelCustomReturnSetting.Visible = False

            DSButtons = New DataSet()

            ' When a connection interruption is flagged, DSButtons stays an empty DataSet with
            ' zero tables, which sends control to the cache branch below.
            If Not g_ConnectionInteruption Then
                DSButtons = Me.o.DataAccess.LoadSQLFromWeb_Async(" EXEC eb_ReturningButtons_GetByOrganizationSys @OrganizationSys = " & Me.o.DataAccess.DBInNum(g_OrganizationSys, False))
            End If

            If Not DSButtons Is Nothing AndAlso DSButtons.Tables.Count > 0 Then

                LoadReturningButtons()

            Else

                ' With caching on, the cached set is used; if the cache is also empty, the form
                ' stays open with no buttons. With caching off, the user sees an error, both login
                ' forms are closed and the app returns to the main screen.
                If g_EnableOfflineCaching Then

                    DSButtons = LoadFromCache(DSName.ReturningButtons)

                    If Not DSButtons Is Nothing AndAlso DSButtons.Tables.Count > 0 Then

                        LoadReturningButtons()

                    End If

                Else

                    AdvMessageBox.Show(New Exception("No Returning Buttons defined yet."))

                    If Not EmployeeLoginForm Is Nothing AndAlso Not EmployeeLoginForm.IsDisposed AndAlso EmployeeLoginForm.Visible Then
                        EmployeeLoginForm.Close()
                        EmployeeLoginForm = Nothing
                    End If

                    If Not LoggedInForm Is Nothing AndAlso Not LoggedInForm.IsDisposed AndAlso LoggedInForm.Visible Then
                        LoggedInForm.Close()
                        LoggedInForm = Nothing
                    End If

                    ShowDefaultMainScreen(False, False, DirectCast(Me, frmBase), False)

                    ' Clears the global reference so the rest of the app treats this form as gone.
                    StatusDetailForm = Nothing

                End If

            End If

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Customer, lblCustomer, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Comment, lblComment, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Location, lblLocation, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.CounterLabel, lblCounter, False)

        Catch ex As Exception

            Log.WriteLine(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Makes the form fill the primary screen, then positions every control from the screen ratios.
    ''' Any ratio of 2 or more is cut by a quarter, so 2.4 becomes 1.8 and a 2.4x screen is laid out
    ''' as if 1.8x.
    ''' </summary>
    Private Sub LocateControls()

        Dim dblRW As Double = g_ScreenWidthRatio
        Dim dblRH As Double = g_ScreenHeightRatio

        If g_ScreenWidthRatio >= 2.0 Then dblRW = dblRW * 0.75
        If g_ScreenHeightRatio >= 2.0 Then dblRH = dblRH * 0.75

        Dim strRatio As Object = New SizeF(CSng(dblRW), CSng(dblRH))

        Width = Screen.PrimaryScreen.Bounds.Width
        Height = Screen.PrimaryScreen.Bounds.Height

        Location = New Point(0, 0)

        Dim iDefaultVerticalMargin = 16

        ' For example, a height ratio of 1.5 gives a 3-pixel gap.
        verticalSpacing = Int(2 * dblRH)

        Dim newFuncFontSize As Single = 9

        ' Controls are rescaled only when the width or height ratio exceeds 1. Otherwise the
        ' designer layout stays and only the button panel is widened.
        If dblRW > 1 OrElse dblRH > 1 Then

            ' Uses the raw width ratio rather than the capped one. A ratio of 2.4 gives 13.8 pt;
            ' 4.6 gives 18.2, which reaches 18 and is reduced to Int(14.56) = 14.
            newFuncFontSize = 9 + (2 * g_ScreenWidthRatio)

            If newFuncFontSize >= 18 Then
                newFuncFontSize = Int(newFuncFontSize * 0.8)
            End If

            'Comment
            lblComment.Scale(strRatio)
            lblComment.Location = New Point(0, verticalSpacing)
            lblComment.Font = New Font(lblComment.Font.Name, newFuncFontSize, lblComment.Font.Style)

            'Clear
            cmdClear.Scale(strRatio)
            cmdClear.Location = New Point(Me.Width - cmdClear.Width, verticalSpacing)
            cmdClear.Font = New Font(cmdClear.Font.Name, newFuncFontSize, cmdClear.Font.Style)

            'txtComment
            txtComment.Scale(strRatio)
            txtComment.Location = New Point(lblComment.Width + 5, verticalSpacing)
            txtComment.Font = New Font(Me.Font.Name, newFuncFontSize, FontStyle.Regular)
            ' The text box stretches between the comment label and the Clear button, with 10
            ' pixels to spare.
            txtComment.Width = Me.Width - lblComment.Width - cmdClear.Width - 10

            'Customer
            lblCustomer.Scale(strRatio)
            lblCustomer.Location = New Point(0, txtComment.Location.Y + txtComment.Height + verticalSpacing)
            lblCustomer.Font = New Font(lblCustomer.Font.Name, newFuncFontSize, lblCustomer.Font.Style)

            'cboAccounts
            cboAccounts.Scale(strRatio)
            cboAccounts.Location = New Point(txtComment.Location.X, txtComment.Location.Y + txtComment.Height + verticalSpacing)
            cboAccounts.Font = New Font(Me.Font.Name, newFuncFontSize, FontStyle.Regular)

            'lblCounter
            lblCounter.Scale(strRatio)
            lblCounter.Location = New Point(Me.Width - lblCounter.Width, cboAccounts.Location.Y)
            lblCounter.Font = New Font(lblCounter.Font.Name, newFuncFontSize, lblCounter.Font.Style)

            'Location
            lblLocation.Scale(strRatio)
            lblLocation.Location = New Point(0, cboAccounts.Location.Y + cboAccounts.Height + verticalSpacing)
            lblLocation.Font = New Font(lblLocation.Font.Name, newFuncFontSize, lblLocation.Font.Style)

            'cboLocations
            cboLocations.Scale(strRatio)
            cboLocations.Location = New Point(txtComment.Location.X, lblLocation.Location.Y)
            cboLocations.Font = New Font(Me.Font.Name, newFuncFontSize, FontStyle.Regular)

            'cmdCancel 
            cmdCancel.Scale(strRatio)
            cmdCancel.Location = New Point(Me.Width - cmdCancel.Width - verticalSpacing, Me.Height - cmdCancel.Height - verticalSpacing)
            cmdCancel.Font = New Font(cmdCancel.Font.Name, newFuncFontSize, cmdCancel.Font.Style)

            'Custom Return Setting Panel
            panelCustomReturnSetting.Scale(strRatio)
            panelCustomReturnSetting.Location = New Point(0, Me.Height - panelCustomReturnSetting.Height - verticalSpacing)

            For i As Integer = 0 To panelCustomReturnSetting.Controls.Count - 1
                panelCustomReturnSetting.Controls(i).Font = New Font(panelCustomReturnSetting.Controls(i).Font.Name, newFuncFontSize, panelCustomReturnSetting.Controls(i).Font.Style)
            Next

            ' The bottom panel takes the full width except the Cancel button and its two gaps.
            panelCustomReturnSetting.Width = Me.Width - cmdCancel.Width - (2 * verticalSpacing)

            'intalling date-time picker
            panelCustomReturnSetting.Location = New Point(0, panelCustomReturnSetting.Location.Y)
            ' The panel is split into five equal parts: four for the date box and one for Update.
            ' For example, a width of 1020 gives (1020 - 20) / 5 = 200, so the date box is 800
            ' wide and Update sits at x = 810.
            Dim buttonWidth As Integer = (panelCustomReturnSetting.Width - 20) / 5
            txtCustomReturningDate.Width = 4 * buttonWidth
            txtCustomReturningDate.Location = New Point(5, 0)
            cmdUpdate.Width = buttonWidth
            cmdUpdate.Location = New Point(buttonWidth * 4 + 10, 0)

            cmdNext.Scale(strRatio)
            ' Next and Previous sit 20 pixels on either side of the centre, just above the
            ' custom-return panel.
            cmdNext.Location = New Point(Int(Me.Width / 2 + 20), panelCustomReturnSetting.Location.Y - cmdNext.Height - verticalSpacing)
            cmdNext.Font = New Font(cmdNext.Font.Name, newFuncFontSize, cmdNext.Font.Style)

            cmdPrevious.Scale(strRatio)
            cmdPrevious.Location = New Point(Int(Me.Width / 2 - 20 - cmdPrevious.Width), panelCustomReturnSetting.Location.Y - cmdPrevious.Height - verticalSpacing)
            cmdPrevious.Font = New Font(cmdPrevious.Font.Name, newFuncFontSize, cmdPrevious.Font.Style)

            BWidth = Int(BWidth * dblRW)
            BHeight = Int(BHeight * dblRH)
            ' Trims the width so that whole button cells of BWidth + 5 fit after a 5-pixel margin.
            ' For a 1920-pixel form with BWidth 180: (1915) Mod 185 = 65, so the width is 1855,
            ' which is 5 + 10 * 185, exactly ten columns.
            panelReturningButtons.Width = Me.Width - (Me.Width - 5) Mod (BWidth + 5)
            panelReturningButtons.Location = New Point(CInt(Me.Width / 2 - panelReturningButtons.Width / 2), cboLocations.Location.Y + cboLocations.Height + verticalSpacing)
            ' The panel runs from below the location combo down to the top of the Next button.
            panelReturningButtons.Height = cmdNext.Location.Y - panelReturningButtons.Location.Y

            PWidth = panelReturningButtons.Width
            PHeight = panelReturningButtons.Height

        Else

            ' Without scaling, the designer height and 100x30 button size are kept, and only the
            ' panel width is set to the form width.
            panelReturningButtons.Width = Me.Width

            PWidth = panelReturningButtons.Width
            PHeight = panelReturningButtons.Height

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the panel with the buttons for CurrentPage and sets the paging buttons' visibility.
    ''' It is called from Load, Next and Previous.
    ''' </summary>
    Private Sub LoadReturningButtons()

        panelReturningButtons.Height = PHeight
        panelReturningButtons.Width = PWidth
        panelReturningButtons.Top = cboLocations.Location.Y + cboLocations.Height + verticalSpacing

        Dim iNbOfButtonsX As Integer = 1
        ' Counts how many BWidth + 5 cells fit, never fewer than one. With PWidth 320 and BWidth
        ' 100, w goes 215, 110, 5, -100, giving 3 columns.
        Dim w As Integer = PWidth - (BWidth + 5)
        Do While w >= 0
            w = w - (BWidth + 5)
            If w >= 0 Then
                iNbOfButtonsX = iNbOfButtonsX + 1
            End If
        Loop

        Dim iNbOfButtonsY As Integer = 1
        ' With PHeight 70 and BHeight 30, h goes 35, 0, -35, giving 2 rows, so one page holds 6
        ' buttons.
        Dim h As Integer = PHeight - (BHeight + 5)
        Do While h >= 0
            h = h - (BHeight + 5)
            If h >= 0 Then
                iNbOfButtonsY = iNbOfButtonsY + 1
            End If
        Loop

        If CurrentPage = 0 Then

            cmdPrevious.Visible = False

            If iNbOfButtonsX * iNbOfButtonsY < DSButtons.Tables(0).Rows.Count Then
                cmdNext.Visible = True
            Else
                cmdNext.Visible = False
            End If

        Else
            cmdPrevious.Visible = True
        End If

        ' This check sets cmdNext on every page and overrides the choice above it. With 14 rows
        ' and 6 per page, page 1 gives 12 < 14 and shows Next, while page 2 gives 18 >= 14 and
        ' hides it.
        If (CurrentPage + 1) * iNbOfButtonsX * iNbOfButtonsY >= DSButtons.Tables(0).Rows.Count Then
            cmdNext.Visible = False
        Else
            cmdNext.Visible = True
        End If

        If DSButtons.Tables.Count > 0 Then

            Dim currentX As Integer = 0
            Dim currentY As Integer = 0

            ' Index of the first row on this page; for example, page 2 with 6 per page starts at
            ' row 12.
            Dim iChartStart As Integer = CurrentPage * iNbOfButtonsX * iNbOfButtonsY
            ' Each Dispose removes the control from the collection, which is why looping until the
            ' count reaches zero ends.
            While panelReturningButtons.Controls.Count > 0
                panelReturningButtons.Controls(0).Dispose()
            End While
            panelReturningButtons.Controls.Clear()

            For i As Integer = iChartStart To DSButtons.Tables(0).Rows.Count - 1

                ' Guards against placing a button below the last grid row.
                If currentY < iNbOfButtonsY Then

                    Dim newButton As New Button

                    newButton.Width = BWidth
                    newButton.Height = BHeight

                    GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ReturningButtons, newButton, True)

                    With DSButtons.Tables(0)

                        ' Boolean.Parse accepts only "True" or "False" text, case ignored. A
                        ' DBNull or any other value throws, and the caller's catch logs it and
                        ' stops the rebuild.
                        Dim bIsCustom As Boolean = Boolean.Parse(.Rows(i)("IsCustom").ToString)
                        Dim bIsUnknown As Boolean = Boolean.Parse(.Rows(i)("IsUnknown").ToString)

                        Dim strButtonCaption As String = .Rows(i)("ButtonCaption").ToString
                        Dim strReturningButtonSys As String = .Rows(i)("ReturningButtonSys").ToString
                        Dim amountOfTime As String = ""
                        Dim unitOfTime As String = ""
                        Dim atHour As String = ""

                        ' Missing optional columns leave empty strings, which end up as empty
                        ' fields in the button Name.
                        If .Columns.Contains("AmountOfTime") Then
                            amountOfTime = .Rows(i)("AmountOfTime").ToString()
                        End If

                        If .Columns.Contains("UnitOfTime") Then
                            unitOfTime = .Rows(i)("UnitOfTime").ToString()
                        End If

                        If .Columns.Contains("AtHour") Then
                            atHour = .Rows(i)("AtHour").ToString()
                        End If

                        newButton.Text = strButtonCaption

                        ' The Name carries the row data for the handler. Regular buttons use
                        ' id_amount_unit_hour, and ReturningButtonClick splits it on "_" and reads
                        ' fields 1 to 3 by position, so those values must contain no underscores.
                        If bIsCustom Then
                            AddHandler newButton.Click, AddressOf CustomReturningButtonClick
                            newButton.Name = strReturningButtonSys & "_" & strButtonCaption
                        ElseIf bIsUnknown Then
                            AddHandler newButton.Click, AddressOf UnknownReturningButtonClick
                            newButton.Name = strReturningButtonSys & "_" & strButtonCaption
                        Else
                            AddHandler newButton.Click, AddressOf ReturningButtonClick
                            newButton.Name = strReturningButtonSys & "_" & amountOfTime & "_" & unitOfTime & "_" & atHour
                        End If

                    End With

                    panelReturningButtons.Controls.Add(newButton)

                    AdjustButtonBounds(currentX, iNbOfButtonsX, currentY, newButton)

                    ' Moves along the row, wrapping to column 0 of the next row after the last
                    ' column.
                    If currentX = iNbOfButtonsX - 1 Then

                        currentX = 0

                        currentY = currentY + 1

                    Else

                        currentX = currentX + 1

                    End If

                    ' Leaves the loop once the grid is full, which happens when the next index
                    ' reaches (CurrentPage + 1) * cells per page.
                    If currentY = iNbOfButtonsY AndAlso Not ((i + 1) < ((CurrentPage + 1) * iNbOfButtonsX * iNbOfButtonsY) AndAlso (i + 1) < DSButtons.Tables(0).Rows.Count) Then
                        Exit For
                    End If

                End If

            Next

            ' Shrinks and re-centres the panel when this is the last page.
            AdjustButtonsPanelDimentions()

            panelReturningButtons.Visible = True

            ' Every successful build rewrites the cache, including when the data was itself loaded
            ' from the cache.
            If (g_EnableOfflineCaching) Then
                SaveToCache(DSName.ReturningButtons, DSButtons)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Places a button in grid cell (currentX, currentY), with a 5-pixel left margin and no top
    ''' margin. For example, column 2, row 1 with 100x30 buttons gives x = 5 + 2 * 105 = 215 and y =
    ''' 35.
    ''' </summary>
    Private Sub AdjustButtonBounds(ByVal currentX As Integer, ByVal xStep As Integer, ByVal currentY As Integer, ByVal b As Button)

        Dim XLoc As Integer = Int((currentX Mod xStep))
        Dim x As Integer = 5 + XLoc * (BWidth + 5)
        Dim y As Integer = currentY * (BHeight + 5)

        b.Bounds = New Rectangle(x, y, BWidth, BHeight)

    End Sub

    ''' <summary>
    ''' Acts only on the last page, where Next is hidden. A page with fewer buttons than columns
    ''' gets a narrower centred panel, and the height is cut to the rows actually used.
    ''' </summary>
    Private Sub AdjustButtonsPanelDimentions()

        If cmdNext.Visible = False Then

            ' Integer assignment rounds the quotient; for example, (320 - 5) / 105 = 3 columns.
            Dim nbColumns As Integer = (PWidth - 5) / (BWidth + 5)
            Dim nbButtons As Integer = panelReturningButtons.Controls.Count

            If nbButtons < nbColumns Then
                panelReturningButtons.Width = 5 + nbButtons * (BWidth + 5)
                panelReturningButtons.Left = CInt(Me.Width / 2 - panelReturningButtons.Width / 2)
            End If

            Dim rows As Integer = 0

            For i As Integer = 0 To panelReturningButtons.Controls.Count - 1

                ' Every row starts with a button at x = 5, so counting those gives the number of
                ' rows used.
                If panelReturningButtons.Controls(i).Location.X = 5 Then rows += 1

            Next

            ' For example, 2 rows of 30-pixel buttons give a height of 70.
            panelReturningButtons.Height = rows * (BHeight + 5)

            If panelReturningButtons.Height < PHeight Then
                ' A shorter panel is centred vertically on the form, but the next check keeps it
                ' below the location combo.
                panelReturningButtons.Top = CInt(Me.Height / 2 - panelReturningButtons.Height / 2)
            End If

            If panelReturningButtons.Top < cboLocations.Top + cboLocations.Height Then
                panelReturningButtons.Top = cboLocations.Top + cboLocations.Height
            End If

        End If

    End Sub

    ''' <summary>
    ''' Handles the regular timed buttons: it validates, computes the return moment from the button
    ''' Name, sends the update and leaves the screen.
    ''' </summary>
    Private Sub ReturningButtonClick(ByVal sender As Object, ByVal e As EventArgs)

        Try

            If String.IsNullOrEmpty(txtComment.Text.Trim()) AndAlso requireComment Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.CommentInvalid), "Error", AdvMessageBoxIcon.ErrorIcon)
                Return
            End If

            If g_RequireLocationForStatusUpdate AndAlso GetLocationSys() <= 0 Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.LocationRequired), "Error", AdvMessageBoxIcon.ErrorIcon)
                Return
            End If

            ' Disabled so further clicks are blocked during the update; the catch below enables it
            ' again on failure.
            Me.Enabled = False

            Dim totAmount As String
            Dim strUnit, strAtHour As String

            Dim vecValues() As String = DirectCast(sender, Button).Name.Split(New Char() {"_"c})

            totAmount = vecValues(1)
            strUnit = vecValues(2)
            strAtHour = vecValues(3)

            ' Units are matched case-insensitively. Any unit other than minutes, hours or days
            ' assigns neither return field, so UpdateStatus receives whatever values they held
            ' before.
            If strUnit.ToLower() = "minutes" Then

                ' For example, an amount of 45 at 10:30 gives 11:15 before DateOffset is applied.
                Dim dtReturningDateTime As Date = DateAdd("n", Integer.Parse(totAmount), Now())

                dtReturningDateTime = HelperFunctions.DateOffset(dtReturningDateTime, True)

                strReturningDate = o.DataAccess.DBInDate(dtReturningDateTime)
                strReturningTime = o.Functions.FormatTime(dtReturningDateTime)

            ElseIf strUnit.ToLower() = "hours" Then

                Dim dtReturningDateTime As Date = DateAdd("h", Integer.Parse(totAmount), Now())

                dtReturningDateTime = HelperFunctions.DateOffset(dtReturningDateTime, True)

                strReturningDate = o.DataAccess.DBInDate(dtReturningDateTime)
                strReturningTime = o.Functions.FormatTime(dtReturningDateTime)

            ElseIf strUnit.ToLower() = "days" Then

                ' Adds whole days, then takes the time of day from AtHour. For example, 1 day with
                ' AtHour "08:00" on Monday at 16:00 gives Tuesday 08:00. An AtHour that cannot be
                ' parsed throws, which ends in the error message below.
                Dim nextDate As Date = DateAdd("d", Integer.Parse(totAmount), Now())
                Dim DTAtHour As Date = Date.Parse(strAtHour)

                nextDate = HelperFunctions.DateOffset(nextDate, True)
                DTAtHour = HelperFunctions.DateOffset(DTAtHour, True)

                ' The date comes from the offset nextDate, hours and minutes come from the offset
                ' DTAtHour, and seconds are zeroed.
                strReturningDate = o.DataAccess.DBInDate(New Date(nextDate.Year, nextDate.Month, nextDate.Day, DTAtHour.Hour, DTAtHour.Minute, 0))
                strReturningTime = o.Functions.FormatTime(DTAtHour)

            End If

            If Not String.IsNullOrEmpty(strSelectedStat) Then
                LoggedInForm.strStatusClicked = strSelectedStat
                LoggedInForm.strColorCode = strColorCode
            End If

            LoggedInForm.UpdateStatus(g_lngStatusSys, strReturningDate, strReturningTime, FormatComment(txtComment.Text.Trim), GetLocationSys, GetAccountSys, False)

            ' Returns to the main screen only while the form is still shown, leaving LoggedInForm
            ' open.
            If Me.Visible Then

                If Not EmployeeLoginForm Is Nothing AndAlso Not EmployeeLoginForm.IsDisposed AndAlso EmployeeLoginForm.Visible Then
                    EmployeeLoginForm.Close()
                    EmployeeLoginForm = Nothing
                End If

                ShowDefaultMainScreen(False, False, DirectCast(Me, frmBase), False)

                StatusDetailForm = Nothing
            End If

        Catch ex As Exception

            Log.WriteLine(ex)
            AdvMessageBox.Show("Failed to update status", "Error", AdvMessageBoxIcon.ErrorIcon)

            Try
                Me.Enabled = True
            Catch ex2 As Exception
                Log.WriteLine(ex2)
            End Try

        End Try

    End Sub

    ''' <summary>
    ''' Shows the custom-date panel, seeds the box's Tag with now plus 30 minutes as the default,
    ''' and opens the date-time picker on that box. cmdUpdate later reads the chosen value from Tag.
    ''' </summary>
    Private Sub CustomReturningButtonClick(ByVal sender As Object, ByVal e As EventArgs)

        Try

            ResetTimer()
            panelCustomReturnSetting.Visible = True
            txtCustomReturningDate.Tag = Date.Now.AddMinutes(30)

            frmDateTimePicker.ShowDateTimePicker(txtCustomReturningDate, True, DateTimePickerFormat.DateTimeDisplay, UseBackgroundImage, BackgroundImageType, True, False)

        Catch ex As Exception

            Log.WriteLine(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Sends a status update with the custom return moment. With no date in Tag, it falls through
    ''' to the unknown-return path, and a moment already in the past is refused.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click

        Try

            If String.IsNullOrEmpty(txtComment.Text.Trim()) AndAlso requireComment Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.CommentInvalid), "Error", AdvMessageBoxIcon.ErrorIcon)
                Return
            End If

            If g_RequireLocationForStatusUpdate AndAlso GetLocationSys() <= 0 Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.LocationRequired), "Error", AdvMessageBoxIcon.ErrorIcon)
                Return
            End If

            ' Tag holds a boxed Date or Nothing; Nothing yields a Date? without a value.
            Dim customReturningDate As Date? = DirectCast(txtCustomReturningDate.Tag, Date?)

            If customReturningDate.HasValue Then

                ' Drops seconds and fractions so that the minute chosen is the one stored.
                customReturningDate = New Date(customReturningDate.Value.Year, _
                                           customReturningDate.Value.Month, _
                                           customReturningDate.Value.Day, _
                                           customReturningDate.Value.Hour, _
                                           customReturningDate.Value.Minute, _
                                           0)

            Else

                Me.Enabled = False
                UnknownReturningButtonClick(Me, EventArgs.Empty)
                Return

            End If

            ' If the comparison fails, the error is logged and the update goes ahead.
            Try

                If customReturningDate.Value < Date.Now Then
                    AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.ReturningTimeInvalid), "Error", AdvMessageBoxIcon.ErrorIcon)
                    Exit Sub
                End If

            Catch ex As Exception
                Log.WriteLine(ex)
            End Try

            Me.Enabled = False

            Dim currentTime, tDate As Date

            ' The date string and the time string are both taken from the same offset moment.
            tDate = HelperFunctions.DateOffset(customReturningDate.Value, True)
            currentTime = HelperFunctions.DateOffset(customReturningDate.Value, True)

            Me.strReturningDate = o.DataAccess.DBInDate(tDate)
            Me.strReturningTime = o.Functions.FormatTime(currentTime)

            If Not String.IsNullOrEmpty(strSelectedStat) Then
                LoggedInForm.strStatusClicked = strSelectedStat
                LoggedInForm.strColorCode = strColorCode
            End If

            LoggedInForm.UpdateStatus(g_lngStatusSys, strReturningDate, strReturningTime, FormatComment(txtComment.Text.Trim), GetLocationSys, GetAccountSys, False)

            If Me.Visible Then

                If Not EmployeeLoginForm Is Nothing AndAlso Not EmployeeLoginForm.IsDisposed AndAlso EmployeeLoginForm.Visible Then
                    EmployeeLoginForm.Close()
                    EmployeeLoginForm = Nothing
                End If

                ShowDefaultMainScreen(False, False, DirectCast(Me, frmBase), False)

                StatusDetailForm = Nothing

            End If

        Catch ex As Exception

            Log.WriteLine(ex)
            AdvMessageBox.Show("Failed to update status", "Error", AdvMessageBoxIcon.ErrorIcon)

            Try
                Me.Enabled = True
            Catch ex2 As Exception
                Log.WriteLine(ex2)
            End Try

        End Try

    End Sub

    ''' <summary>
    ''' Sends an update with no return time, passing the literal text "NULL" as both the date and
    ''' the time.
    ''' </summary>
    Private Sub UnknownReturningButtonClick(ByVal sender As Object, ByVal e As EventArgs)

        Try

            If String.IsNullOrEmpty(txtComment.Text.Trim()) AndAlso requireComment Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.CommentInvalid), "Error", AdvMessageBoxIcon.ErrorIcon)
                Return
            End If

            If g_RequireLocationForStatusUpdate AndAlso GetLocationSys() <= 0 Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.LocationRequired), "Error", AdvMessageBoxIcon.ErrorIcon)
                Return
            End If

            Me.Enabled = False

            If Not String.IsNullOrEmpty(strSelectedStat) Then
                LoggedInForm.strStatusClicked = strSelectedStat
                LoggedInForm.strColorCode = strColorCode
            End If

            LoggedInForm.UpdateStatus(g_lngStatusSys, "NULL", "NULL", FormatComment(txtComment.Text.Trim), GetLocationSys, GetAccountSys, False)

            If Me.Visible Then

                If Not EmployeeLoginForm Is Nothing AndAlso Not EmployeeLoginForm.IsDisposed AndAlso EmployeeLoginForm.Visible Then
                    EmployeeLoginForm.Close()
                    EmployeeLoginForm = Nothing
                End If

                ShowDefaultMainScreen(False, False, DirectCast(Me, frmBase), False)

                StatusDetailForm = Nothing

            End If

        Catch ex As Exception

            Log.WriteLine(ex)
            AdvMessageBox.Show("Failed to update status", "Error", AdvMessageBoxIcon.ErrorIcon)

            Try
                Me.Enabled = True
            Catch ex2 As Exception
                Log.WriteLine(ex2)
            End Try

        End Try

    End Sub

    ''' <summary>
    ''' Both paging handlers change CurrentPage and rebuild; the button visibility set in
    ''' LoadReturningButtons keeps the page within range.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click

        Try

            CurrentPage += 1
            LoadReturningButtons()

        Catch ex As Exception

            Log.WriteLine(ex)

        End Try

    End Sub

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click

        Try

            CurrentPage -= 1
            LoadReturningButtons()

        Catch ex As Exception

            Log.WriteLine(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Empties the comment and puts focus back so the user can type again.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click

        Try

            txtComment.Text = ""
            txtComment.Focus()

        Catch ex As Exception

            Log.WriteLine(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Leaves without updating the status. Unlike the update paths, it also closes LoggedInForm and
    ''' clears its reference.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Try

            If Not EmployeeLoginForm Is Nothing AndAlso Not EmployeeLoginForm.IsDisposed AndAlso EmployeeLoginForm.Visible Then
                EmployeeLoginForm.Close()
                EmployeeLoginForm = Nothing
            End If

            If Not LoggedInForm Is Nothing AndAlso Not LoggedInForm.IsDisposed AndAlso LoggedInForm.Visible Then
                LoggedInForm.Close()
                LoggedInForm = Nothing
            End If

            ShowDefaultMainScreen(False, False, DirectCast(Me, frmBase), False)

            StatusDetailForm = Nothing

        Catch ex As Exception

            Log.WriteLine(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Public way for other code to close this screen and drop the global reference together.
    ''' </summary>
    Public Sub CloseForm()

        Me.Close()
        StatusDetailForm = Nothing

    End Sub

    ''' <summary>
    ''' Has no Handles clause here. It sends the same "NULL" update as UnknownReturningButtonClick,
    ''' but it does not disable the form, passes the untrimmed text to FormatComment and shows no
    ''' message on failure.
    ''' </summary>
    Private Sub cmdUnknown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If String.IsNullOrEmpty(txtComment.Text.Trim()) AndAlso requireComment Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.CommentInvalid), "Error", AdvMessageBoxIcon.ErrorIcon)
                Return
            End If

            If g_RequireLocationForStatusUpdate AndAlso GetLocationSys() <= 0 Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.LocationRequired), "Error", AdvMessageBoxIcon.ErrorIcon)
                Return
            End If

            If Not String.IsNullOrEmpty(strSelectedStat) Then
                LoggedInForm.strStatusClicked = strSelectedStat
                LoggedInForm.strColorCode = strColorCode
            End If

            LoggedInForm.UpdateStatus(g_lngStatusSys, "NULL", "NULL", FormatComment(txtComment.Text), GetLocationSys, GetAccountSys, False)

            If Me.Visible Then

                If Not EmployeeLoginForm Is Nothing AndAlso Not EmployeeLoginForm.IsDisposed AndAlso EmployeeLoginForm.Visible Then
                    EmployeeLoginForm.Close()
                    EmployeeLoginForm = Nothing
                End If

                ShowDefaultMainScreen(False, False, DirectCast(Me, frmBase), False)

                StatusDetailForm = Nothing

            End If

        Catch ex As Exception

            Log.WriteLine(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the on-screen keyboard only when none is already open, using the box's MaxLength as
    ''' its limit, and restarts the auto log-off countdown.
    ''' </summary>
    Private Sub txtComment_Click(ByVal sender As Object, ByVal e As MouseEventArgs) Handles txtComment.MouseClick

        Try

            If KeyboardForm Is Nothing Then

                ResetTimer()

                KeyboardForm = New frmKeyBoard()
                KeyboardForm.ShowKeyboard(DirectCast(sender, TextBox), txtComment.MaxLength, UseBackgroundImage, False, KeyboardControl.KeyboardTypes.Text, BackgroundImageType)

            End If

        Catch ex As Exception

            Log.WriteLine(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the customer combo with a "&lt;None&gt;" entry at index 0, which GetAccountSys treats
    ''' as no account. It loads the shared accounts first if that collection is empty and reads it
    ''' from index 1 upward.
    ''' </summary>
    Private Sub LoadAccountsCombo()

        Dim Customer As New Account()

        cboAccounts.Items.Clear()

        cboAccounts.DropDownStyle = ComboBoxStyle.DropDownList

        Customer.AccountSys = -1
        Customer.AccountName = "<None>"

        cboAccounts.Items.Add(Customer)
        Customer = Nothing

        If colAvailableAccounts.Count = 0 Then LoadAvailableAccounts() 'Load all accounts if needed

        For i As Integer = 1 To colAvailableAccounts.Count

            Customer = DirectCast(colAvailableAccounts.Item(i), Account)

            cboAccounts.Items.Add(Customer)

            Customer = Nothing

        Next

        cboAccounts.SelectedIndex = 0

    End Sub

    Private Sub LoadLocationsCombo()

        globalClass.FillLocationCombo(cboLocations, o.CurrentUser.OrganizationLocationSys.ToString, True)

    End Sub

    ''' <summary>
    ''' Puts the location in front of the comment and the account after it. For example, "Back soon"
    ''' with location "Lobby" and account "Site A" gives "[Lobby] Back soon {Site A}". The Trim
    ''' calls drop the spare space when the comment is empty.
    ''' </summary>
    Private Function FormatComment(ByVal strComment As String) As String

        Dim result As String = Trim(strComment)

        If GetLocationSys() > 0 AndAlso cboLocations.Text <> "" Then
            result = Trim("[" & cboLocations.Text & "] " & result)
        End If

        If GetAccountSys() > 0 AndAlso cboAccounts.Text <> "" Then
            result = Trim(result & " {" & cboAccounts.Text & "}")
        End If

        Return result

    End Function

    ''' <summary>
    ''' Returns 0 when the customer setting is off or the combo is at its "&lt;None&gt;" entry;
    ''' otherwise it returns the selected Account's AccountSys.
    ''' </summary>
    Private Function GetAccountSys() As Long

        Dim result As Long = 0

        If o.CurrentUser.ShowCustomerLocationWithStatus OrElse o.CurrentUser.ShowCustomerLocationInStatusComment Then

            If cboAccounts.SelectedIndex > 0 Then
                result = DirectCast(cboAccounts.SelectedItem, Account).AccountSys
            End If

        End If

        Return result

    End Function

    ''' <summary>
    ''' Same rule for locations: it returns 0 unless a location setting is on and an entry past
    ''' index 0 is selected.
    ''' </summary>
    Private Function GetLocationSys() As Long

        Dim result As Long = 0

        If o.CurrentUser.ShowLocationWithStatus OrElse o.CurrentUser.ShowLocationInStatusComment Then

            If cboLocations.SelectedIndex > 0 Then
                result = DirectCast(cboLocations.SelectedItem, Location).LocationSys
            End If

        End If

        Return result

    End Function

    ''' <summary>
    ''' Lets other code set the counter label text.
    ''' </summary>
    Public Sub SetCounterLabelText(ByVal value As String)
        lblCounter.Text = value
    End Sub

    Private Sub txtCustomReturningDate_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles txtCustomReturningDate.MouseClick

        ' Clicking the date box reopens the picker, which also resets Tag to now plus 30 minutes.
        CustomReturningButtonClick(sender, e)

    End Sub

    ''' <summary>
    ''' Restarts the auto log-off countdown on LoggedInForm. If that form is Nothing, the exception
    ''' is only logged.
    ''' </summary>
    Private Sub ResetTimer()

        Try
            LoggedInForm.logOffCounter = g_AutoLogOffAfter
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' A click anywhere on the form's background also counts as activity.
    ''' </summary>
    Private Sub frmStatusDetail_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseClick
        ResetTimer()
    End Sub

End Class
