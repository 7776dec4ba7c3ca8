Imports System.Windows.Forms
Imports ElreVex

Public Class LockTests

    ''' <summary>A kiosk screen whose lock screen (a modal dialog) is only counted.</summary>
    Private Class Screen
        Inherits frmBase
        Public Locks As Integer
        Public Overrides Function ShowLockedScreen() As DialogResult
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
                End Using
            End Sub)
    End Sub

End Class
