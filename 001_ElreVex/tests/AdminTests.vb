Imports System.Windows.Forms
Imports ElreVex
Imports Microsoft.Win32

''' <summary>
''' The admin screen's Save (frmAdmin: test login, then every setting to the kiosk's registry key) and the kiosk
''' reading the settings back at its next load (LoadEIOBoardSettings). The registry key is put back afterwards.
''' </summary>
Public Class AdminTests
    Implements IDisposable

    Private Const KeyPath As String = "Software\Sytaria\EIOBoardKiosk"
    Private ReadOnly savedValues As New Dictionary(Of String, Tuple(Of Object, RegistryValueKind))

    Public Sub New()
        Using key = Registry.CurrentUser.CreateSubKey(KeyPath)
            For Each name In key.GetValueNames()
                savedValues(name) = Tuple.Create(key.GetValue(name), key.GetValueKind(name))
            Next
        End Using
        OnUIThread(AddressOf StartVisitorKiosk)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            EndVisitorKiosk(Sub() AdminForm = Nothing)
        Finally
            Using key = Registry.CurrentUser.CreateSubKey(KeyPath)
                For Each name In key.GetValueNames().Where(Function(n) Not savedValues.ContainsKey(n))
                    key.DeleteValue(name, False)
                Next
                For Each kv In savedValues
                    key.SetValue(kv.Key, kv.Value.Item1, kv.Value.Item2)
                Next
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub SavedSettingIsReadBackByTheKiosk()
        OnUIThread(Sub()
                       o.LoadForm.Admin()
                       Dim admin = AdminForm
                       Member(Of NumericUpDown)(admin, "numGuestConfirmTimeout").Value = 15
                       CallPrivate(admin, "cmdSave_Click", admin, EventArgs.Empty)

                       g_GuestConfirmTimeout = 0
                       LoadEIOBoardSettings()
                       Assert.Equal(15D, g_GuestConfirmTimeout)
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>The General tab's server typed bare and the admin password: stored as the kiosk reads them (address made whole, password encrypted).</summary>
    <Fact>
    Public Sub SavedServerAndPasswordAreReadBackAsEntered()
        OnUIThread(Sub()
                       o.LoadForm.Admin()
                       Dim admin = AdminForm
                       Member(Of TextBox)(admin, "txtServer").Text = "127.0.0.1"
                       CallPrivate(admin, "cmdSave_Click", admin, EventArgs.Empty)

                       Assert.IsType(Of Byte())(Registry.GetValue(EBRegistryKey, "AdminPassword", Nothing))
                       g_strEIOBoardServer = ""
                       g_Password = ""
                       LoadEIOBoardSettings()
                       Assert.Equal("http://127.0.0.1/", g_strEIOBoardServer)
                       Assert.Equal("secret", g_Password)
                       NoDialogs()
                   End Sub)
    End Sub

End Class
