Imports System.Configuration.Install
Imports ElreVexSetupLibrary
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Runs the installer as installutil does, against Mono's registry (~/.mono/registry for the
''' current user). The parameters are put in the context as installutil's /NAME=value options
''' would be (Mono's InstallContext does not read that syntax). The machine Run key exists on
''' every Windows system, so it is made here when this registry lacks it.
''' </summary>
Public Class EBKioskPCInstallerTests
    Implements IDisposable

    Private Const RunKey As String = "Software\Microsoft\Windows\CurrentVersion\Run"
    Private Const ValueName As String = "EIOBoardKiosk"
    Private ReadOnly madeMachineRunKey As Boolean

    Public Sub New()
        If Registry.LocalMachine.OpenSubKey(RunKey) Is Nothing Then
            Registry.LocalMachine.CreateSubKey(RunKey).Close()
            madeMachineRunKey = True
        End If
        Registry.CurrentUser.CreateSubKey(RunKey).Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Using user = Registry.CurrentUser.OpenSubKey(RunKey, True)
            user.DeleteValue(ValueName, False)
        End Using
        Using machine = Registry.LocalMachine.OpenSubKey(RunKey, True)
            machine.DeleteValue(ValueName, False)
        End Using
        If madeMachineRunKey Then Registry.LocalMachine.DeleteSubKeyTree(RunKey)
    End Sub

    Private Shared Function RunInstall(ParamArray parameters As String()) As EBKioskPCInstaller
        Dim installer As New EBKioskPCInstaller()
        installer.Context = New InstallContext()
        For Each parameter In parameters
            Dim nameValue = parameter.Split({"="c}, 2)
            installer.Context.Parameters(nameValue(0)) = nameValue(1)
        Next
        installer.Install(New Hashtable())
        Return installer
    End Function

    Private Shared Function UserRunValue() As Object
        Return Registry.GetValue("HKEY_CURRENT_USER\" & RunKey, ValueName, Nothing)
    End Function

    <Fact>
    Public Sub PerUserInstall_AddsTheKioskToTheUsersRunKey_AndUninstallTakesItOut()
        Dim installer = RunInstall("USERSTARTUP=1", "TARGETDIR=/opt/elrevex/ElreVex.exe")
        Assert.Equal("/opt/elrevex/ElreVex.exe", UserRunValue())
        Assert.Null(Registry.GetValue("HKEY_LOCAL_MACHINE\" & RunKey, ValueName, Nothing))

        installer.Uninstall(New Hashtable())
        Assert.Null(UserRunValue())
    End Sub

    <Fact>
    Public Sub MachineInstall_WinsOverPerUser_AndClearsTheUsersEntry()
        RunInstall("USERSTARTUP=1", "TARGETDIR=/opt/old/ElreVex.exe")

        RunInstall("USERSTARTUP=1", "MACHINESTARTUP=1", "TARGETDIR=/opt/elrevex/ElreVex.exe")

        Assert.Equal("/opt/elrevex/ElreVex.exe", Registry.GetValue("HKEY_LOCAL_MACHINE\" & RunKey, ValueName, Nothing))
        Assert.Null(UserRunValue())
    End Sub
End Class
