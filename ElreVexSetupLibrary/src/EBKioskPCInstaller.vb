' Registers the kiosk application to start at Windows logon during setup, and removes that
' registration on uninstall. Install reads the USERSTARTUP, MACHINESTARTUP and TARGETDIR setup
' parameters and writes the target directory as the "EIOBoardKiosk" value under either the
' machine-wide or the current-user Run key. It then deletes the same value from the other key.
' Uninstall deletes the value from both Run keys.
Imports HelperLibrary
Imports System.ComponentModel
Imports System.Configuration.Install
Imports Microsoft.Win32

Public Class EBKioskPCInstaller
        Inherits Installer

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Does nothing to the registry unless one of the two startup parameters is exactly "1".
    ''' </summary>
    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)
        MyBase.Install(stateSaver)

        Dim key As String

        Dim UserStartup As String = Context.Parameters("USERSTARTUP")
        Dim MachineStartup As String = Context.Parameters("MACHINESTARTUP")
        Dim AppDir As String = Context.Parameters("TARGETDIR")

        Try
            ' Machine startup wins when both flags are set: with MACHINESTARTUP="1" and
            ' USERSTARTUP="1", only the HKLM entry is written.
            If MachineStartup = "1" Then                ''Mutually exclusive options
                key = "HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Run"

                Registry.SetValue(key, "EIOBoardKiosk", AppDir)
                ' Removing any current-user entry leaves a single Run entry, so the application is
                ' not launched twice at logon.
                Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)

                If regKey.GetValue("EIOBoardKiosk") IsNot Nothing Then
                    regKey.DeleteValue("EIOBoardKiosk")
                End If
            ElseIf UserStartup = "1" Then
                key = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run"

                Registry.SetValue(key, "EIOBoardKiosk", AppDir)

                ' The user entry is already written before this point, so failing to open HKLM
                ' without admin rights is only traced.
                Try
                    Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)

                    If regKey.GetValue("EIOBoardKiosk") IsNot Nothing Then
                        regKey.DeleteValue("EIOBoardKiosk")
                    End If
                Catch ex As Exception
                        Trace.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
                End Try
            End If
        Catch ex As Exception
            ' Any other registry failure, such as writing HKLM without admin rights, is reported
            ' to the user here.
            AdvMessageBox.Show(ex, "Admin privelege required")
        End Try

    End Sub

    Public Overrides Sub Uninstall(ByVal savedState As System.Collections.IDictionary)
        MyBase.Uninstall(savedState)

        Dim userRunKey As Microsoft.Win32.RegistryKey
        Dim machineRunKey As Microsoft.Win32.RegistryKey


        Dim keyname As String = "Software\Microsoft\Windows\CurrentVersion\Run"
        userRunKey = Registry.CurrentUser.OpenSubKey(keyname, True)

        ' Writing to the machine key needs administrator rights; a failure there is only traced, and
        ' the current-user entry is still removed.
        Try
            machineRunKey = Registry.LocalMachine.OpenSubKey(keyname, True)
            If machineRunKey.GetValue("EIOBoardKiosk") IsNot Nothing Then        ''need to check both hklm and hkcu
                machineRunKey.DeleteValue("EIOBoardKiosk")
            End If
        Catch ex As Exception
            Trace.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
        End Try

        Try
            ' The value is checked first because DeleteValue throws when the name is absent.
            If userRunKey.GetValue("EIOBoardKiosk") IsNot Nothing Then
                userRunKey.DeleteValue("EIOBoardKiosk")
            End If

        Catch ex As Exception
            Trace.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
        End Try

    End Sub


End Class
