Imports ElreVex

Public Class EmployeeTests

    ' Employee login by ID (CheckLogin -> eb_LoginIDCheck). A login that finds the employee meets the licence check
    ' (ValidateKeyEx on the organisation's key), which stays in force: an organisation without a valid key is refused.
    <Fact>
    Public Sub LoginByIdFindsTheEmployeeAndTheLicenceCheckRefusesAnInvalidKey()
        OnUIThread(
            Sub()
                Kiosk.Fresh()
                SeedAdmin()
                SeedEmployee(10, "E100", "Ada", "Lovelace")
                Seed("UPDATE Organizations SET LicenseKey = 'not a key' WHERE OrganizationSys = 1")

                Assert.False(CheckLogin("E999", 0, ""))
                Dim refusal = Assert.ThrowsAny(Of Exception)(Function() CheckLogin("e100", 0, ""))
                Assert.Contains("ValidateKeyEx", refusal.StackTrace) ' the key does not decrypt
                Assert.NotEqual(10, CInt(o.CurrentUser.UserSys))
                Assert.Equal(0, g_Intranet)
            End Sub)
    End Sub

    ' PIN rules of the login: with the PIN checked a wrong PIN is refused and the right one finds the employee; with
    ' logins by PIN alone (ValidateUserLoginAgainstUserPINOnly) the PIN finds the employee without an ID.
    <Fact>
    Public Sub LoginChecksThePinAndFindsTheEmployeeByPinAlone()
        OnUIThread(
            Sub()
                Kiosk.Fresh()
                SeedAdmin()
                SeedEmployee(10, "E100", "Ada", "Lovelace", "4321")
                Seed("UPDATE Organizations SET LicenseKey = 'not a key' WHERE OrganizationSys = 1")

                Assert.False(CheckLogin("E100", 0, "1111", False, True))
                Assert.ThrowsAny(Of Exception)(Function() CheckLogin("E100", 0, "4321", False, True))
                Assert.False(CheckLogin("", 0, "9999", False, True, True))
                Assert.ThrowsAny(Of Exception)(Function() CheckLogin("", 0, "4321", False, True, True))
            End Sub)
    End Sub

End Class
