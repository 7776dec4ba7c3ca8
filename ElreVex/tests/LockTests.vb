Imports System.Windows.Forms
Imports ElreVex

Public Class LockTests

    ''' <summary>A kiosk screen whose lock screen (a modal dialog) is only counted, unless it Shows.</summary>
    Private Class Screen
        Inherits frmBase
        Public Locks As Integer
        Public Shows As Boolean
        Public Overrides Function ShowLockedScreen() As DialogResult
            If Shows Then Return MyBase.ShowLockedScreen()
            Locks += 1
            Return DialogResult.None
        End Function
        Public Function Press(keys As Keys) As Boolean
            Dim e As New KeyEventArgs(keys)
            OnKeyDown(e)
            Return e.Handled
        End Function
    End Class

    ' Screen locking: on every kiosk screen the configured key sequence (modifiers exactly, then the key; a digit from
    ' either the top row or the number pad) brings up the lock screen; other keys go on to the screen.
    ' Whoever unlocks it (a click, then their login) has a session until the next lock ends it: two people, each in turn.
    <Fact>
    Public Sub TheConfiguredKeySequenceLocksTheScreen()
        OnUIThread(
            Sub()
                Kiosk.Fresh()
                g_ScreenLockingEnabled = True
                g_ScreenLockingUnlockSeqCtrl = True
                g_ScreenLockingUnlockSeqAlt = False
                g_ScreenLockingUnlockSeqShift = False
                g_ScreenLockingUnlockSeqKey = "5"
                Using s As New Screen
                    Assert.True(s.Press(Keys.Control Or Keys.D5))
                    Assert.True(s.Press(Keys.Control Or Keys.NumPad5))
                    Assert.False(s.Press(Keys.Control Or Keys.Alt Or Keys.D5))
                    Assert.False(s.Press(Keys.Control Or Keys.D6))
                    Assert.False(s.Press(Keys.D5))
                    Assert.Equal(2, s.Locks)

                    g_ScreenLockingEnabled = False
                    Assert.False(s.Press(Keys.Control Or Keys.D5))
                    Assert.Equal(2, s.Locks)

                    g_ScreenLockingEnabled = True
                    g_ScreenLockingUponUnlockScreenUseAuthUserForAuditTrail = True ' the setting's default
                    s.Shows = True
                    SeedEmployee(10, "1001", "Ann", "Employee")
                    SeedEmployee(11, "1002", "Bob", "Worker")
                    For Each id In {"1001", "1002", "1001"}
                        Threading.SynchronizationContext.Current.Post(Sub(x)
                                                                          ' On the lock screen (modal): a click opens the unlock login, whose success step follows the licence check.
                                                                          CallPrivate(frmLocked.CurrentInstance, "ActivityOccured", frmLocked.CurrentInstance, EventArgs.Empty)
                                                                          EmployeeStatusTests.FillCurrentUser(id)
                                                                          CallPrivate(EmployeeLoginUnlockForm, "LoginSucceeded")
                                                                      End Sub, Nothing)
                        s.Press(Keys.Control Or Keys.D5)
                    Next
                    ' Each row keeps its details (program and version) and, once the next lock ended it, its end.
                    Dim sessions = Store("SELECT UserSys, SessionDetails, DateEnded FROM Sessions ORDER BY SessionSys").Rows.Cast(Of DataRow)().
                        Select(Function(r) $"{r(0)} {Not IsDBNull(r(1))} {Not IsDBNull(r(2))}").ToArray()
                    Assert.Equal({"10 True True", "11 True True", "10 True False"}, sessions)
                    frmLocked.UserSys = 0 : frmLocked.lngSessionSys = 0 ' Ann's session stays open; the next tests begin unlocked
                End Using
            End Sub)
    End Sub

End Class
