''' <summary>
''' Base form whose pages draw a background image and opacity chosen by a key from GlobalMessages,
''' and which can show a lock screen on a set key combination. On Load the form picks a key from its
''' Name, the current guest question index and m_Background. SetBackgroundImage then loads that
''' image into m_backgroundImage, and the overridden BackgroundImage property reads and writes that
''' field. The image is disposed when the form closes or is disposed. KeyDown checks the shared
''' g_ScreenLocking unlock settings, and CloseMyself closes the form after a delay using a one-shot
''' thread-pool timer that returns to the UI thread.
''' </summary>
Public Class frmBase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When False, Load skips choosing a background altogether, but controls are still made
    ''' transparent.
    ''' </summary>
    Private m_UsebackgroundImage As Boolean = True
    Private m_backgroundImage As Image = Nothing
    ''' <summary>
    ''' Fallback background key, used whenever no form-specific or question-specific image exists.
    ''' </summary>
    Private m_Background As GlobalMessages.Backgrounds = GlobalMessages.Backgrounds.None
    ''' <summary>
    ''' Percentage read from GlobalMessages for the current key; any value below 100 makes
    ''' SetBackgroundImage build a faded copy.
    ''' </summary>
    Private m_BackgroundOpacity As Integer = 100

    Const WM_SYSCOMMAND As Integer = &H112
    Const SC_MINIMIZE As Integer = &HF020


    ''' <summary>
    ''' The font is set before InitializeComponent, so a Font set in the designer replaces it. The
    ''' styles are set afterwards so the form paints itself, double-buffered, and accepts a
    ''' transparent BackColor.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Font = New Font("Muli", 9, FontStyle.Regular)

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        '

        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub


    ''' <summary>
    ''' Every WM_UPDATEUISTATE message is dropped instead of passed to the base, so Windows never
    ''' changes this form's focus and accelerator cue state through it.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        If (m.Msg <> &H128) Then 'WM_UPDATEUISTATE
            MyBase.WndProc(m)
        End If

    End Sub
    ''' <summary>
    ''' Only records the fallback key; it takes effect at the next Load or the next explicit
    ''' SetBackgroundImage call.
    ''' </summary>
    Public Property BackgroundImageType() As GlobalMessages.Backgrounds
        Get
            Return m_Background
        End Get
        Set(ByVal value As GlobalMessages.Backgrounds)
            m_Background = value
        End Set
    End Property

    Public Property UseBackgroundImage() As Boolean
        Get
            Return m_UsebackgroundImage
        End Get
        Set(ByVal value As Boolean)
            m_UsebackgroundImage = value
        End Set
    End Property

  
    ''' <summary>
    ''' Both this handler and FormClosed release the image. Setting the field to Nothing after
    ''' Dispose makes whichever runs second do nothing. Failures are logged, not rethrown.
    ''' </summary>
    Private Sub frmBase_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        Try
            If m_backgroundImage IsNot Nothing Then
                m_backgroundImage.Dispose()
                m_backgroundImage = Nothing
            End If

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try


    End Sub
    Private Sub frmBase_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If m_backgroundImage IsNot Nothing Then
                m_backgroundImage.Dispose()
                m_backgroundImage = Nothing
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the image only to test whether one exists for the key and disposes it at once, so the
    ''' chosen key is loaded a second time by SetBackgroundImage.
    ''' </summary>
    Private Function HasBackgroundImage(ByVal background As GlobalMessages.Backgrounds) As Boolean
        Dim img As Image = GlobalMessages.GetRegistryBackgroundImage(background, False)
        If img Is Nothing Then Return False
        img.Dispose()
        Return True
    End Function

    ''' <summary>
    ''' For guest question forms, question index n from 1 to 4 selects background Question(n+1) when
    ''' one is stored. For example, index 2 tries Question3 and falls back to m_Background; index 0
    ''' or 5 goes straight to m_Background.
    ''' </summary>
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If (UseBackgroundImage) Then
            If Me.Name IsNot Nothing Then

                Select Case Me.Name
                    Case "frmGuestCompany", "frmGuestQuestionRadioButton",
                         "frmGuestQuestionOptionButton", "frmGuestQuestionOptionList",
                         "frmGuestQuestionFreeForm", "frmGuestQuestionDateTime",
                         "frmGuestQuestionNumeric", "frmGuestToSee", "frmGuestToSeeButton"
                        Select Case g_GuestCurrentQuestionIndex
                            Case 1
                                If (HasBackgroundImage(GlobalMessages.Backgrounds.Question2)) Then
                                    SetBackgroundImage(GlobalMessages.Backgrounds.Question2)
                                Else
                                    SetBackgroundImage(m_Background)
                                End If
                            Case 2
                                If (HasBackgroundImage(GlobalMessages.Backgrounds.Question3)) Then
                                    SetBackgroundImage(GlobalMessages.Backgrounds.Question3)
                                Else
                                    SetBackgroundImage(m_Background)
                                End If
                            Case 3
                                If (HasBackgroundImage(GlobalMessages.Backgrounds.Question4)) Then
                                    SetBackgroundImage(GlobalMessages.Backgrounds.Question4)
                                Else
                                    SetBackgroundImage(m_Background)
                                End If
                            Case 4
                                If (HasBackgroundImage(GlobalMessages.Backgrounds.Question5)) Then
                                    SetBackgroundImage(GlobalMessages.Backgrounds.Question5)
                                Else
                                    SetBackgroundImage(m_Background)
                                End If

                            Case Else
                                SetBackgroundImage(m_Background)
                        End Select
                        Exit Select
                    Case Else
                        ' Among the remaining forms only frmGuestCancelSignIn has its own override
                        ' key, CancelSignIn.
                        If (Me.Name IsNot Nothing AndAlso Me.Name = "frmGuestCancelSignIn") Then
                            If (HasBackgroundImage(GlobalMessages.Backgrounds.CancelSignIn)) Then
                                SetBackgroundImage(GlobalMessages.Backgrounds.CancelSignIn)
                            Else
                                SetBackgroundImage(m_Background)
                            End If

                        Else
                            SetBackgroundImage(m_Background)
                        End If
                        Exit Select
                End Select

            Else
                SetBackgroundImage(m_Background)
            End If
        End If

        ' Runs whether or not a background was applied.
        If (Main.globalClass IsNot Nothing) Then
            Main.globalClass.SetControlsTransparent(Me)
        End If

    End Sub

    ''' <summary>
    ''' The previous image is disposed first so that repeated calls do not hold old bitmaps. For
    ''' example, with opacity 60 the loaded image is passed to GenerateImageWithOpacity and then
    ''' disposed, and the generated copy becomes the form's image. At 100 or above, the loaded image
    ''' itself is kept and is owned by the form.
    ''' </summary>
    Public Sub SetBackgroundImage(ByVal background As GlobalMessages.Backgrounds)

        If (m_backgroundImage IsNot Nothing) Then
            m_backgroundImage.Dispose()
            m_backgroundImage = Nothing
        End If

        Me.m_BackgroundOpacity = GlobalMessages.GetRegistryBackgroundOpacity(background)
        Dim newBackgroundImage As Image = GlobalMessages.GetRegistryBackgroundImage(background, False)

        If m_BackgroundOpacity < 100 Then
            Me.BackgroundImage = GlobalMessages.GenerateImageWithOpacity(newBackgroundImage, m_BackgroundOpacity)

            If (newBackgroundImage IsNot Nothing) Then
                newBackgroundImage.Dispose()
            End If

        Else
            Me.BackgroundImage = newBackgroundImage
        End If

    End Sub

    ''' <summary>
    ''' Getter and setter use only m_backgroundImage, the field that SetBackgroundImage fills and
    ''' the close and dispose handlers release.
    ''' </summary>
    Overrides Property BackgroundImage() As Image
        Get
            Return m_backgroundImage
        End Get
        Set(ByVal Value As Image)
            m_backgroundImage = Value
        End Set
    End Property

    ''' <summary>
    ''' Clears WS_CLIPCHILDREN and WS_CLIPSIBLINGS, so the form's own painting is not clipped out of
    ''' the areas covered by child controls.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
        Get
            Dim cp = MyBase.CreateParams
            cp.Style = cp.Style And Not &H4000000 'WS_CLIPCHILDREN
            cp.Style = cp.Style And Not &H2000000 'WS_CLIPSIBLINGS
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' The sequence counts only when screen locking is on and at least one part of it is
    ''' configured. Modifiers must match exactly: with Ctrl+Alt and key "L", Ctrl+Alt+L matches but
    ''' Ctrl+Shift+Alt+L does not. If the key is "None", the modifiers alone trigger the lock.
    ''' </summary>
    Protected Sub frmBase_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Handled Then Exit Sub

            If g_ScreenLockingEnabled Then
                If g_ScreenLockingUnlockSeqShift OrElse g_ScreenLockingUnlockSeqCtrl OrElse
                   g_ScreenLockingUnlockSeqAlt OrElse Not g_ScreenLockingUnlockSeqKey = Keys.None.ToString Then
                    If (e.Shift = g_ScreenLockingUnlockSeqShift AndAlso e.Control = g_ScreenLockingUnlockSeqCtrl AndAlso e.Alt = g_ScreenLockingUnlockSeqAlt) Then
                        If g_ScreenLockingUnlockSeqKey = Keys.None.ToString OrElse GetKeyString(e) = g_ScreenLockingUnlockSeqKey Then
                            e.Handled = True
                            ' An open unlock form is disposed before the lock screen is shown.
                            If EmployeeLoginUnlockForm IsNot Nothing AndAlso Not EmployeeLoginUnlockForm.IsDisposed Then
                                EmployeeLoginUnlockForm.Dispose()
                                EmployeeLoginUnlockForm = Nothing
                            End If
                            ShowLockedScreen()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Trace.WriteLine(HelperLibrary.ExceptionEx.ToStringRecursive(ex))
        End Try
    End Sub

    ''' <summary>
    ''' If the lock screen is already visible, WalkAway is called on it and None is returned.
    ''' Otherwise the shared instance is shown modally and its result is returned. Derived forms may
    ''' override this.
    ''' </summary>
    Public Overridable Function ShowLockedScreen() As DialogResult
        If frmLocked.IsCurrentInstanceVisible Then
            frmLocked.CurrentInstance.WalkAway()
            Return DialogResult.None
        Else
            Return frmLocked.ShowDialogCurrentInstance()
        End If
    End Function

    ''' <summary>
    ''' Top-row and numpad digits map to the same "0" to "9" string, so either kind of key matches a
    ''' digit in the stored sequence. Other keys return their enum name, for example F5 gives "F5".
    ''' Nothing gives an empty string.
    ''' </summary>
    Private Function GetKeyString(e As KeyEventArgs) As String
        If e Is Nothing Then
            Return ""
        End If

        If (e.KeyCode = Keys.D0 OrElse e.KeyCode = Keys.NumPad0) Then
            Return "0"
        ElseIf (e.KeyCode = Keys.D1 OrElse e.KeyCode = Keys.NumPad1) Then
            Return "1"
        ElseIf (e.KeyCode = Keys.D2 OrElse e.KeyCode = Keys.NumPad2) Then
            Return "2"
        ElseIf (e.KeyCode = Keys.D3 OrElse e.KeyCode = Keys.NumPad3) Then
            Return "3"
        ElseIf (e.KeyCode = Keys.D4 OrElse e.KeyCode = Keys.NumPad4) Then
            Return "4"
        ElseIf (e.KeyCode = Keys.D5 OrElse e.KeyCode = Keys.NumPad5) Then
            Return "5"
        ElseIf (e.KeyCode = Keys.D6 OrElse e.KeyCode = Keys.NumPad6) Then
            Return "6"
        ElseIf (e.KeyCode = Keys.D7 OrElse e.KeyCode = Keys.NumPad7) Then
            Return "7"
        ElseIf (e.KeyCode = Keys.D8 OrElse e.KeyCode = Keys.NumPad8) Then
            Return "8"
        ElseIf (e.KeyCode = Keys.D9 OrElse e.KeyCode = Keys.NumPad9) Then
            Return "9"
        Else
            Return e.KeyCode.ToString()
        End If

    End Function

    ''' <summary>
    ''' Guards CloseMyself so repeated calls create only one timer; it is never reset.
    ''' </summary>
    Dim isClosing As Boolean = False
    Dim closeMyselfTimer As System.Threading.Timer
    ''' <summary>
    ''' Change with a due time in milliseconds and a period of -1 fires once, for example at 200 ms
    ''' by default. Keeping the timer in a field holds a reference to it until it fires.
    ''' </summary>
    Public Sub CloseMyself(Optional ByVal timer As Integer = 200)
        ' Close the form after 200 ms and in the process avoid Form Already Disposed error
        If (isClosing) Then Exit Sub
        isClosing = True

        closeMyselfTimer = New System.Threading.Timer(AddressOf CloseMyselfTask)
        closeMyselfTimer.Change(timer, -1)
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. It re-enters itself on the UI thread through BeginInvoke, and
    ''' it skips the close if the form was disposed or closed (its handle gone) during the delay.
    ''' </summary>
    Private Sub CloseMyselfTask(ByVal StateObj As Object)
        If (Me.IsDisposed OrElse Not Me.IsHandleCreated) Then Exit Sub
        If (Me.InvokeRequired) Then
            Me.BeginInvoke(New CloseMyselfTaskInvoker(AddressOf CloseMyselfTask), StateObj)
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Matches the timer callback signature, so CloseMyselfTask can queue itself onto the UI thread
    ''' with the same state object.
    ''' </summary>
    Private Delegate Sub CloseMyselfTaskInvoker(ByVal StateObj As Object)

End Class
