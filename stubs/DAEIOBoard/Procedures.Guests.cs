// Stands in for the back-end server behind DAEIOBoard (not in the repository): the visitor procedures (sign-in and
// sign-out of guests and patients, their searches, answers and messages), worked out from the kiosk code that sends them.
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace DAEIOBoard
{
    internal sealed partial class Server
    {
        private const string UserTypeGuest = "2";
        private const string UserTypePatient = "3";

        private const string VisitorSelect =
            @"SELECT u.ContactSys, u.UserSys, u.FirstName, u.LastName, u.UserID, u.CompanyName, u.AccountSys, u.UserTypeSys, u.Guest,
                     g.GuestLogSys, CASE WHEN g.GuestLogSys IS NOT NULL AND g.SignOutTime IS NULL THEN 1 ELSE 0 END AS GuestSignedIn,
                     g.ToSeeContactSys, trim(coalesce(t.FirstName, '') || ' ' || coalesce(t.LastName, '')) AS ToSeeName, g.ToSeeGroupSys, tg.GroupName AS ToSeeGroupName,
                     g.GovernmentID, 0 AS IsWatchlist, g.SignInTime, g.SignOutTime
              FROM Users u
              LEFT JOIN GuestLogs g ON g.GuestLogSys = (SELECT MAX(x.GuestLogSys) FROM GuestLogs x WHERE x.ContactSys = u.ContactSys)
              LEFT JOIN Users t ON t.ContactSys = g.ToSeeContactSys
              LEFT JOIN Groups tg ON tg.GroupSys = g.ToSeeGroupSys ";

        private void RegisterGuestProcedures()
        {
            Register("eb_SearchGuests", "@OrganizationSys @BestMatch @ContactName @GuestName @UserTypeSys @DOB @GuestDOB @ShowFilter @PreRegisteredFilter", c => One(c.Query(
                VisitorSelect + @"WHERE u.OrganizationSys = @OrganizationSys AND u.CurrentValue = 1 AND (u.Guest = 1 OR u.UserTypeSys IN (2, 3))
                    AND (@UserTypeSys IS NULL OR u.UserTypeSys = @UserTypeSys)
                    AND (@Name IS NULL OR trim(coalesce(u.FirstName, '') || ' ' || coalesce(u.LastName, '')) LIKE @Name
                         OR trim(coalesce(u.LastName, '') || ' ' || coalesce(u.FirstName, '')) LIKE @Name)
                  ORDER BY u.LastName, u.FirstName",
                "@OrganizationSys", c.Int("@OrganizationSys"), "@UserTypeSys", c.Int("@UserTypeSys"), "@Name", c.Str("@GuestName") ?? c.Str("@ContactName"))));

            Register("eb_GuestLogin", "@Action @OrganizationSys @UserSys @ContactSys", c => VisitorLogin(c, UserTypeGuest));
            Register("eb_PatientLogin", "@Action @OrganizationSys @UserSys @ContactSys", c => VisitorLogin(c, UserTypePatient));

            Register("eb_GetGuestsSignedIn", "@OrganizationSys @LocationSys", c => SignedIn(c, "g.UserTypeSys <> 3"));
            Register("eb_GetPatientsSignedIn", "@OrganizationSys @LocationSys", c => SignedIn(c, "g.UserTypeSys = 3"));

            Register("GetLastGuestLogForContact", "@ContactSys", c => One(c.Query(
                "SELECT * FROM GuestLogs WHERE ContactSys = @C ORDER BY GuestLogSys DESC LIMIT 1", "@C", c.Int("@ContactSys"))));

            // The contact's last visit on which the question's column was answered, with that answer.
            Register("eb_CheckGuestQuestionHasBeenAnswered", "@ContactSys @CustomColumnSys", c => One(c.Query(
                @"SELECT g.GuestLogSys, g.SignInTime, a.Answer, a.QuestionSys FROM QuestionAnswers a JOIN Questions q ON q.QuestionSys = a.QuestionSys
                  JOIN GuestLogs g ON g.GuestLogSys = a.GuestLogSys
                  WHERE g.ContactSys = @C AND q.CustomColumnSys = @Col ORDER BY g.SignInTime DESC LIMIT 1",
                "@C", c.Int("@ContactSys"), "@Col", c.Int("@CustomColumnSys"))));

            Register("eb_InsertUpdateCustomColumnValues", "@CustomColumnSys @ContactSys @UserSys @StatusHistorySysIn @ColumnValue @GroupSys @OrgSys", c =>
            {
                var guestLog = c.Scalar("SELECT GuestLogSys FROM GuestLogs WHERE StatusHistorySys = @H", "@H", c.Int("@StatusHistorySysIn"));
                c.Insert("INSERT INTO CustomColumnValues (ContactSys, CustomColumnSys, GuestLogSys, ColumnValue, DateUpdated) VALUES (@C, @Col, @G, @V, @Now)",
                    "@C", c.Int("@ContactSys"), "@Col", c.Int("@CustomColumnSys"), "@G", guestLog, "@V", c.Str("@ColumnValue"), "@Now", DateTime.Now);
                return null;
            });

            Register("eb_ContactGroupsAdd", "@ContactSys @UserSys @GroupSys @OrgSys", c =>
            {
                foreach (var g in c.Ints("@GroupSys"))
                    c.Execute("INSERT OR IGNORE INTO GroupUsers (GroupSys, ContactSys) VALUES (@G, @C)", "@G", g, "@C", c.Int("@ContactSys"));
                return null;
            });

            Register("eb_UpdateUserID", "@UserSys @UserID", c =>
            {
                var taken = Convert.ToInt32(c.Scalar("SELECT COUNT(*) FROM Users WHERE UserID = @Id AND UserSys <> @U", "@Id", c.Str("@UserID"), "@U", c.Int("@UserSys")));
                if (taken == 0) c.Execute("UPDATE Users SET UserID = @Id WHERE UserSys = @U", "@Id", c.Str("@UserID"), "@U", c.Int("@UserSys"));
                return One(c.Query("SELECT @Count AS UserCount", "@Count", taken));
            });

            // Mail can't be sent here: the message is kept in Emails.
            Register("eb_SendEmail", "@EmailAddress @Subject @EmailBody @FromName @FromAddress @UserSys", c =>
            {
                c.Insert(@"INSERT INTO Emails (EmailAddress, Subject, EmailBody, FromName, FromAddress, UserSys, DateCreated) VALUES (@To, @S, @B, @FN, @FA, @U, @Now)",
                    "@To", c.Str("@EmailAddress"), "@S", c.Str("@Subject"), "@B", c.Str("@EmailBody"), "@FN", c.Str("@FromName"), "@FA", c.Str("@FromAddress"),
                    "@U", c.Int("@UserSys"), "@Now", DateTime.Now);
                return null;
            });
            Register("eb_GenerateVisitorEmailFromCustomTemplate", "@OrganizationSys @TemplateTypeSys @ToContactSys @UserSys @UserID", c =>
            {
                c.Insert(@"INSERT INTO Emails (EmailAddress, Subject, TemplateTypeSys, ToContactSys, DateCreated)
                           SELECT Email, 'Welcome', @T, ContactSys, @Now FROM Users WHERE ContactSys = @C",
                    "@T", c.Int("@TemplateTypeSys"), "@C", c.Int("@ToContactSys"), "@Now", DateTime.Now);
                return null;
            });
            Register("eb_InsertGuestSignInPendingNotifications", "@ContactSys @OrganizationSys @StatusSys @StatusHistorySys @GuestLogSys @ToSeeContactSys @ToSeeGroupSys @DeviceInfoSys", c =>
            {
                c.Insert(@"INSERT INTO PendingNotifications (ContactSys, OrganizationSys, StatusSys, StatusHistorySys, GuestLogSys, ToSeeContactSys, ToSeeGroupSys, DeviceInfoSys, DateCreated)
                           VALUES (@C, @O, @S, @H, @G, @TC, @TG, @D, @Now)", "@C", c.Int("@ContactSys"), "@O", c.Int("@OrganizationSys"), "@S", c.Int("@StatusSys"),
                    "@H", c.Int("@StatusHistorySys"), "@G", c.Int("@GuestLogSys"), "@TC", c.Int("@ToSeeContactSys"), "@TG", c.Int("@ToSeeGroupSys"), "@D", c.Int("@DeviceInfoSys"), "@Now", DateTime.Now);
                return null;
            });
            Register("eb_SearchMyCustomers", "@OrganizationSys @strAccountName @CompanyOnly", c => One(c.Query(
                "SELECT AccountSys AS CustomerAccountSys, AccountName AS CustomerAccountName FROM Accounts WHERE OrganizationSys = @O AND CurrentValue = 1 AND (@N IS NULL OR AccountName LIKE @N) ORDER BY AccountName",
                "@O", c.Int("@OrganizationSys"), "@N", c.Str("@strAccountName"))));
        }

        private static IEnumerable<DataTable> SignedIn(ProcedureContext c, string typeFilter)
        {
            return One(c.Query(
                @"SELECT u.ContactSys, u.UserSys, u.FirstName, u.LastName, u.UserID, g.GuestLogSys, g.SignInTime, g.LocationSys
                  FROM GuestLogs g JOIN Users u ON u.ContactSys = g.ContactSys
                  WHERE g.SignOutTime IS NULL AND g.OrganizationSys = @O AND (coalesce(@L, 0) = 0 OR g.LocationSys = @L) AND " + typeFilter + @"
                  ORDER BY u.LastName, u.FirstName", "@O", c.Int("@OrganizationSys"), "@L", c.Int("@LocationSys")));
        }

        /// <summary>
        /// IN: finds the visitor (by ContactSys, else by name unless duplicates are allowed) or adds one, opens a visit and sets the status.
        /// OUT: closes the contact's open visits and sets the organisation's Out status. Returns UserSys, ContactSys, GuestLogSys, StatusHistorySys.
        /// </summary>
        private static IEnumerable<DataTable> VisitorLogin(ProcedureContext c, string userType)
        {
            var org = c.Int("@OrganizationSys");
            var contactSys = c.Int("@ContactSys") > 0 ? c.Int("@ContactSys") : null;
            var now = DateTime.Now;
            bool signIn = !string.Equals(c.Str("@Action"), "OUT", StringComparison.OrdinalIgnoreCase);
            if (!signIn)
            {
                if (contactSys == null) throw new InvalidOperationException("Visitor sign-out without a ContactSys.");
                c.Execute("UPDATE GuestLogs SET SignOutTime = @Now WHERE ContactSys = @C AND SignOutTime IS NULL", "@Now", now, "@C", contactSys);
                var outStatus = c.Scalar("SELECT OutStatusSys FROM Organizations WHERE OrganizationSys = @O", "@O", org);
                if (outStatus != null) NewStatus(c, contactSys.Value, Convert.ToInt32(outStatus), null, null, now);
                return One(c.Query("SELECT u.UserSys, u.ContactSys, (SELECT MAX(GuestLogSys) FROM GuestLogs WHERE ContactSys = u.ContactSys) AS GuestLogSys, u.StatusHistorySys FROM Users u WHERE u.ContactSys = @C", "@C", contactSys));
            }

            string first = c.Str("@FirstName"), last = c.Str("@LastName");
            var guestName = c.Str("@GuestName");
            if (first == null && last == null && !string.IsNullOrWhiteSpace(guestName))
            {
                var name = guestName.Trim();
                int space = name.LastIndexOf(' ');
                first = space > 0 ? name.Substring(0, space).Trim() : "";
                last = space > 0 ? name.Substring(space + 1).Trim() : name;
            }
            if (contactSys == null && c.Int("@CanDuplicateGuestName") != 1 && (first != null || last != null))
            {
                var found = c.Scalar("SELECT ContactSys FROM Users WHERE OrganizationSys = @O AND coalesce(FirstName, '') = @F COLLATE NOCASE AND coalesce(LastName, '') = @L COLLATE NOCASE AND UserTypeSys = @T AND CurrentValue = 1",
                    "@O", org, "@F", first ?? "", "@L", last ?? "", "@T", userType);
                if (found != null) contactSys = Convert.ToInt32(found);
            }
            if (contactSys == null)
            {
                var userSys = c.Insert("INSERT INTO Users (OrganizationSys, FirstName, LastName, CompanyName, AccountSys, UserTypeSys, Guest) VALUES (@O, @F, @L, @Co, @A, @T, @G)",
                    "@O", org, "@F", first, "@L", last, "@Co", c.Str("@CompanyName"), "@A", c.Int("@CompanySys") > 0 ? c.Int("@CompanySys") : null, "@T", userType,
                    "@G", userType == UserTypeGuest);
                c.Execute("UPDATE Users SET ContactSys = UserSys WHERE UserSys = @U", "@U", userSys);
                contactSys = (int)userSys;
            }
            var statusSys = c.Int("@StatusSys") > 0 ? c.Int("@StatusSys") : Convert.ToInt32(c.Scalar("SELECT InStatusSys FROM Organizations WHERE OrganizationSys = @O", "@O", org));
            var location = c.Int("@LocationSys") > 0 ? c.Int("@LocationSys") : null;
            var history = NewStatus(c, contactSys.Value, statusSys.Value, c.Str("@Comment"), location, now);
            var guestLog = c.Insert(@"INSERT INTO GuestLogs (OrganizationSys, ContactSys, UserSys, UserTypeSys, ToSeeContactSys, ToSeeGroupSys, LocationSys, DeviceInfoSys, StatusSys, StatusHistorySys, GovernmentID, IsFailed, SignInTime)
                                      SELECT @O, ContactSys, UserSys, UserTypeSys, @TC, @TG, @L, @D, @S, @H, @Gov, @F, @Now FROM Users WHERE ContactSys = @C",
                "@O", org, "@TC", c.Int("@ToSeeContactSys") > 0 ? c.Int("@ToSeeContactSys") : null, "@TG", c.Int("@ToSeeGroupSys") > 0 ? c.Int("@ToSeeGroupSys") : null,
                "@L", location, "@D", c.Int("@DeviceInfoSys"), "@S", statusSys, "@H", history, "@Gov", c.Str("@GovernmentID"), "@F", c.Int("@IsFailed") ?? 0, "@Now", now, "@C", contactSys);
            return One(c.Query("SELECT u.UserSys, u.ContactSys, @G AS GuestLogSys, @H AS StatusHistorySys FROM Users u WHERE u.ContactSys = @C",
                "@G", guestLog, "@H", history, "@C", contactSys));
        }

        private static long NewStatus(ProcedureContext c, int contactSys, int statusSys, string comment, int? locationSys, DateTime now)
        {
            c.Execute("UPDATE StatusHistory SET CurrentValue = 0 WHERE ContactSys = @C AND CurrentValue = 1", "@C", contactSys);
            var sys = c.Insert("INSERT INTO StatusHistory (ContactSys, StatusSys, Comment, LocationSys, DateUpdated, CurrentValue) VALUES (@C, @S, @Comment, @L, @Now, 1)",
                "@C", contactSys, "@S", statusSys, "@Comment", comment, "@L", locationSys, "@Now", now);
            c.Execute("UPDATE Users SET StatusHistorySys = @H WHERE ContactSys = @C", "@H", sys, "@C", contactSys);
            return sys;
        }
    }
}
