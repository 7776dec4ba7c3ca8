''' <summary>
''' Lock screen shown modally through one shared instance. ShowDialogCurrentInstance discards a
''' hidden leftover instance and creates a new one when needed. It then resets UserSys, logs off the
''' session in lngSessionSys when that value is positive, zeroes it, and blocks in ShowDialog. On
''' load the form shows the locked-for-security message and hooks MouseClick on every nested
''' control. A click anywhere, or a key press not already handled, calls EmployeeLoginUnlock on
''' Main.o.LoadForm.
''' </summary>
Public Class frmLocked

    Private Shared m_currentInstance As frmLocked

    ''' <summary>
    ''' Shared, so the values outlive any single instance. ShowDialogCurrentInstance zeroes both
    ''' before locking.
    ''' </summary>
    Public Shared UserSys, lngSessionSys As Long

    Public Shared Property CurrentInstance As frmLocked
        Get
            Return m_currentInstance
        End Get
        Protected Set(value As frmLocked)
            m_currentInstance = value
        End Set
    End Property

    Public Shared ReadOnly Property IsCurrentInstanceVisible As Boolean
        Get
            ' True only for an instance that exists, is not disposed and is currently shown.
            Return m_currentInstance IsNot Nothing AndAlso Not m_currentInstance.IsDisposed AndAlso m_currentInstance.Visible
        End Get
    End Property

    Public Shared Function ShowDialogCurrentInstance() As DialogResult
        ' A live but hidden instance is disposed and replaced rather than shown again.
        If CurrentInstance IsNot Nothing AndAlso Not CurrentInstance.IsDisposed AndAlso Not CurrentInstance.Visible Then
            CurrentInstance.Dispose()
            CurrentInstance = Nothing
        End If

        If CurrentInstance Is Nothing OrElse CurrentInstance.IsDisposed Then CurrentInstance = New frmLocked

        UserSys = 0
        If lngSessionSys > 0 Then
            ' A logoff failure is logged and does not stop the lock screen. The session id is
            ' cleared either way.
            Try
                Main.o.DataAccess.SetLogoffSession(lngSessionSys)
            Catch ex As Exception
                Main.Log.WriteLine(HelperLibrary.ExceptionEx.ToStringRecursive(ex))
            End Try

        End If
        lngSessionSys = 0

        Return CurrentInstance.ShowDialog()
    End Function

    Private Sub frmLocked_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        Try

            Main.Log.WriteLine("Loading Locked Form")
            Main.globalClass.ResizeFormControls(Me, 16)
            Main.o.LoadForm.MainBackground(Me)
            Me.BackColor = Color.White
            Me.ForeColor = Color.Black

            ' Allow click events on all controls to set activity
            WalkAway()
            ' Recursion reaches controls inside containers. Only MouseClick is hooked, so other
            ' events on child controls do not unlock.
            InitControlsRecursive(Me.Controls)

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub

    Public Sub FindAllChildren(ByRef StartingContainer As Control)

        Dim ctrl As Control

        For Each ctrl In StartingContainer.Controls

            ctrl.BackColor = Color.Transparent    ' this should make the bg same as whatever underneath
            ctrl.ForeColor = Me.ForeColor

            If ctrl.HasChildren Then
                FindAllChildren(ctrl)
            End If
        Next ctrl

    End Sub

    Private Sub InitControlsRecursive(ByVal ctrls As Control.ControlCollection)

        For Each c As Control In ctrls

            'Walkup on Mouse Click
            AddHandler c.MouseClick, AddressOf ActivityOccured

            InitControlsRecursive(c.Controls)

        Next

    End Sub

    Private Sub frmLocked_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated

    End Sub

    Public Sub WalkAway()

        'Load Lock
        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SystemLockedForSecurity, lblMessage, True)

    End Sub

    Public Sub WalkUp()

        Main.o.LoadForm.EmployeeLoginUnlock()

    End Sub

    Private Sub ActivityOccured(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.MouseClick

        Try
            ' Failures from the unlock path are logged, so a click never raises out of the
            ' handler.
            WalkUp()
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub

    Private Sub frmLocked_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Only key presses not already marked handled trigger the unlock path.
        If Not e.Handled Then
            ActivityOccured(Me, EventArgs.Empty) 'To turn off form and restart restbox just in case.
        End If

    End Sub
End Class
