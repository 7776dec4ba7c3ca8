''' <summary>
''' Shows a single modal lock screen that ends the current session and waits for user activity to
''' begin an unlock. ShowDialogCurrentInstance disposes a hidden leftover instance and creates a
''' fresh one when needed. It then clears UserSys, logs off any session held in lngSessionSys
''' through o.DataAccess, and shows the form modally. On load the form is resized and given its
''' background and lock message, and every child control's MouseClick is wired to ActivityOccured.
''' Clicks anywhere and unhandled key presses therefore call WalkUp, which hands off to
''' o.LoadForm.EmployeeLoginUnlock.
''' </summary>
Public Class frmLocked
    Inherits frmBase

#Region "Variables & Constants"

    Private Shared m_currentInstance As frmLocked ' Form variable
    Public Shared UserSys As Long ' logged in userid 

    ''' <summary>
    ''' Session to log off when the lock screen next opens; zero means there is none, and it is
    ''' reset to zero afterwards.
    ''' </summary>
    Public Shared lngSessionSys As Long

#End Region

#Region "Properties"

    Public Shared Property CurrentInstance() As frmLocked
        Get
            Return frmLocked.m_currentInstance
        End Get
        Protected Set(ByVal value As frmLocked)
            frmLocked.m_currentInstance = value
        End Set
    End Property

    ''' <summary>
    ''' True only for an existing, undisposed instance that is currently shown.
    ''' </summary>
    Public Shared ReadOnly Property IsCurrentInstanceVisible() As Boolean
        Get
            Return frmLocked.m_currentInstance IsNot Nothing AndAlso Not frmLocked.m_currentInstance.IsDisposed AndAlso frmLocked.m_currentInstance.Visible
        End Get
    End Property

#End Region

#Region "Methods"

    Public Shared Function ShowDialogCurrentInstance() As System.Windows.Forms.DialogResult
        ' If window is currently null, create a new instance
        If CurrentInstance IsNot Nothing AndAlso Not CurrentInstance.IsDisposed AndAlso Not CurrentInstance.Visible Then
            CurrentInstance.Dispose()
            CurrentInstance = Nothing
        End If

        If CurrentInstance Is Nothing OrElse CurrentInstance.IsDisposed Then
            CurrentInstance = New frmLocked()
        End If

        UserSys = 0

        If lngSessionSys > 0 Then
            ' A logoff failure is logged with its inner exceptions and does not stop the lock
            ' screen from showing.
            Try
                o.DataAccess.SetLogoffSession(lngSessionSys)
            Catch ex As Exception
                Log.WriteLine(HelperLibrary.ExceptionEx.ToStringRecursive(ex))
            End Try
        End If

        lngSessionSys = 0

        Return CurrentInstance.ShowDialog
    End Function

#End Region

#Region "Events"

    Private Sub frmLocked_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Main.Log.WriteLine("Loading Locked Form")
            globalClass.ResizeFormControls(Me, 16)
            Main.o.LoadForm.MainBackground(Me)
            Me.BackColor = Color.White
            Me.ForeColor = Color.Black
            WalkAway()
            InitControlsRecursive(Me.Controls)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub ' END FormLoad

    ''' <summary>
    ''' Recursively gives every descendant control a transparent background and the form's fore
    ''' color.
    ''' </summary>
    Public Sub FindAllChildren(ByRef StartingContainer As Control)
        For Each ctrl As Control In StartingContainer.Controls

            ctrl.BackColor = Color.Transparent
            ctrl.ForeColor = Me.ForeColor

            If ctrl.HasChildren Then
                FindAllChildren(ctrl)
            End If

        Next

    End Sub ' END FindAllChildren

    ''' <summary>
    ''' Walks the whole control tree so that a click on any nested control, not only on the form,
    ''' counts as activity.
    ''' </summary>
    Private Sub InitControlsRecursive(ByVal ctrls As System.Windows.Forms.Control.ControlCollection)

        For Each child As Control In ctrls
            ' Add additional handles here if needed
            AddHandler child.MouseClick, AddressOf ActivityOccured
            InitControlsRecursive(child.Controls)
        Next

    End Sub ' INITCONTROLSRECURSIVE

    Private Sub frmLocked_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    Public Sub WalkAway()
        GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SystemLockedForSecurity, Me.lblMessage, True)
    End Sub ' END Walk_Away

    Public Sub WalkUp()
        o.LoadForm.EmployeeLoginUnlock()
    End Sub ' END Walk_Up

    Private Sub ActivityOccured(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseClick
        Try
            WalkUp()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmLocked_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Keys already marked handled elsewhere do not trigger an unlock.
        If e.Handled Then Exit Sub
        ActivityOccured(Me, EventArgs.Empty)

    End Sub

#End Region

End Class
