''' <summary>
''' Shows a single shared popup where the user picks a date or time for another control, then writes
''' the result back into that control. ShowDateTimePicker reuses or recreates the form held in
''' Main.DateTimePickerForm, and Init configures a new form once. Init picks either the
''' HelperLibrary picker or a WPF picker hosted in an ElementHost, then seeds it from the target
''' control's Value or Tag. On save, cmdEnter_Click checks the HelperLibrary picker's input, writes
''' the text and Tag to the target, closes the form and clears Main.DateTimePickerForm; cancel and
''' CloseForm only close and clear. Init runs only when a new form is built, so the first call's
''' settings stay in force until the shared reference is cleared.
''' </summary>
Public Class frmDateTimePicker
    Inherits frmBase

    ''' <summary>
    ''' When False, saving from the HelperLibrary picker is refused until a value is entered.
    ''' </summary>
    Private allowNull As Boolean
    ''' <summary>
    ''' Set only by Init; Load empties the picker when the form was shown without Init.
    ''' </summary>
    Private isInit As Boolean = False
    ''' <summary>
    ''' Defaults to True, but Init always overwrites it, and ShowDateTimePicker passes False unless
    ''' told otherwise.
    ''' </summary>
    Private bUseStyle As Boolean = True

    ''' <summary>
    ''' The control that receives the picked value; it may be Nothing or disposed, so every use
    ''' checks it first.
    ''' </summary>
    Private currentControl As Control
    ''' <summary>
    ''' Read by InitDtpDateTime and InitWpfDateTime, so it must be set before either runs; Init sets
    ''' it first.
    ''' </summary>
    Private m_format As HelperLibrary.AdvDateTimePicker.DateTimePickerFormat = HelperLibrary.AdvDateTimePicker.DateTimePickerFormat.Full

    Public Property Format() As HelperLibrary.AdvDateTimePicker.DateTimePickerFormat
        Get
            Return m_format
        End Get
        Set(ByVal value As HelperLibrary.AdvDateTimePicker.DateTimePickerFormat)
            m_format = value
        End Set
    End Property

    ''' <summary>
    ''' If the form already exists and is open, every argument is ignored and the form is only
    ''' brought forward. For example, calling this for a second control while the picker is visible
    ''' leaves it bound to the first control.
    ''' </summary>
    Public Shared Sub ShowDateTimePicker(activeControl As Control, Optional allowNull As Boolean = True, Optional pickerFormat As HelperLibrary.AdvDateTimePicker.DateTimePickerFormat = HelperLibrary.AdvDateTimePicker.DateTimePickerFormat.Full, Optional UseStyle As Boolean = False, Optional backgroundImageType As GlobalMessages.Backgrounds = GlobalMessages.Backgrounds.None, Optional useNewPicker As Boolean = False, Optional pickDOB As Boolean = False)

        ' A closed form is disposed, so a new one is built and configured.
        If (Main.DateTimePickerForm Is Nothing OrElse Main.DateTimePickerForm.IsDisposed) Then
            Main.DateTimePickerForm = New frmDateTimePicker
            Init(Main.DateTimePickerForm, activeControl, allowNull, pickerFormat, UseStyle, backgroundImageType, useNewPicker, pickDOB)
        End If

        ' A form that exists but is hidden is shown again; a visible one is only activated.
        Try
            If Main.DateTimePickerForm.Visible = True Then
                Main.DateTimePickerForm.Activate()
            Else
                Main.DateTimePickerForm.Show()
            End If
        Catch ex As Exception
            ' A failure to show the form leads to one retry with a fresh form; if that also fails
            ' it is logged and the call gives up.
            Main.Log.WriteLine(ex)

            Try

                Main.DateTimePickerForm = New frmDateTimePicker
                Init(Main.DateTimePickerForm, activeControl, allowNull, pickerFormat, UseStyle, backgroundImageType, useNewPicker, pickDOB)
                Main.DateTimePickerForm.Show()
            Catch ex2 As Exception
                Main.Log.WriteLine(ex2)
                Exit Sub
            End Try

        End Try

    End Sub


    Public Property UseStyle() As Boolean
        Get
            Return bUseStyle
        End Get
        Set(ByVal value As Boolean)
            bUseStyle = value
            ' Styling and the background image of the base form are switched together.
            UseBackgroundImage = bUseStyle
        End Set
    End Property

    ''' <summary>
    ''' Does nothing for a null or disposed form. Format, UseStyle and _pickDOB are assigned before
    ''' the picker is created because the init methods read them.
    ''' </summary>
    Protected Shared Sub Init(form As frmDateTimePicker, activeControl As Control, allowNull As Boolean, Optional pickerFormat As HelperLibrary.AdvDateTimePicker.DateTimePickerFormat = HelperLibrary.AdvDateTimePicker.DateTimePickerFormat.Full, Optional UseStyle As Boolean = False, Optional backgroundImageType As GlobalMessages.Backgrounds = GlobalMessages.Backgrounds.None, Optional useNewPicker As Boolean = False, Optional pickDOB As Boolean = False)

        If (form IsNot Nothing AndAlso Not form.IsDisposed) Then
            form.isInit = True
            form.currentControl = activeControl
            form.allowNull = allowNull
            form.Format = pickerFormat
            form.BackgroundImageType = backgroundImageType
            form.UseStyle = UseStyle
            form._useNewPicker = useNewPicker
            form._pickDOB = pickDOB

            If useNewPicker = True Then

                ' The WPF picker needs an ElementHost docked to fill PanelDateTime; the host is
                ' added first, then the WPF control is built and set as its child.
                form.ctrlHost = New System.Windows.Forms.Integration.ElementHost()
                form.ctrlHost.Dock = DockStyle.Fill

                form.PanelDateTime.Controls.Add(form.ctrlHost)
                form.InitWpfDateTime()

                form.ctrlHost.Child = form.wpfDateTime

            Else

                form.InitDtpDateTime()
                form.PanelDateTime.Controls.Add(form.dtpDateTime)

            End If

            If form.currentControl IsNot Nothing AndAlso Not form.currentControl.IsDisposed Then

                ' The WPF picker seeds from a DateTimePicker target's Value, else from a DateTime
                ' Tag, else from 1 Jan 1990 when picking a birth date. Otherwise it keeps its own
                ' default.
                If useNewPicker Then

                    If TypeOf (form.currentControl) Is DateTimePicker Then
                        form.wpfDateTime.SelectedDate = CType(form.currentControl, DateTimePicker).Value
                    ElseIf TypeOf (form.currentControl.Tag) Is DateTime Then
                        form.wpfDateTime.SelectedDate = CType(form.currentControl.Tag, DateTime)
                    ElseIf form._pickDOB = True Then
                        form.wpfDateTime.SelectedDate = New DateTime(1990, 1, 1)
                    End If

                Else

                    ' When the target is not a DateTimePicker, the raw Tag is assigned; an unset
                    ' Tag gives the nullable Value no value, so the picker starts empty.
                    If TypeOf (form.currentControl) Is DateTimePicker Then
                        form.dtpDateTime.Value = CType(form.currentControl, DateTimePicker).Value
                    Else
                        form.dtpDateTime.Value = form.currentControl.Tag
                    End If

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs on every activation, including the WPF TouchUp path, so button text and placement are
    ''' redone each time. The buttons straddle the form's centre: with Width 400 and a cancel width
    ''' of 120, cancel sits at X 70 and save at X 210, 20 px apart. Both sit 5 px above the panel's
    ''' bottom edge.
    ''' </summary>
    Private Sub frmKeyBoard_Activated(sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try

            ' Styled mode lets GlobalMessages apply its full button settings; plain mode sets only
            ' the text.
            If UseStyle = True Then
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.DateTimePickerSave, cmdSave, True)
                GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.Logoff, cmdCancel, True)
            Else
                cmdSave.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.DateTimePickerSave)
                cmdCancel.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Logoff)
            End If

            cmdCancel.Location = New Point(Width / 2 - cmdCancel.Width - 10, PanelDateTime.Location.Y + PanelDateTime.Height - 5)
            cmdSave.Location = New Point(Width / 2 + 10, PanelDateTime.Location.Y + PanelDateTime.Height - 5)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Load runs before the first Activated. Styled forms scale controls to the picker's font size,
    ''' others to a fixed 16.
    ''' </summary>
    Private Sub frmKeyBoard_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Main.Log.WriteLine("Loading DateTimePicker Form")


            If UseStyle = True Then
                Main.globalClass.ResizeFormControls(Me, dtpDateTime.Font.Size)
            Else
                Main.globalClass.ResizeFormControls(Me, 16)
            End If

            If (Not isInit) Then
                dtpDateTime.Value = Nothing
            End If

            ' Puts focus on the first editable part so typing starts there.
            dtpDateTime.SelectFirstDateTimePart(True)

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Only the HelperLibrary path checks input; the WPF path writes whatever is selected. Any
    ''' check that fails returns and leaves the form open.
    ''' </summary>
    Private Sub cmdEnter_Click(sender As Object, e As System.EventArgs) Handles cmdSave.Click
        Try

            If Not _useNewPicker Then

                ' Typed but uncommitted input must be committed before IsValueValid and Value
                ' reflect it.
                dtpDateTime.CommitChanges()

                If Not dtpDateTime.IsValueValid Then

                    AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.InvalidValue), "Invalid Value", HelperLibrary.AdvMessageBoxIcon.Warning)

                    dtpDateTime.FocusFirstInvalidDateTimePart()

                    Return

                ElseIf allowNull = False Then

                    ' Required-value check, used only when allowNull is False.
                    If Not dtpDateTime.Value.HasValue Then
                        AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.ValueRequired), "Invalid Value", HelperLibrary.AdvMessageBoxIcon.Warning)
                        dtpDateTime.FocusFirstInvalidDateTimePart()
                        Return
                    End If

                End If

                ' TextBox, Label and other controls get the formatted text, or an empty string
                ' when there is none. A DateTimePicker target is updated only when a value exists,
                ' since its Value cannot hold nothing.
                If currentControl IsNot Nothing AndAlso Not currentControl.IsDisposed Then

                    If TypeOf (currentControl) Is TextBox Then
                        If (Not dtpDateTime.ValueText Is Nothing) Then
                            CType(currentControl, TextBox).Text = dtpDateTime.ValueText
                        Else
                            CType(currentControl, TextBox).Text = String.Empty
                        End If
                    ElseIf TypeOf (currentControl) Is DateTimePicker Then
                        If dtpDateTime.Value.HasValue Then
                            CType(currentControl, DateTimePicker).Value = dtpDateTime.Value
                        End If
                    ElseIf TypeOf (currentControl) Is Label Then
                        If (Not dtpDateTime.ValueText Is Nothing) Then
                            CType(currentControl, Label).Text = dtpDateTime.ValueText
                        Else
                            CType(currentControl, Label).Text = String.Empty
                        End If
                    Else
                        If (Not dtpDateTime.ValueText Is Nothing) Then
                            currentControl.Text = dtpDateTime.ValueText
                        Else
                            currentControl.Text = String.Empty
                        End If
                    End If
                    ' The Tag keeps the nullable value. A present value boxes as a DateTime, so a
                    ' later Init can seed the picker from it.
                    currentControl.Tag = dtpDateTime.Value

                End If

            Else

                If currentControl IsNot Nothing AndAlso Not currentControl.IsDisposed Then

                    If TypeOf (currentControl) Is TextBox Then
                        CType(currentControl, TextBox).Text = wpfDateTime.FormattedDateString
                    ElseIf TypeOf (currentControl) Is DateTimePicker Then
                        ' A DateTimePicker target receives the WPF picker's SelectedDate directly.
                        CType(currentControl, DateTimePicker).Value = wpfDateTime.SelectedDate
                    ElseIf TypeOf (currentControl) Is Label Then
                        CType(currentControl, Label).Text = wpfDateTime.FormattedDateString
                    Else
                        currentControl.Text = wpfDateTime.FormattedDateString
                    End If
                    ' Mirrors the HelperLibrary path so a later Init can read the date back from
                    ' Tag.
                    currentControl.Tag = wpfDateTime.SelectedDate

                End If

            End If

            Me.Close()

            ' Clearing the shared reference makes the next ShowDateTimePicker build and configure
            ' a fresh form.
            Main.DateTimePickerForm = Nothing


        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Closes without touching the target control.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As System.EventArgs) Handles cmdCancel.Click
        Try

            Me.Close()
            Main.DateTimePickerForm = Nothing

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lets other code close the picker and clear the shared reference, the same as cancel.
    ''' </summary>
    Public Sub CloseForm()
        Try

            Me.Close()
            Main.DateTimePickerForm = Nothing

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The property changes are wrapped in BeginInit and EndInit so the picker applies them as one
    ''' batch. Styling is applied before EndInit.
    ''' </summary>
    Private Sub InitDtpDateTime()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGuestQuestionDateTime))
        DirectCast(dtpDateTime, System.ComponentModel.ISupportInitialize).BeginInit()
        ' A Gregorian calendar is supplied only when the picker has none.
        If dtpDateTime.CurrentCalendar Is Nothing Then
            dtpDateTime.CurrentCalendar = New System.Globalization.GregorianCalendar()
        End If
        dtpDateTime.Dock = System.Windows.Forms.DockStyle.Fill
        dtpDateTime.EnableDateKeyPad = False
        dtpDateTime.EnableDateTimeList = False
        dtpDateTime.Format = Format
        dtpDateTime.Location = New Point(0, 0)
        dtpDateTime.Name = "dtpDateTime"
        dtpDateTime.Padding = New Padding(0, 16, 0, 0)
        dtpDateTime.Size = New Size(279, 178)
        dtpDateTime.TabIndex = 0
        dtpDateTime.BackColor = Color.Transparent
        ' Starts empty; Init may seed a value afterwards.
        dtpDateTime.Value = Nothing
        If (UseStyle) Then
            GlobalMessages.ApplySettings(dtpDateTime)
        End If
        dtpDateTime.SelectFirstDateTimePart(True)
        DirectCast(dtpDateTime, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

    ''' <summary>
    ''' Created with the form even when the WPF picker is used, because Load always touches it.
    ''' </summary>
    Friend WithEvents dtpDateTime As New HelperLibrary.AdvDateTimePicker

    ''' <summary>
    ''' Created only when the WPF picker is chosen.
    ''' </summary>
    Private ctrlHost As System.Windows.Forms.Integration.ElementHost
    ''' <summary>
    ''' Stays Nothing unless Init chose the WPF picker.
    ''' </summary>
    Friend WithEvents wpfDateTime As WpfUserControls.WpfDateTimePicker

    Private _useNewPicker As Boolean = False

    Private _pickDOB As Boolean = False

    ''' <summary>
    ''' PickDOB, Format and styling are set before InitializeComponent.
    ''' </summary>
    Private Sub InitWpfDateTime()

        wpfDateTime = New WpfUserControls.WpfDateTimePicker
        wpfDateTime.PickDOB = _pickDOB
        wpfDateTime.Format = Format
        wpfDateTime.TabIndex = 0

        If UseStyle Then
            GlobalMessages.ApplySettings(wpfDateTime)
        End If

        wpfDateTime.InitializeComponent()

        ' A touch on the WPF control re-activates the form, which reruns the Activated handler.
        AddHandler wpfDateTime.TouchUp, Sub()
                                            EventHandler()
                                        End Sub

    End Sub

    ''' <summary>
    ''' Target of the WPF TouchUp handler; it only activates the form.
    ''' </summary>
    Public Sub EventHandler()

        Activate()

    End Sub

End Class
