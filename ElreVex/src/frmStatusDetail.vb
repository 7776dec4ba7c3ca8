' Collects a comment, an optional location and customer account, and a returning time for the
' status in g_lngStatusSys, then passes them to LoggedInForm.UpdateStatus and returns to the
' default main screen. On Load the form fills the combos, scales its layout with LocateControls,
' and fetches the returning-button rows from the web or the offline cache.
' AdjustReturningButtonSize then works out a grid of xStep columns by yStep rows,
' LoadReturningButtons builds one page of that grid, and AdjustButtonsPanelAndNextPrevBtn
' rearranges the controls vertically. Each button's Name carries the data its click handler later
' splits apart. Paging depends on the shared CurrentPage, xStep and yStep fields.
Imports HelperLibrary

Partial Public Class frmStatusDetail
    Inherits frmBase

    ''' <summary>
    ''' Filled by the click handlers just before UpdateStatus is called. The date comes from
    ''' DBInDate and the time from FormatTime.
    ''' </summary>
    Public strReturningDate As String
    Public strReturningTime As String
    ''' <summary>
    ''' When True, every update path refuses a comment that is empty or only whitespace and shows
    ''' the CommentInvalid prompt.
    ''' </summary>
    Public requireComment As Boolean
    ''' <summary>
    ''' strSelectedStat and strColorCode are copied onto LoggedInForm before an update, but only
    ''' when strSelectedStat is non-empty.
    ''' </summary>
    Public strSelectedStat As String
    Public strColorCode As String
    '*******************************************************************************
    '* Name: Form_Load
    '* Description: This is called when the form is initially loaded
    '* Pass: Private
    '* Returns: Nothing
    '*******************************************************************************
    Dim BWidth = 97.6
    ''' <summary>
    ''' BWidth and BHeight start as the unscaled size of one returning button. LocateControls
    ''' multiplies them by the scale factors, and AdjustReturningButtonSize widens BWidth to use up
    ''' leftover panel width.
    ''' </summary>
    Dim BHeight = 37.5
    ''' <summary>
    ''' Record the panel size after layout. LoadReturningButtons restores the panel to this size on
    ''' every page change, because AdjustButtonsPanelAndNextPrevBtn shrinks the panel height.
    ''' </summary>
    Dim PWidth = 320
    Dim PHeight = 70
    ''' <summary>
    ''' Zero-based page index. The first button row shown on a page is CurrentPage * xStep * yStep.
    ''' </summary>
    Dim CurrentPage = 0
    ''' <summary>
    ''' Table 0 must have IsCustom, IsUnknown, ButtonCaption and ReturningButtonSys columns.
    ''' AmountOfTime, UnitOfTime and AtHour are read only when present.
    ''' </summary>
    Dim DSButtons As DataSet
    ''' <summary>
    ''' Overwritten by LocateControls with values derived from the scale factors.
    ''' </summary>
    Dim verticalSpacing As Double = 2
    Dim HorizontalSpacing As Double = 2
    ''' <summary>
    ''' These margins and the two button spacings below are multiplied in place by LocateControls. A
    ''' second call would therefore scale them again.
    ''' </summary>
    Dim leftMargin As Integer = 21
    Dim topMargin As Integer = 30
    Dim returnTimeBtnXSpacing As Integer = 7
    Dim ReturnTimeBtnYSpacing As Integer = 10
    ''' <summary>
    ''' Unscaled space kept below the Cancel button at the bottom of the screen.
    ''' </summary>
    Dim footerHeight As Integer = 28
    Dim panelReturningButtonsTop
    ''' <summary>
    ''' Columns and rows per page, set by AdjustReturningButtonSize.
    ''' AdjustButtonsPanelAndNextPrevBtn declares locals with the same names that hide these fields.
    ''' </summary>
    Dim xStep As Integer
    Dim yStep As Integer
    ''' <summary>
    ''' Captured in Activated. DisplayNextAndPreviousButtons uses them to restore full colour or to
    ''' draw a translucent disabled look.
    ''' </summary>
    Dim NextButtonColor As Color
    Dim backButtonColor As Color
    ''' <summary>
    ''' Set when the normal layout does not fit. Activated then repeats the compact placement of the
    ''' return-time label and panel.
    ''' </summary>
    Dim adjustReturnTimeLbl As Boolean = False
    ''' <summary>
    ''' Runs each time the form gains focus. It reapplies the button captions and right-aligns
    ''' Update using the already scaled leftMargin, then refreshes the paging buttons with the
    ''' colours captured here.
    ''' </summary>
    Private Sub frmStatusDetail_Activated(sender As Object, e As EventArgs) Handles Me.Activated


        Try

            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Update, cmdUpdate, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.PreviousBackward, cmdPrevious, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.NextForward, cmdNext, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Logoff, cmdCancel, True)
            cmdUpdate.Left = Me.Width - leftMargin - cmdUpdate.Width
            NextButtonColor = cmdNext.BackColor
            backButtonColor = cmdPrevious.BackColor
            DisplayNextAndPreviousButtons()
            ' Activated can fire many times, so the panel is placed 2 pixels below the label each time.
            If adjustReturnTimeLbl Then
                ' Compact layout: the label sits directly under the comment box. This matches what
                ' AdjustControlLocation does, but with a 2 pixel gap before the panel.
                lblReturnTime.Top = txtComment.Bottom
                panelReturningButtons.Top = lblReturnTime.Bottom + 2
            End If
        Catch ex As Exception

            Log.WriteLine(ex)

        End Try

    End Sub
    Private Sub frmStatusDetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' -1 means no location to preselect. Only values greater than 0 are matched against the
        ' combo items.
        Dim iCurrentLocationSys As Integer = -1

        Try

            Log.WriteLine("Loading StatusDetails Form")
            ' Keeps room for g_Comment inside a 255-character limit. For example, a 20-character
            ' g_Comment leaves 235 characters for the user.
            txtComment.MaxLength = 255 - g_Comment.Length
            ' Prefills the comment from row 0 of the user's current status, unless the cache marks
            ' this status as one whose fields are cleared after the first select.
            If o.CurrentUser IsNot Nothing AndAlso o.CurrentUser.ContactStatus IsNot Nothing AndAlso o.CurrentUser.ContactStatus.Rows.Count > 0 AndAlso Not Caching.ClearFieldsAfterFirstSelectForStatus(g_lngStatusSys) Then
                If o.CurrentUser.ContactStatus.Columns.Contains("Comment") Then
                    txtComment.Text = DAEIOBoard.BasicData.BDStatus.ParseFormatedComment(Convert.ToString(o.CurrentUser.ContactStatus.Rows(0)("Comment")))
                End If
            End If

            ' If g_PromptLocationForStatusUpdate is False but g_ShowLocationSelection is set, the
            ' combo is still filled and preselected, only hidden. GetLocationSys then still
            ' returns the preselected location.
            If o.CurrentUser.ShowLocationWithStatus OrElse o.CurrentUser.ShowLocationInStatusComment Then
                If g_ShowLocationSelection <> -1 OrElse g_PromptLocationForStatusUpdate Then
                    LoadLocationsCombo()
                    lblLocation.Visible = g_PromptLocationForStatusUpdate
                    cboLocations.Visible = g_PromptLocationForStatusUpdate
                    ' Index 0 is the default. GetLocationSys treats index 0 as no location.
                    cboLocations.SelectedIndex = 0

                    ' -3 takes LocationSys from the current status row, -2 takes the user's
                    ' organization location, and any other value is used as a LocationSys
                    ' directly. For example, 5 preselects the item whose LocationSys is 5, while
                    ' -1 leaves index 0.
                    Select Case g_ShowLocationSelection
                        Case -3
                            ' A DBNull LocationSys leaves no location preselected.
                            If o.CurrentUser.ContactStatus IsNot Nothing AndAlso o.CurrentUser.ContactStatus.Rows.Count > 0 AndAlso o.CurrentUser.ContactStatus.Columns.Contains("LocationSys") AndAlso Not IsDBNull(o.CurrentUser.ContactStatus.Rows(0)("LocationSys")) Then
                                iCurrentLocationSys = Convert.ToInt32(o.CurrentUser.ContactStatus.Rows(0)("LocationSys"))
                            End If
                        Case -2
                            iCurrentLocationSys = o.CurrentUser.OrganizationLocationSys

                        Case Else
                            iCurrentLocationSys = g_ShowLocationSelection
                    End Select

                    ' For a status that clears its fields after the first select, this discards
                    ' the preselection chosen above.
                    If g_ClearLocationIfStatusIsSetToClear AndAlso o.CurrentUser IsNot Nothing AndAlso o.CurrentUser.ContactStatus IsNot Nothing AndAlso o.CurrentUser.ContactStatus.Rows.Count > 0 AndAlso Caching.ClearFieldsAfterFirstSelectForStatus(g_lngStatusSys) Then
                        iCurrentLocationSys = -1
                    End If

                    ' If no item matches, index 0 stays selected.
                    If iCurrentLocationSys > 0 Then
                        For i = 0 To cboLocations.Items.Count - 1
                            If DirectCast(cboLocations.Items(i), Location).LocationSys = iCurrentLocationSys Then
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

            ' The account combo is filled and shown only when both the user setting and
            ' g_ShowCustomerSelection allow it.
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

            ' Must run before the buttons load, because it sets BWidth, BHeight, PWidth and
            ' PHeight, which the sizing and paging code read.
            LocateControls()

            ' The Update button and custom time label stay hidden until a custom returning button
            ' is clicked.
            cmdUpdate.Visible = False
            lblCustomReturningTime.Visible = False

            ' Starting from an empty DataSet gives Tables.Count = 0 when the connection is
            ' interrupted, which routes control to the cache branch below.
            DSButtons = New DataSet
            If Not g_ConnectionInteruption Then
                DSButtons = o.DataAccess.LoadSQLFromWeb_Async($" EXEC eb_ReturningButtons_GetByOrganizationSys @OrganizationSys = {o.DataAccess.DBInNum(g_OrganizationSys, False)}")
            End If
            ' Without tables, the code tries the cache when offline caching is on. Otherwise it
            ' shows an error and leaves for the default main screen.
            If DSButtons IsNot Nothing AndAlso DSButtons.Tables.Count > 0 Then
                AdjustReturningButtonSize()
                LoadReturningButtons()
            Else
                If g_EnableOfflineCaching Then
                    ' If the cache is also empty, the panel stays without buttons and no message
                    ' is shown.
                    DSButtons = LoadFromCache(DAEIOBoard.DSName.ReturningButtons)
                    If DSButtons IsNot Nothing AndAlso DSButtons.Tables.Count > 0 Then
                        AdjustReturningButtonSize()
                        LoadReturningButtons()
                    End If
                Else
                    'If StatusBoard screen is current visible screen and returning buttons is nothing then show defaultMainScreen.
                    AdvMessageBox.Show(New Exception("No Returning Buttons defined yet."))
                    ' Closes the employee and logged-in forms before returning to the default main
                    ' screen, the same as Cancel does.
                    If EmployeeLoginForm IsNot Nothing AndAlso Not EmployeeLoginForm.IsDisposed AndAlso EmployeeLoginForm.Visible Then
                        EmployeeLoginForm.Close()
                        EmployeeLoginForm = Nothing
                    End If
                    If LoggedInForm IsNot Nothing AndAlso Not LoggedInForm.IsDisposed AndAlso LoggedInForm.Visible Then
                        LoggedInForm.Close()
                        LoggedInForm = Nothing
                    End If

                    ShowDefaultMainScreen(False, False, Me, False)
                    ' Drops the global reference so a new instance is created the next time.
                    StatusDetailForm = Nothing
                End If
            End If

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Customer, lblCustomer, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Comment, lblComment, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.Location, lblLocation, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.CounterLabel, lblCounter, False)

            ' Runs last because it counts the buttons already placed in the panel.
            AdjustButtonsPanelAndNextPrevBtn()

        Catch ex As Exception

            Log.WriteLine(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Sizes the form to the full primary screen and scales controls by the screen ratios. A ratio
    ''' of 2 or more is damped by 0.75, so 2.0 becomes 1.5 while 1.8 stays 1.8. When neither factor
    ''' exceeds 1, designer positions are kept and only the panel width is set.
    ''' </summary>
    Private Sub LocateControls()
        Dim scaleX = g_ScreenWidthRatio
        Dim scaleY = g_ScreenHeightRatio
        If g_ScreenWidthRatio >= 2 Then
            scaleX = scaleX * 0.75
        End If
        If g_ScreenHeightRatio >= 2 Then
            scaleY = scaleY * 0.75
        End If
        ' Control.Scale takes a SizeF, which holds both factors.
        Dim _scale As Object = New SizeF(scaleX, scaleY)
        leftMargin = leftMargin * scaleX
        topMargin = topMargin * scaleY
        returnTimeBtnXSpacing = returnTimeBtnXSpacing * scaleX
        ReturnTimeBtnYSpacing = ReturnTimeBtnYSpacing * scaleY
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Height = Screen.PrimaryScreen.Bounds.Height
        Me.Location = New Point(0, 0)
        Dim yTop = topMargin

        ' The right half of the form holds the customer and location fields, and the left half
        ' holds the comment.
        Dim xCenter As Object = Me.Width / 2
        verticalSpacing = scaleY
        HorizontalSpacing = 2 * scaleX
        Dim fontSr As Single = 9.0F

        If scaleX > 1 OrElse scaleY > 1 Then
            ' Uses the raw width ratio rather than scaleX. A ratio of 1.5 gives 12, while 4.5
            ' gives 18, which is reduced to Int(14.4) = 14.
            fontSr = 9 + 2 * g_ScreenWidthRatio
            If fontSr >= 18 Then
                fontSr = Int(fontSr * 0.8)
            End If

            lblCounter.Scale(_scale)
            ' Places the counter in the top-right corner.
            lblCounter.Location = New Point(Me.Width - lblCounter.Width - HorizontalSpacing, verticalSpacing)
            lblCounter.Font = New Font(lblCounter.Font.Name, fontSr, lblCounter.Font.Style)

            ' The combo font size is later applied in pixels, not points.
            Dim commonTextSize As Single = Convert.ToSingle(GlobalMessages.GetCtrlFontSizeByResolution(GlobalMessages.Controls.comboBox)).ToString

            If g_ShowCustomerSelection Then
                lblCustomer.Scale(_scale)
                lblCustomer.Location = New Point(xCenter + HorizontalSpacing, topMargin)
                lblCustomer.Font = New Font(lblCustomer.Font.Name, fontSr, lblCustomer.Font.Style)

                cboAccounts.Scale(_scale)
                cboAccounts.Location = New Point(lblCustomer.Left, lblCustomer.Bottom)
                cboAccounts.Font = New Font(Font.Name, commonTextSize, FontStyle.Regular, GraphicsUnit.Pixel)
                cboAccounts.Width = Me.Width - leftMargin - cboAccounts.Left
                ' Leaves 20 scaled pixels below the account combo so the location block stacks
                ' beneath it.
                yTop = cboAccounts.Bottom + (20 * scaleY)
            End If


            If g_PromptLocationForStatusUpdate Then

                lblLocation.Scale(_scale)
                lblLocation.Location = New Point(xCenter + HorizontalSpacing, yTop)
                lblLocation.Font = New Font(lblLocation.Font.Name, fontSr, lblLocation.Font.Style)

                cboLocations.Scale(_scale)
                cboLocations.Location = New Point(lblLocation.Left, lblLocation.Bottom)
                cboLocations.Font = New Font(Font.Name, commonTextSize, FontStyle.Regular, GraphicsUnit.Pixel)
                cboLocations.Width = Me.Width - leftMargin - cboLocations.Left
                yTop = cboLocations.Bottom
            End If

            lblComment.Scale(_scale)
            lblComment.Location = New Point(leftMargin, topMargin)
            lblComment.Font = New Font(lblComment.Font.Name, fontSr, lblComment.Font.Style)

            txtComment.Scale(_scale)
            txtComment.Location = New Point(leftMargin, lblComment.Bottom + verticalSpacing)
            txtComment.Font = New Font(Font.Name, fontSr, FontStyle.Regular)
            ' With a right-hand column, the comment box takes the left half. When both combos
            ' show, its height spans from the top of the account combo to the bottom of the
            ' location combo. Otherwise it is four combo heights tall.
            If g_PromptLocationForStatusUpdate AndAlso g_ShowCustomerSelection Then
                txtComment.Width = xCenter - leftMargin - HorizontalSpacing
                txtComment.Height = cboLocations.Bottom - cboAccounts.Top
            ElseIf g_ShowCustomerSelection Then
                txtComment.Width = xCenter - leftMargin - HorizontalSpacing
                txtComment.Height = cboAccounts.Height * 4

            ElseIf g_PromptLocationForStatusUpdate Then
                txtComment.Width = xCenter - leftMargin - HorizontalSpacing
                txtComment.Height = cboLocations.Height * 4
            Else
                ' With no right-hand column, the box spans the full width less both margins, and
                ' its height is left unchanged.
                txtComment.Width = Me.Width - leftMargin * 2
            End If

            cmdCancel.Scale(_scale)
            ' Cancel sits at the bottom left, above the unscaled footerHeight and the scaled
            ' topMargin.
            cmdCancel.Location = New Point(leftMargin, Me.Height - topMargin - cmdCancel.Height - footerHeight)
            cmdCancel.Font = New Font(cmdCancel.Font.Name, fontSr, cmdCancel.Font.Style)


            cmdUpdate.Scale(_scale)
            cmdUpdate.Location = New Point(Me.Width - leftMargin - cmdUpdate.Width, cmdCancel.Top)
            cmdUpdate.Font = New Font(cmdUpdate.Font.Name, fontSr, cmdUpdate.Font.Style)

            cmdNext.Scale(_scale)
            ' Next sits right-aligned one button height plus spacing above Update. Previous sits
            ' to its left with a gap of 6.6 * scaleX.
            cmdNext.Location = New Point(Me.Width - leftMargin - cmdNext.Width, cmdUpdate.Top - (cmdNext.Height + ReturnTimeBtnYSpacing))
            cmdNext.Font = New Font(cmdNext.Font.Name, fontSr, cmdNext.Font.Style)

            cmdPrevious.Scale(_scale)
            cmdPrevious.Location = New Point(cmdNext.Left - cmdPrevious.Width - 6.6 * scaleX, cmdNext.Top)
            cmdPrevious.Font = New Font(cmdPrevious.Font.Name, fontSr, cmdPrevious.Font.Style)

            Dim labelFontSize As Single = Convert.ToSingle(GlobalMessages.GetLabelFontSizeByResolution(GlobalMessages.LabelMessages.ReturnTime)).ToString

            lblCustomReturningTime.Scale(_scale)
            lblCustomReturningTime.Font = New Font(lblCustomReturningTime.Font.Name, labelFontSize, lblCustomReturningTime.Font.Style)
            ' The custom time label shares the row of Previous and Next, starting at the left
            ' margin.
            lblCustomReturningTime.Width = Me.Width - leftMargin - cmdPrevious.Left
            lblCustomReturningTime.Location = New Point(leftMargin, cmdPrevious.Top)



            ' Truncates after scaling. For example, 97.6 * 1.5 = 146.4 becomes 146.
            BWidth = Int(BWidth * scaleX)
            BHeight = Int(BHeight * scaleY)

            panelReturningButtons.Width = Me.Width - leftMargin * 2
            ' Makes the panel tall enough for exactly two rows of buttons. For example, BHeight 56
            ' with spacing 15 gives 142.
            panelReturningButtons.Height = (BHeight + ReturnTimeBtnYSpacing) * 2
            If panelReturningButtons.Height > (BHeight + ReturnTimeBtnYSpacing) * 2 Then
                panelReturningButtons.Height = (BHeight + ReturnTimeBtnYSpacing) * 2
            End If


            ' Centers the panel in the gap between the comment box and Next, then shifts it down
            ' by one spacing. With a comment bottom of 300, a Next top of 700 and a panel height
            ' of 142, the panel top is 300 + 129 + 15 = 444.
            panelReturningButtonsTop = txtComment.Bottom + ((cmdNext.Top - txtComment.Bottom - panelReturningButtons.Height) / 2 + ReturnTimeBtnYSpacing)
            panelReturningButtons.Location = New Point(leftMargin, panelReturningButtonsTop)

            ' Captured here so the grid sizing and every page rebuild work from the scaled panel
            ' size.
            PWidth = panelReturningButtons.Width
            PHeight = panelReturningButtons.Height

            lblReturnTime.Scale(_scale)
            lblReturnTime.Font = New Font(lblReturnTime.Font.Name, labelFontSize, lblReturnTime.Font.Style)
            ' Places the return-time label 5 pixels above the panel.
            lblReturnTime.Location = New Point(panelReturningButtons.Left, panelReturningButtons.Top - lblReturnTime.Height - 5)
        Else
            panelReturningButtons.Width = Me.Width - (2 * leftMargin)
            PWidth = panelReturningButtons.Width
            PHeight = panelReturningButtons.Height
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the panel with the buttons of CurrentPage only. The panel stays hidden while its
    ''' children are replaced so it is not redrawn part-way.
    ''' </summary>
    Private Sub LoadReturningButtons()
        panelReturningButtons.Height = PHeight
        panelReturningButtons.Width = PWidth
        DisplayNextAndPreviousButtons()
        Dim currentX = 0
        Dim currentY = 0

        panelReturningButtons.Visible = False

        If DSButtons.Tables.Count > 0 Then
            ' With xStep 3 and yStep 2, page 1 starts at row 6.
            Dim i As Integer = CurrentPage * xStep * yStep
            ' Disposing a child removes it from Controls, so the loop ends once all previous
            ' buttons are gone.
            While panelReturningButtons.Controls.Count > 0
                panelReturningButtons.Controls(0).Dispose()
            End While
            panelReturningButtons.Controls.Clear()

            ' Continues from the page's start index rather than from zero.
            For i = i To DSButtons.Tables(0).Rows.Count - 1
                If currentY < yStep Then
                    Dim newButton As New Button()
                    newButton.Width = BWidth
                    newButton.Height = BHeight
                    GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ReturningButtons, newButton, True)
                    Dim dt = DSButtons.Tables(0)
                    ' The flag's text must read True or False. Anything else raises
                    ' FormatException, which the caller's Catch logs.
                    Dim isCustom = Boolean.Parse(dt.Rows(i)("IsCustom").ToString)
                    Dim isUnknown = Boolean.Parse(dt.Rows(i)("IsUnknown").ToString)
                    Dim caption As String = dt.Rows(i)("ButtonCaption").ToString
                    Dim strReturningButtonSys As String = dt.Rows(i)("ReturningButtonSys").ToString
                    Dim amountTime As String = ""
                    Dim unitOfTime As String = ""
                    Dim atHour As String = ""
                    ' The optional timing columns default to empty strings, so a plain button's
                    ' Name still has four parts.
                    If dt.Columns.Contains("AmountOfTime") Then
                        amountTime = dt.Rows(i)("AmountOfTime").ToString
                    End If
                    If dt.Columns.Contains("UnitOfTime") Then
                        unitOfTime = dt.Rows(i)("UnitOfTime").ToString
                    End If
                    If dt.Columns.Contains("AtHour") Then
                        atHour = dt.Rows(i)("AtHour").ToString
                    End If

                    newButton.Text = caption
                    ' Custom and unknown buttons get the name Sys_Caption, and their handlers
                    ' never parse it. Plain buttons get Sys_Amount_Unit_Hour, which
                    ' ReturningButtonClick splits. For example, 12_30_minutes_ yields amount 30,
                    ' unit minutes and an empty hour.
                    If isCustom Then
                        AddHandler newButton.Click, AddressOf CustomReturningButtonClick
                        newButton.Name = strReturningButtonSys & "_" & caption
                    ElseIf isUnknown Then
                        AddHandler newButton.Click, AddressOf UnknownReturningButtonClick
                        newButton.Name = strReturningButtonSys & "_" & caption
                    Else
                        AddHandler newButton.Click, AddressOf ReturningButtonClick
                        newButton.Name = strReturningButtonSys & "_" & amountTime & "_" & unitOfTime & "_" & atHour
                    End If

                    panelReturningButtons.Controls.Add(newButton)

                    AdjustButtonBounds(currentX, xStep, currentY, newButton)

                    ' Moves to the next column and wraps to a new row after column xStep - 1.
                    If currentX = xStep - 1 Then
                        currentX = 0
                        currentY = currentY + 1
                    Else
                        currentX = currentX + 1
                    End If

                    ' When all yStep rows are filled, the next index equals the first index of the
                    ' next page, so the loop stops.
                    If currentY = yStep AndAlso Not (i + 1 < (CurrentPage + 1) * xStep * yStep AndAlso i + 1 < DSButtons.Tables(0).Rows.Count) Then
                        Exit For
                    End If
                End If
            Next

            panelReturningButtons.Visible = True

            ' Saves the table to the offline cache after each render, including a table that was
            ' read from the cache.
            If g_EnableOfflineCaching Then
                SaveToCache(DAEIOBoard.DSName.ReturningButtons, DSButtons)
            End If
        End If

    End Sub
    ''' <summary>
    ''' A button's left edge is its column times (BWidth + spacing) and its top is its row times
    ''' (BHeight + spacing). For example, column 2 with BWidth 146 and spacing 10 gives a left edge
    ''' of 312.
    ''' </summary>
    Private Sub AdjustButtonBounds(ByVal currentX As Integer, ByVal xStep As Integer, ByVal currentY As Integer, ByVal b As Button)
        'This sub sets the bounds for a Returning Button.
        Dim btnLeft = Int((currentX) Mod xStep) * (BWidth + returnTimeBtnXSpacing)
        Dim btnTop = (currentY) * (BHeight + ReturnTimeBtnYSpacing)
        b.Bounds = New Rectangle(btnLeft, btnTop, BWidth, BHeight)
    End Sub
    ''' <summary>
    ''' Fits the return-time label, panel and paging row into the space between the comment box and
    ''' Cancel. If they do not fit, it switches to the compact layout.
    ''' </summary>
    Private Sub AdjustButtonsPanelAndNextPrevBtn()
        Dim xStep As Integer = 0
        Dim yStep As Integer

        ' Each row starts with one button at X = 0, so this counts the rows on the current page.
        ' With 3 columns and 4 buttons the count is 2.
        For i = 0 To panelReturningButtons.Controls.Count - 1
            If panelReturningButtons.Controls(i).Location.X = 0 Then
                xStep = xStep + 1
            End If
        Next

        panelReturningButtons.Height = xStep * (BHeight + ReturnTimeBtnYSpacing)

        ' Here yStep is the vertical gap in pixels between the bottom of the comment box and the
        ' top of Cancel.
        yStep = cmdCancel.Top - txtComment.Bottom

        ' If the gap cannot hold the label, panel and paging buttons, the compact layout takes
        ' over and the flag makes Activated repeat it.
        If cmdNext.Visible Then
            If yStep < lblCustomReturningTime.Height + 5 + panelReturningButtons.Height + cmdNext.Height Then
                adjustReturnTimeLbl = True
                AdjustControlLocation()
                Return
            End If
            ' Splits the spare height, putting half above the label. With a gap of 401, Next
            ' height 50, panel 142 and label 30, the spare is 174, so the label sits 87 pixels
            ' below the comment box.
            Dim labelSpacing As Integer = yStep - (cmdNext.Height + panelReturningButtons.Height + lblReturnTime.Height + 5)
            lblReturnTime.Top = txtComment.Bottom + labelSpacing / 2
            panelReturningButtons.Top = lblReturnTime.Bottom + 5
            ' Previous, Next and the custom time label all sit directly under the panel.
            cmdNext.Top = panelReturningButtons.Bottom
            cmdPrevious.Top = cmdNext.Top
            lblCustomReturningTime.Top = panelReturningButtons.Bottom
        ElseIf yStep < lblCustomReturningTime.Height + 5 + panelReturningButtons.Height + lblCustomReturningTime.Height Then
            adjustReturnTimeLbl = True
            AdjustControlLocation()
            Return
        Else
            ' With no paging buttons, only the label and panel need room.
            Dim labelSpacing As Integer = yStep - (panelReturningButtons.Height + lblReturnTime.Height + 5)
            lblReturnTime.Top = txtComment.Bottom + labelSpacing / 2
            panelReturningButtons.Top = lblReturnTime.Bottom + 5
            lblCustomReturningTime.Top = panelReturningButtons.Bottom
        End If
    End Sub
    '*******************************************************************************
    '* Name: Returningbutton_click
    '* Description: This is called when a button is clicked on
    '* Pass: Private
    '* Returns: Nothing
    '*******************************************************************************
    Private Sub ReturningButtonClick(sender As Object, e As EventArgs)


        ' All three checks run before the form is disabled, so a failed check leaves the user free
        ' to correct the input.
        Try
            'Check Comment validation.
            If String.IsNullOrEmpty(txtComment.Text.Trim) AndAlso requireComment Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.CommentInvalid), "Error", AdvMessageBoxIcon.Error)
                Return
            End If

            If g_RequireLocationForStatusUpdate = True AndAlso GetLocationSys() <= 0 Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.LocationRequired), "Error", AdvMessageBoxIcon.Error)
                Return
            End If

            ' Disabling the form blocks repeated taps while the update runs. The Catch turns it
            ' back on so the user can retry.
            Enabled = False
            ' Relies on the four-part Name built in LoadReturningButtons. Index 1 is the amount, 2
            ' is the unit and 3 is the time of day.
            Dim rbName = DirectCast(sender, Button).Name.Split("_")
            Dim amountTime = rbName(1)
            Dim unitOfTime = rbName(2)
            Dim atHour = rbName(3)

            ' The unit is compared in lower case. Any other unit leaves strReturningDate and
            ' strReturningTime at their previous values.
            If unitOfTime.ToLower() = "minutes" Then
                ' "n" adds minutes, so 30 minutes clicked at 14:10 gives 14:40 before DateOffset
                ' is applied.
                Dim returningTime = DateAdd("n", (Integer.Parse(amountTime)), Now)
                returningTime = HelperFunctions.DateOffset(returningTime, True)
                strReturningDate = o.DataAccess.DBInDate(returningTime)
                strReturningTime = o.Functions.FormatTime(returningTime)

            ElseIf unitOfTime.ToLower() = "hours" Then
                Dim returningTime = DateAdd("h", (Integer.Parse(amountTime)), Now)
                returningTime = HelperFunctions.DateOffset(returningTime, True)
                strReturningDate = o.DataAccess.DBInDate(returningTime)
                strReturningTime = o.Functions.FormatTime(returningTime)

            ElseIf unitOfTime.ToLower() = "days" Then
                ' The date is moved forward by whole days and the clock time is taken from AtHour
                ' with seconds set to zero. For example, 1 day with AtHour 8:00 AM clicked on a
                ' Tuesday gives Wednesday 08:00 before DateOffset.
                Dim day = DateAdd("d", (Integer.Parse(amountTime)), Now)
                Dim hour = Date.Parse(atHour)
                day = HelperFunctions.DateOffset(day, True)
                hour = HelperFunctions.DateOffset(hour, True)
                Dim returningTime = New DateTime(day.Year, day.Month, day.Day, hour.Hour, hour.Minute, 0)
                strReturningDate = o.DataAccess.DBInDate(returningTime)
                strReturningTime = o.Functions.FormatTime(returningTime)
            End If
            If Not String.IsNullOrEmpty(strSelectedStat) Then
                LoggedInForm.strStatusClicked = strSelectedStat
                LoggedInForm.strColorCode = strColorCode
            End If
            ' FormatComment adds the chosen location and account text to the trimmed comment.
            LoggedInForm.UpdateStatus(g_lngStatusSys, strReturningDate, strReturningTime, FormatComment(txtComment.Text.Trim()), GetLocationSys(), GetAccountSys(), False)
            If Me.Visible Then
                CloseMyself(200)
                'When the employee goes to see the status, it should now return the employee all the way to the "Select an Employee" screen.
                If EmployeeLoginForm IsNot Nothing AndAlso Not EmployeeLoginForm.IsDisposed AndAlso EmployeeLoginForm.Visible Then
                    EmployeeLoginForm.Close()
                    EmployeeLoginForm = Nothing
                End If
                ShowDefaultMainScreen(False, False, Me, False)
                StatusDetailForm = Nothing
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
            AdvMessageBox.Show("Failed to update status", "Error", AdvMessageBoxIcon.Error)
            Try
                Enabled = True
            Catch ex2 As Exception
                Log.WriteLine(ex2)
            End Try
        End Try

    End Sub
    Private Sub CustomReturningButtonClick(sender As Object, e As EventArgs)
        Try

            ' Resets the auto-logoff count because the user is still active.
            ResetTimer()
            cmdUpdate.Visible = True
            lblCustomReturningTime.Visible = True

            ' Each time this handler runs, the label's Tag is reset to 30 minutes from now before
            ' the picker opens. cmdUpdate_Click reads the chosen time from that Tag.
            lblCustomReturningTime.Tag = Date.Now.AddMinutes(30)

            frmDateTimePicker.ShowDateTimePicker(lblCustomReturningTime, True, AdvDateTimePicker.DateTimePickerFormat.LongDateTime, UseBackgroundImage, BackgroundImageType, True, False)

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click

        Try
            'Check Comment validation.
            If String.IsNullOrEmpty(txtComment.Text.Trim) AndAlso requireComment Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.CommentInvalid), "Error", AdvMessageBoxIcon.Error)
                Return
            End If

            If g_RequireLocationForStatusUpdate = True AndAlso GetLocationSys() <= 0 Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.LocationRequired), "Error", AdvMessageBoxIcon.Error)
                Return
            End If

            ' If the Tag was never set, no time was chosen, and the update is sent as unknown
            ' through UnknownReturningButtonClick.
            Dim rTime As Date? = lblCustomReturningTime.Tag
            If rTime IsNot Nothing Then
                '***************************************************
                'Remove Seconds from the selected time 
                rTime = New DateTime(rTime.Value.Year, rTime.Value.Month, rTime.Value.Day, rTime.Value.Hour, rTime.Value.Minute, 0)
                '***************************************************
            Else
                Enabled = False
                UnknownReturningButtonClick(Me, EventArgs.Empty)
                Return
            End If

            Dim returnDate As Date
            Dim returnTime As Date
            Try
                'Match returning time with equal to or greater than current time.
                If DateTime.Compare(rTime.Value, Date.Now) < 0 Then
                    AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.ReturningTimeInvalid), "Error", AdvMessageBoxIcon.Error)
                    Return
                End If

            Catch ex As Exception
                Log.WriteLine(ex)
            End Try

            Enabled = False

            ' Both values come from the same instant. One is formatted as the date and the other
            ' as the time.
            returnDate = HelperFunctions.DateOffset(rTime.Value, True)
            returnTime = HelperFunctions.DateOffset(rTime.Value, True)
            strReturningDate = o.DataAccess.DBInDate(returnDate)
            strReturningTime = o.Functions.FormatTime(returnTime)

            If Not String.IsNullOrEmpty(strSelectedStat) Then
                LoggedInForm.strStatusClicked = strSelectedStat
                LoggedInForm.strColorCode = strColorCode
            End If

            LoggedInForm.UpdateStatus(g_lngStatusSys, strReturningDate, strReturningTime, FormatComment(txtComment.Text.Trim()), GetLocationSys(), GetAccountSys(), False)

            If Me.Visible Then
                If EmployeeLoginForm IsNot Nothing AndAlso Not EmployeeLoginForm.IsDisposed AndAlso EmployeeLoginForm.Visible Then
                    EmployeeLoginForm.Close()
                    EmployeeLoginForm = Nothing
                End If

                ShowDefaultMainScreen(False, False, Me, False)
                StatusDetailForm = Nothing
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
            AdvMessageBox.Show("Failed to update status", "Error", AdvMessageBoxIcon.Error)
            Try
                Enabled = True
            Catch ex2 As Exception
                Log.WriteLine(ex2)
            End Try
        End Try

    End Sub
    ''' <summary>
    ''' Sends the text NULL for both the returning date and time in place of formatted values.
    ''' </summary>
    Private Sub UnknownReturningButtonClick(sender As Object, e As EventArgs)
        Try

            'Check Comment validation.
            If String.IsNullOrEmpty(txtComment.Text.Trim) AndAlso requireComment Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.CommentInvalid), "Error", AdvMessageBoxIcon.Error)
                Return
            End If

            If g_RequireLocationForStatusUpdate = True AndAlso GetLocationSys() <= 0 Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.LocationRequired), "Error", AdvMessageBoxIcon.Error)
                Return
            End If

            Enabled = False

            If Not String.IsNullOrEmpty(strSelectedStat) Then
                LoggedInForm.strStatusClicked = strSelectedStat
                LoggedInForm.strColorCode = strColorCode
            End If

            LoggedInForm.UpdateStatus(g_lngStatusSys, "NULL", "NULL", FormatComment(txtComment.Text.Trim()), GetLocationSys(), GetAccountSys(), False)

            If Me.Visible Then
                If EmployeeLoginForm IsNot Nothing AndAlso Not EmployeeLoginForm.IsDisposed AndAlso EmployeeLoginForm.Visible Then
                    EmployeeLoginForm.Close()
                    EmployeeLoginForm = Nothing
                End If

                ShowDefaultMainScreen(False, False, Me, False)
                StatusDetailForm = Nothing
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
            AdvMessageBox.Show("Failed to update status", "Error", AdvMessageBoxIcon.Error)
            Try
                Enabled = True
            Catch ex2 As Exception
                Log.WriteLine(ex2)
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' DisplayNextAndPreviousButtons disables Next on the last page, which keeps CurrentPage within
    ''' the rows available.
    ''' </summary>
    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        Try

            CurrentPage += 1
            LoadReturningButtons()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub
    Private Sub cmdPrevious_Click(sender As Object, e As EventArgs) Handles cmdPrevious.Click
        Try
            ' Previous is disabled on page 0 when paging is shown, which keeps CurrentPage from
            ' going below zero.
            CurrentPage -= 1
            LoadReturningButtons()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub
    '*******************************************************************************
    '* Name: Cmd Cancel
    '* Description: Goes back to the logged in form
    '* Pass: Private
    '* Returns: Nothing
    '*******************************************************************************
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        ' Unlike the update paths, Cancel also closes LoggedInForm before returning to the default
        ' main screen.
        Try

            If EmployeeLoginForm IsNot Nothing AndAlso Not EmployeeLoginForm.IsDisposed AndAlso EmployeeLoginForm.Visible Then
                EmployeeLoginForm.Close()
                EmployeeLoginForm = Nothing
            End If
            If LoggedInForm IsNot Nothing AndAlso Not LoggedInForm.IsDisposed AndAlso LoggedInForm.Visible Then
                LoggedInForm.Close()
                LoggedInForm = Nothing
            End If
            ShowDefaultMainScreen(False, False, Me, False)
            StatusDetailForm = Nothing

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Clears the global reference after closing, so the next open creates a new form.
    ''' </summary>
    Public Sub CloseForm()
        Close()
        StatusDetailForm = Nothing
    End Sub
    Private Sub cmdUnknown_Click(sender As Object, e As EventArgs)
        'Purpose: User has selected that the expected or unexpected return

        Try

            'Check Comment validation.
            If String.IsNullOrEmpty(txtComment.Text.Trim) AndAlso requireComment Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.CommentInvalid), "Error", AdvMessageBoxIcon.Error)
                Return
            End If

            If g_RequireLocationForStatusUpdate = True AndAlso GetLocationSys() <= 0 Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.LocationRequired), "Error", AdvMessageBoxIcon.Error)
                Return
            End If

            ' Unlike the other update paths, this one does not disable the form before calling
            ' UpdateStatus.
            If Not String.IsNullOrEmpty(strSelectedStat) Then
                LoggedInForm.strStatusClicked = strSelectedStat
                LoggedInForm.strColorCode = strColorCode
            End If

            LoggedInForm.UpdateStatus(g_lngStatusSys, "NULL", "NULL", FormatComment(txtComment.Text), GetLocationSys(), GetAccountSys(), False)

            If Me.Visible Then
                If EmployeeLoginForm IsNot Nothing AndAlso Not EmployeeLoginForm.IsDisposed AndAlso EmployeeLoginForm.Visible Then
                    EmployeeLoginForm.Close()
                    EmployeeLoginForm = Nothing
                End If

                ShowDefaultMainScreen(False, False, Me, False)
                StatusDetailForm = Nothing
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    '*******************************************************************************
    '* Name: Keyboard
    '* Description: Shows the keyboard based on the textbox clicked on
    '* Pass: Private
    '* Returns: Nothing
    '*******************************************************************************
    Private Sub txtComment_Click(sender As Object, e As MouseEventArgs) Handles txtComment.MouseClick

        Try
            ' Only one keyboard is shown at a time. It receives the reduced MaxLength set during
            ' Load.
            If KeyboardForm Is Nothing Then
                ResetTimer()
                KeyboardForm = New frmKeyBoard()
                KeyboardForm.ShowKeyboard(CType(sender, TextBox), txtComment.MaxLength, UseBackgroundImage, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.StatusBoardComments, BackgroundImageType)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub
    '*******************************************************************************
    '* Name: Load Accounts Combo
    '* Description: This will load the accounts back to the combo box
    '* Pass: Private
    '* Returns: Nothing
    '*******************************************************************************
    Private Sub LoadAccountsCombo()
        ' Item 0 is a placeholder with AccountSys -1, so GetAccountSys treats index 0 as no
        ' account.
        Dim anAccount = New Account()

        cboAccounts.Items.Clear()
        cboAccounts.DropDownStyle = ComboBoxStyle.DropDownList
        'Load the first return field
        anAccount.AccountSys = -1
        anAccount.AccountName = "[None Selected]"
        cboAccounts.Items.Add(anAccount)

        anAccount = Nothing

        ' Loads the shared account collection only when it is empty, then copies it item by item
        ' starting at index 1.
        If colAvailableAccounts.Count = 0 Then
            LoadAvailableAccounts()
        End If

        For index = 1 To colAvailableAccounts.Count
            anAccount = CType(colAvailableAccounts.Item(index), Account)

            cboAccounts.Items.Add(anAccount)

            anAccount = Nothing
        Next
        cboAccounts.SelectedIndex = 0
    End Sub

    '*******************************************************************************
    '* Name: Load location combo
    '* Description: This will be used to load the location combos
    '* Pass: Private
    '* Returns: Nothing
    '*******************************************************************************
    Private Sub LoadLocationsCombo()

        globalClass.FillLocationCombo(cboLocations, o.CurrentUser.OrganizationLocationSys.ToString, True)

    End Sub
    '*******************************************************************************
    '* Name: Format Comment
    '* Description: Add Account information to the Comment if we need to
    '* Pass: Private
    '* Returns: Nothing
    '*******************************************************************************
    Private Function FormatComment(strComment As String) As String
        ' With comment "Back soon", location "Lab" and account "Client A", the result is "[Lab]
        ' Back soon {Client A}". An empty comment with only a location gives "[Lab]".
        Dim strTempComment As String

        'First Add the Location and Customer information to the Comment...
        strTempComment = Trim(strComment)

        'Now check if we have a location selected
        If GetLocationSys() > 0 Then
            'Add the Location to the comment
            If cboLocations.Text <> "" Then strTempComment = Trim("[" & cboLocations.Text & "] " & strTempComment)
        End If

        'Now check if we have an Account selected
        If GetAccountSys() > 0 Then
            'Add the Account to the comment         
            If cboAccounts.Text <> "" Then strTempComment = Trim(strTempComment & " {" & cboAccounts.Text & "}")
        End If

        FormatComment = strTempComment
    End Function
    '*******************************************************************************
    '* Name: Get Account Sys
    '* Description: This function will determine if this can return other 
    '*              accounts.
    '* Pass: Private
    '* Returns: Long
    '*******************************************************************************
    Private Function GetAccountSys() As Long
        ' Returns 0 when accounts are turned off for the user or the placeholder is selected.
        Dim returnValue As Long = 0

        'First check if we should even ask for an Account
        If o.CurrentUser.ShowCustomerLocationWithStatus OrElse o.CurrentUser.ShowCustomerLocationInStatusComment Then
            If cboAccounts.SelectedIndex > 0 Then returnValue = DirectCast(cboAccounts.SelectedItem, Account).AccountSys
        End If

        GetAccountSys = returnValue
    End Function
    '*******************************************************************************
    '* Name: Get Location Sys
    '* Description: This function will return the selected location.
    '* Pass: Private
    '* Returns: Long
    '*******************************************************************************
    Private Function GetLocationSys() As Long
        ' Returns 0 when locations are turned off for the user or index 0 is selected. The update
        ' checks compare against this value.
        Dim returnValue As Long = 0

        'First check if we should even ask for an Location
        If o.CurrentUser.ShowLocationWithStatus OrElse o.CurrentUser.ShowLocationInStatusComment Then
            If cboLocations.SelectedIndex > 0 Then returnValue = DirectCast(cboLocations.SelectedItem, Location).LocationSys
        End If

        GetLocationSys = returnValue
    End Function
    ''' <summary>
    ''' Sets the text of the counter in the top-right corner.
    ''' </summary>
    Public Sub SetCounterLabelText(value As String)
        lblCounter.Text = value
    End Sub
    '*******************************************************************************
    '* Name: Reset Timer
    '* Description: This will reset the form timer
    '* Pass: Private
    '* Returns: Nothing
    '*******************************************************************************
    Private Sub ResetTimer()
        Try
            ' Restarts the auto-logoff countdown. Any exception, such as when LoggedInForm is not
            ' set, is only logged.
            LoggedInForm.logOffCounter = g_AutoLogOffAfter
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clicks on the form's background count as activity too.
    ''' </summary>
    Private Sub frmStatusDetail_MouseClick(sender As Object, e As MouseEventArgs) Handles MyBase.MouseClick
        ResetTimer()
    End Sub

    ''' <summary>
    ''' Clicking the label reopens the picker through the same handler, which also resets the Tag to
    ''' 30 minutes from now.
    ''' </summary>
    Private Sub lblCustomReturningTime_Click(sender As Object, e As EventArgs) Handles lblCustomReturningTime.Click
        CustomReturningButtonClick(sender, e)
    End Sub
    'This function is created to set the width of the returning buttons by taking the total width(felt like panelButtons.Width)in account 
    Private Sub AdjustReturningButtonSize()
        ' Counts how many (button + spacing) widths fit in PWidth, with a minimum of 1. With
        ' PWidth 1000, BWidth 146 and spacing 10, each step is 156 and xStep ends at 6. Rows are
        ' counted the same way, so a height of 142 with 56 + 15 per row gives yStep 2.
        xStep = 1
        Dim Height = PHeight
        Dim availableWidth As Integer = PWidth - (BWidth + returnTimeBtnXSpacing)
        While availableWidth >= 0
            availableWidth = availableWidth - (BWidth + returnTimeBtnXSpacing)
            If availableWidth >= 0 Then
                xStep += 1
            End If
        End While
        yStep = 1
        Dim availableHeight As Integer = Height - (BHeight + ReturnTimeBtnYSpacing)
        While availableHeight >= 0
            availableHeight = availableHeight - (BHeight + ReturnTimeBtnYSpacing)
            If availableHeight >= 0 Then
                yStep += 1
            End If
        End While
        ' Shares the leftover width across the columns. In the example, Int(146 + 64 / 6) = 156.
        BWidth = Int(BWidth + (PWidth - (xStep * (BWidth + returnTimeBtnXSpacing))) / xStep)
        ' When at least one full row of buttons exists, each button also absorbs a share of one
        ' spacing, giving about 157.7 in the example.
        If xStep <= DSButtons.Tables(0).Rows.Count Then
            BWidth = BWidth + returnTimeBtnXSpacing / xStep
        End If

    End Sub
    ''' <summary>
    ''' With 12 buttons per page and 20 rows, page 0 takes the first branch with Next enabled and
    ''' Previous dimmed. Page 1 fails 24 &lt; 20 and falls to the last branch. Visibility is set
    ''' only in the first branch.
    ''' </summary>
    Private Sub DisplayNextAndPreviousButtons()
        ' Alpha value used to draw a disabled paging button as translucent.
        Dim offSetColor As Integer = 153
        ' Requires DSButtons to hold at least one table.
        Dim totalButtonsCount As Integer = DSButtons.Tables(0).Rows.Count
        If CurrentPage = 0 AndAlso xStep * yStep < totalButtonsCount Then
            cmdNext.Visible = True
            cmdNext.Enabled = True
            cmdNext.BackColor = NextButtonColor
            cmdPrevious.Visible = True
            cmdPrevious.Enabled = False
            cmdPrevious.BackColor = Color.FromArgb(offSetColor, backButtonColor)
        ElseIf CurrentPage > 0 AndAlso (CurrentPage + 1) * xStep * yStep < totalButtonsCount Then
            cmdNext.Enabled = True
            cmdNext.BackColor = NextButtonColor
            cmdPrevious.Enabled = True
            cmdPrevious.BackColor = backButtonColor

        Else
            cmdNext.Enabled = False
            cmdNext.BackColor = Color.FromArgb(offSetColor, NextButtonColor)
            cmdPrevious.Enabled = True
            cmdPrevious.BackColor = backButtonColor
        End If

    End Sub


    ''' <summary>
    ''' Compact layout: the top blocks move up to half the top margin, and the label, panel, paging
    ''' row and Cancel/Update stack directly under the comment box with no spare space. Cancel and
    ''' Update sit 4 pixels below whichever is lower, Next or the custom time label.
    ''' </summary>
    Private Sub AdjustControlLocation()
        Dim yTop As Integer = topMargin / 2
        ' Repeats the damping used by LocateControls so the 20 pixel gap under the account combo
        ' matches.
        Dim scaleY = g_ScreenHeightRatio
        If g_ScreenHeightRatio >= 2 Then
            scaleY = scaleY * 0.75
        End If
        lblComment.Top = topMargin / 2

        txtComment.Top = lblComment.Bottom + verticalSpacing

        If g_ShowCustomerSelection Then
            lblCustomer.Top = lblComment.Top
            cboAccounts.Top = lblCustomer.Bottom
            yTop = cboAccounts.Bottom + (20 * scaleY)
        End If
        If g_PromptLocationForStatusUpdate Then
            lblLocation.Top = yTop
            cboLocations.Top = lblLocation.Bottom
            yTop = cboLocations.Bottom
        End If

        lblReturnTime.Top = txtComment.Bottom
        panelReturningButtons.Top = lblReturnTime.Bottom
        lblCustomReturningTime.Top = panelReturningButtons.Bottom
        cmdNext.Top = panelReturningButtons.Bottom
        cmdPrevious.Top = cmdNext.Top
        cmdCancel.Top = Math.Max(cmdNext.Bottom, lblCustomReturningTime.Bottom) + 4
        cmdUpdate.Top = cmdCancel.Top

    End Sub

End Class
