// Stands in for the back-end server behind DAEIOBoard (not in the repository): the procedures of the kiosk's
// startup and of the employee jobs, each worked out from the kiosk code that sends it and reads its result.
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace DAEIOBoard
{
    internal sealed partial class Server
    {
        // The columns of a contact's current status, shared by eb_GetContactStatus and eb_LoginIDCheck: one row for the
        // contact, its status columns empty while it has none (the callers read Rows(0) of any table they get).
        private const string ContactStatusSelect =
            @"SELECT h.StatusHistorySys, u.ContactSys, h.StatusSys, s.Status, s.StatusTypeName, s.ColorCode, h.Comment, h.ReturningDate, h.ReturningTime,
                     h.LocationSys, l.LocationName, h.AccountSys, h.DateUpdated, u.ImageSys, u.SignatureSys,
                     (SELECT group_concat(g.GroupSys, '|') FROM GroupUsers g WHERE g.ContactSys = u.ContactSys) AS GroupSysList
              FROM Users u LEFT JOIN StatusHistory h ON h.StatusHistorySys = u.StatusHistorySys
              LEFT JOIN Statuses s ON s.StatusSys = h.StatusSys
              LEFT JOIN Locations l ON l.OrganizationLocationSys = h.LocationSys
              WHERE u.ContactSys = @ContactSys";

        private const string EmployeeDetailSelect =
            @"SELECT u.ContactSys, u.UserSys, u.FirstName, u.LastName, u.Email, u.UserID, u.CompanyName, u.ContactPictureLocation, u.ImageSys, u.SignatureSys
              FROM Users u WHERE u.ContactSys = @ContactSys";

        private const string UnreadNotesSelect =
            "SELECT COUNT(*) AS NoteCount FROM Notes WHERE ContactSys = @ContactSys AND CurrentValue = 1 AND DateRead IS NULL";

        private void RegisterStartupAndEmployeeProcedures()
        {
            Register("LoginCheck", "@UserName @Password @OrganizationSys", c => One(c.Query(
                @"SELECT u.UserSys, u.ContactSys, u.OrganizationSys, o.OrganizationSys AS PrimaryOrganizationSys, u.UserName, u.Password, o.LicenseKey,
                         o.Intranet, o.OrganizationName AS OrgName, @Now AS ServerTime
                  FROM Users u JOIN Organizations o ON o.OrganizationSys = u.OrganizationSys
                  WHERE u.UserName = @UserName COLLATE NOCASE AND u.Password = @Password AND u.CurrentValue = 1
                    AND (@OrganizationSys IS NULL OR @OrganizationSys = 0 OR u.OrganizationSys = @OrganizationSys)",
                "@UserName", c.Str("@UserName"), "@Password", c.Str("@Password"), "@OrganizationSys", c.Int("@OrganizationSys"), "@Now", DateTime.Now)));

            Register("SetSession", "@SessionSys @UserSys @SessionDetails @ComputerName @IPAddress", c =>
            {
                long sys;
                if (c.Has("@SessionSys"))
                {
                    sys = c.Int("@SessionSys").Value;
                    if (c.Has("@SessionDetails") || c.Has("@ComputerName") || c.Has("@IPAddress"))
                        c.Execute("UPDATE Sessions SET SessionDetails = @SessionDetails, ComputerName = @ComputerName, IPAddress = @IPAddress WHERE SessionSys = @SessionSys",
                            "@SessionSys", sys, "@SessionDetails", c.Str("@SessionDetails"), "@ComputerName", c.Str("@ComputerName"), "@IPAddress", c.Str("@IPAddress"));
                    else // @SessionSys alone ends the session (logoff, unlock by another user): the row keeps its details.
                        c.Execute("UPDATE Sessions SET DateEnded = @Now WHERE SessionSys = @SessionSys", "@SessionSys", sys, "@Now", DateTime.Now);
                }
                else
                {
                    sys = c.Insert("INSERT INTO Sessions (UserSys, SessionDetails, ComputerName, IPAddress, DateCreated) VALUES (@UserSys, @SessionDetails, @ComputerName, @IPAddress, @Now)",
                        "@UserSys", c.Int("@UserSys"), "@SessionDetails", c.Str("@SessionDetails"), "@ComputerName", c.Str("@ComputerName"), "@IPAddress", c.Str("@IPAddress"), "@Now", DateTime.Now);
                }
                return One(c.Query("SELECT SessionSys, UserSys, DateCreated FROM Sessions WHERE SessionSys = @SessionSys", "@SessionSys", sys));
            });

            Register("eb_GetAvailableStatuses", "@OrganizationSys", c => One(c.Query(
                @"SELECT StatusSys, Status, StatusTypeName, ColorCode, ColorCode AS Color, DisplayOrder, RequireComment, ClearFieldsAfterFirstSelect, OrganizationSys
                  FROM Statuses WHERE OrganizationSys = @OrganizationSys AND CurrentValue = 1 ORDER BY DisplayOrder, StatusSys",
                "@OrganizationSys", c.Int("@OrganizationSys"))));

            Register("eb_GetOrganizationLocations", "@OrganizationSys @LocationSys", c => One(c.Query(
                @"SELECT OrganizationLocationSys, OrganizationLocationSys AS LocationSys, LocationName, OrganizationSys
                  FROM Locations WHERE OrganizationSys = @OrganizationSys AND CurrentValue = 1 AND (@LocationSys IS NULL OR OrganizationLocationSys = @LocationSys)
                  ORDER BY LocationName",
                "@OrganizationSys", c.Int("@OrganizationSys"), "@LocationSys", c.Int("@LocationSys"))));

            Register("eb_GetLocales", "", c => One(c.Query("SELECT LocaleSys, localeIdentifier, LocaleName, RightToLeft, Enabled FROM Locales ORDER BY LocaleSys")));

            Register("eb_GetDeviceInfo", "@BiosID @OrganizationSys", c => One(c.Query(
                @"SELECT DeviceInfoSys, OrganizationSys, BiosID, LocaleSys, DateCreated FROM DeviceInfo
                  WHERE BiosID = @BiosID AND (@OrganizationSys IS NULL OR OrganizationSys = @OrganizationSys)",
                "@BiosID", c.Str("@BiosID"), "@OrganizationSys", c.Int("@OrganizationSys"))));

            Register("eb_InsertUpdateDeviceInfo", "@OrganizationSys @BiosID @LocaleSys @DeviceInfoSys", c =>
            {
                var existing = c.Scalar("SELECT DeviceInfoSys FROM DeviceInfo WHERE BiosID = @BiosID AND (OrganizationSys = @OrganizationSys OR @OrganizationSys IS NULL)",
                    "@BiosID", c.Str("@BiosID"), "@OrganizationSys", c.Int("@OrganizationSys"));
                long sys;
                if (existing != null)
                {
                    sys = Convert.ToInt64(existing);
                    if (c.Has("@LocaleSys")) c.Execute("UPDATE DeviceInfo SET LocaleSys = @LocaleSys WHERE DeviceInfoSys = @Sys", "@LocaleSys", c.Int("@LocaleSys"), "@Sys", sys);
                }
                else
                {
                    sys = c.Insert("INSERT INTO DeviceInfo (OrganizationSys, BiosID, LocaleSys, DateCreated) VALUES (@OrganizationSys, @BiosID, @LocaleSys, @Now)",
                        "@OrganizationSys", c.Int("@OrganizationSys"), "@BiosID", c.Str("@BiosID"), "@LocaleSys", c.Int("@LocaleSys"), "@Now", DateTime.Now);
                }
                return One(c.Query("SELECT DeviceInfoSys, OrganizationSys, BiosID, LocaleSys FROM DeviceInfo WHERE DeviceInfoSys = @Sys", "@Sys", sys));
            });

            // Tells the kiosk whether statuses changed since its cache was made: the latest change and the server's time.
            Register("eb_CheckCachedData", "@LastCachedTime @OrganizationSys @TimeZoneOffset", c => One(c.Query(
                @"SELECT @OrganizationSys AS OrganizationSys, @Now AS ServerTime, MAX(h.DateUpdated) AS LastStatusChange,
                         CASE WHEN @LastCachedTime IS NULL OR MAX(h.DateUpdated) > @LastCachedTime THEN 1 ELSE 0 END AS DataChanged
                  FROM StatusHistory h JOIN Users u ON u.ContactSys = h.ContactSys WHERE u.OrganizationSys = @OrganizationSys",
                "@Now", DateTime.Now, "@LastCachedTime", c.Date("@LastCachedTime"), "@OrganizationSys", c.Int("@OrganizationSys"))));

            Register("GetScreeningSetting", "@ScreeningSettingSys @QuestionProfileSys", c => One(c.Query(
                @"SELECT s.* FROM ScreeningSettings s
                  WHERE s.CurrentValue = 1 AND (s.ScreeningSettingSys = @ScreeningSettingSys
                     OR s.ScreeningSettingSys = (SELECT ScreeningSettingSys FROM QuestionProfiles WHERE QuestionProfileSys = @QuestionProfileSys))",
                "@ScreeningSettingSys", c.Int("@ScreeningSettingSys"), "@QuestionProfileSys", c.Int("@QuestionProfileSys"))));

            Register("eb_LoginIDCheck", "@UserID @UserPIN @LoadContactInfo @IgnorePIN @OrganizationSys @UserSys @IgnoreUserID @IsBiometricID", LoginIDCheck);

            Register("eb_SetStatus", "@ContactSys @StatusSys @ReturningDate @ReturningTime @Comment @UserSys @NotificationsWatch @SessionSys @LocationSys @AccountSys @Counter @AutoDetectStatusFields", SetStatus);

            Register("eb_GetContactStatus", "@ContactSys", c => One(c.Query(ContactStatusSelect, "@ContactSys", c.Int("@ContactSys"))));

            Register("eb_GetEmployeeDetail", "@ContactSys", c => One(c.Query(EmployeeDetailSelect, "@ContactSys", c.Int("@ContactSys"))));

            Register("eb_GetContactNotesUnread", "@ContactSys", c => One(c.Query(UnreadNotesSelect, "@ContactSys", c.Int("@ContactSys"))));

            // Notes to the contact, newest first, a page of @RowCount from row @StartRow (1 is the first); @MarkAsRead = 1 marks the page read.
            Register("eb_GetContactNotes", "@ContactSys @StartRow @RowCount @UserSys @UnreadOnly @MarkAsRead", c =>
            {
                var t = c.Query(
                    @"SELECT n.NoteSys, n.ContactSys, n.NoteText, n.DateEntered, n.DateRead, n.EnteredBySys,
                             trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')) AS EnteredByName
                      FROM Notes n LEFT JOIN Users e ON e.ContactSys = n.EnteredBySys
                      WHERE n.ContactSys = @ContactSys AND n.CurrentValue = 1 AND (coalesce(@UnreadOnly, 0) = 0 OR n.DateRead IS NULL)
                      ORDER BY n.DateEntered DESC, n.NoteSys DESC LIMIT coalesce(@RowCount, -1) OFFSET @Skip",
                    "@ContactSys", c.Int("@ContactSys"), "@UnreadOnly", c.Int("@UnreadOnly"), "@RowCount", c.Int("@RowCount"), "@Skip", Math.Max((c.Int("@StartRow") ?? 1) - 1, 0));
                if (c.Int("@MarkAsRead") == 1)
                    foreach (DataRow r in t.Rows)
                        c.Execute("UPDATE Notes SET DateRead = @Now WHERE NoteSys = @NoteSys AND DateRead IS NULL", "@Now", DateTime.Now, "@NoteSys", r["NoteSys"]);
                return One(t);
            });

            Register("eb_DeleteNote", "@NoteSys @UserSys", c =>
            {
                c.Execute("UPDATE Notes SET CurrentValue = 0 WHERE NoteSys = @NoteSys", "@NoteSys", c.Int("@NoteSys"));
                return null;
            });

            Register("eb_GetUserStatuses", "@OrganizationSys @UserTypeSys @ContactSys", c => One(c.Query(
                @"SELECT u.ContactSys, u.ContactSys AS EntitySys, u.UserSys, u.FirstName, u.LastName,
                         trim(coalesce(u.FirstName, '') || ' ' || coalesce(u.LastName, '')) AS UserName,
                         trim(coalesce(u.FirstName, '') || ' ' || coalesce(u.LastName, '')) AS Name,
                         trim(coalesce(u.LastName, '') || ', ' || coalesce(u.FirstName, '')) AS LastNameFirstName,
                         u.UserTypeSys, h.StatusSys, s.Status, s.ColorCode, h.Comment, h.ReturningDate, h.LocationSys, l.LocationName, h.DateUpdated,
                         (SELECT group_concat(g.GroupSys, '|') FROM GroupUsers g WHERE g.ContactSys = u.ContactSys) AS GroupSysList,
                         0 AS MyFriend, 1 AS ShowContactStatus
                  FROM Users u LEFT JOIN StatusHistory h ON h.StatusHistorySys = u.StatusHistorySys
                  LEFT JOIN Statuses s ON s.StatusSys = h.StatusSys
                  LEFT JOIN Locations l ON l.OrganizationLocationSys = h.LocationSys
                  WHERE u.OrganizationSys = @OrganizationSys AND u.CurrentValue = 1
                    AND (@UserTypeSys IS NULL OR u.UserTypeSys = @UserTypeSys) AND (@ContactSys IS NULL OR u.ContactSys = @ContactSys)
                  ORDER BY u.LastName, u.FirstName",
                "@OrganizationSys", c.Int("@OrganizationSys"), "@UserTypeSys", c.Int("@UserTypeSys"), "@ContactSys", c.Int("@ContactSys"))));

            // The status a contact had before @CurrentDate (Paid: whether it was an In status).
            Register("eb_GetPreviousStatus", "@ContactSys @CurrentDate @DaysBack", c => One(c.Query(
                @"SELECT h.StatusHistorySys, h.ContactSys, h.StatusSys, s.Status, h.Comment, h.DateUpdated AS TimeStamp,
                         CASE WHEN s.StatusTypeName = 'In' THEN 1 ELSE 0 END AS Paid, h.Modified, h.CurrentValue
                  FROM StatusHistory h JOIN Statuses s ON s.StatusSys = h.StatusSys
                  WHERE h.ContactSys = @ContactSys AND h.DateUpdated < @CurrentDate
                  ORDER BY h.DateUpdated DESC, h.StatusHistorySys DESC LIMIT 1",
                "@ContactSys", c.Int("@ContactSys"), "@CurrentDate", c.Date("@CurrentDate") ?? DateTime.Now)));

            Register("eb_GetReportTimeAndAttendance", "@ContactSys @OrganizationSys @StartDateTime @EndDateTime", c => One(c.Query(
                @"SELECT h.StatusHistorySys, h.ContactSys, h.StatusSys, s.Status, h.Comment, h.DateUpdated AS TimeStamp,
                         strftime('%H:%M', h.DateUpdated) AS Time, date(h.DateUpdated) AS Date,
                         CASE WHEN s.StatusTypeName = 'In' THEN 1 ELSE 0 END AS Paid, h.Modified, h.CurrentValue
                  FROM StatusHistory h JOIN Statuses s ON s.StatusSys = h.StatusSys JOIN Users u ON u.ContactSys = h.ContactSys
                  WHERE h.ContactSys = @ContactSys AND (@OrganizationSys IS NULL OR u.OrganizationSys = @OrganizationSys)
                    AND (@StartDateTime IS NULL OR h.DateUpdated >= @StartDateTime) AND (@EndDateTime IS NULL OR h.DateUpdated <= @EndDateTime)
                  ORDER BY h.DateUpdated, h.StatusHistorySys",
                "@ContactSys", c.Int("@ContactSys"), "@OrganizationSys", c.Int("@OrganizationSys"), "@StartDateTime", c.Date("@StartDateTime"), "@EndDateTime", c.Date("@EndDateTime"))));

            Register("eb_GetOrganizationUsers", "@OrganizationSys", c => One(c.Query(
                @"SELECT u.UserSys, u.ContactSys, u.FirstName, u.LastName, u.UserID, u.UserPIN, u.UserTypeSys, coalesce(s.Status, '') AS Status,
                         trim(coalesce(u.LastName, '') || ', ' || coalesce(u.FirstName, '')) AS CustomName,
                         (SELECT COUNT(*) FROM Users x WHERE x.OrganizationSys = u.OrganizationSys AND x.CurrentValue = 1) AS UserCount
                  FROM Users u LEFT JOIN StatusHistory h ON h.StatusHistorySys = u.StatusHistorySys LEFT JOIN Statuses s ON s.StatusSys = h.StatusSys
                  WHERE u.OrganizationSys = @OrganizationSys AND u.CurrentValue = 1 ORDER BY u.LastName, u.FirstName",
                "@OrganizationSys", c.Int("@OrganizationSys"))));

            Register("eb_GetOrganizationGroups", "@OrganizationSys", c => One(c.Query(
                @"SELECT GroupSys, GroupSys AS EntitySys, GroupName, GroupName AS Name, OrganizationSys
                  FROM Groups WHERE OrganizationSys = @OrganizationSys AND CurrentValue = 1 ORDER BY GroupName",
                "@OrganizationSys", c.Int("@OrganizationSys"))));

            Register("eb_GetAccounts", "@OrganizationSys", c => One(c.Query(
                "SELECT AccountSys, AccountName, OrganizationSys FROM Accounts WHERE OrganizationSys = @OrganizationSys AND CurrentValue = 1 ORDER BY AccountName",
                "@OrganizationSys", c.Int("@OrganizationSys"))));

            // Finds people by name (the kiosk sends LIKE patterns with %), optionally of one user type or account.
            Register("eb_SearchUsers", "@OrganizationSys @BestMatch @ContactName @UserTypeSys @AccountSys @GuestName @DOB @GuestDOB @ShowFilter @PreRegisteredFilter", c =>
            {
                var name = c.Str("@ContactName") ?? c.Str("@GuestName");
                return One(c.Query(
                    @"SELECT u.ContactSys, u.UserSys, u.FirstName, u.LastName, u.UserID, u.CompanyName, u.AccountSys, u.UserTypeSys, u.Guest,
                             0 AS GuestSignedIn, NULL AS GuestLogSys, NULL AS ToSeeContactSys, NULL AS ToSeeName, NULL AS ToSeeGroupSys, NULL AS ToSeeGroupName,
                             NULL AS GovernmentID, 0 AS IsWatchlist
                      FROM Users u
                      WHERE u.OrganizationSys = @OrganizationSys AND u.CurrentValue = 1
                        AND (@UserTypeSys IS NULL OR u.UserTypeSys = @UserTypeSys) AND (@AccountSys IS NULL OR u.AccountSys = @AccountSys)
                        AND (@Name IS NULL OR trim(coalesce(u.FirstName, '') || ' ' || coalesce(u.LastName, '')) LIKE @Name
                             OR trim(coalesce(u.LastName, '') || ' ' || coalesce(u.FirstName, '')) LIKE @Name)
                      ORDER BY u.LastName, u.FirstName",
                    "@OrganizationSys", c.Int("@OrganizationSys"), "@UserTypeSys", c.Int("@UserTypeSys"), "@AccountSys", c.Int("@AccountSys"), "@Name", name));
            });

            RegisterButtons();

            // The error kept for a failed batch whose text is @SQLString; nothing when that batch did not fail.
            Register("eb_Anomalies_GetBySQLString", "@SQLString", c =>
            {
                var t = c.Query("SELECT AnomalySys, SQLString, ErrorMessage, DateCreated FROM Anomalies WHERE SQLString = @SQLString ORDER BY AnomalySys DESC LIMIT 1",
                    "@SQLString", c.Str("@SQLString"));
                return t.Rows.Count == 0 ? null : One(t);
            });
        }

        private void RegisterButtons()
        {
            const string statusButtons =
                @"SELECT b.StatusButtonSys, b.OrganizationSys, b.ButtonCaption, b.MappingStatusSys, b.MappingStatusSys AS StatusSys, s.Status, s.ColorCode,
                         b.UseStatusColor, b.UseUnknownReturningTime, b.IsCustom, b.DisplayOrder
                  FROM StatusButtons b LEFT JOIN Statuses s ON s.StatusSys = b.MappingStatusSys ";
            Register("eb_StatusButtons_GetByOrganizationSys", "@OrganizationSys", c => One(c.Query(statusButtons +
                "WHERE b.OrganizationSys = @OrganizationSys ORDER BY b.DisplayOrder, b.StatusButtonSys", "@OrganizationSys", c.Int("@OrganizationSys"))));
            Register("eb_StatusButtons_GetByStatusButtonSys", "@StatusButtonSys", c => One(c.Query(statusButtons +
                "WHERE b.StatusButtonSys = @StatusButtonSys", "@StatusButtonSys", c.Int("@StatusButtonSys"))));
            const string statusButtonParams = "@StatusButtonSys @OrganizationSys @ButtonCaption @MappingStatusSys @UseStatusColor @UseUnknownReturningTime @DisplayOrder";
            Func<ProcedureContext, object[]> statusButtonValues = c => new object[]
            {
                "@StatusButtonSys", c.Int("@StatusButtonSys"), "@OrganizationSys", c.Int("@OrganizationSys"), "@ButtonCaption", c.Str("@ButtonCaption"),
                "@MappingStatusSys", c.Int("@MappingStatusSys"), "@UseStatusColor", c.Int("@UseStatusColor") ?? 0,
                "@UseUnknownReturningTime", c.Int("@UseUnknownReturningTime") ?? 0, "@DisplayOrder", c.Int("@DisplayOrder"),
            };
            Register("eb_StatusButtons_Insert", statusButtonParams, c =>
            {
                var sys = c.Insert(@"INSERT INTO StatusButtons (OrganizationSys, ButtonCaption, MappingStatusSys, UseStatusColor, UseUnknownReturningTime, DisplayOrder)
                                     VALUES (@OrganizationSys, @ButtonCaption, @MappingStatusSys, @UseStatusColor, @UseUnknownReturningTime, @DisplayOrder)", statusButtonValues(c));
                return One(c.Query(statusButtons + "WHERE b.StatusButtonSys = @Sys", "@Sys", sys));
            });
            Register("eb_StatusButtons_Update", statusButtonParams, c =>
            {
                c.Execute(@"UPDATE StatusButtons SET OrganizationSys = @OrganizationSys, ButtonCaption = @ButtonCaption, MappingStatusSys = @MappingStatusSys,
                            UseStatusColor = @UseStatusColor, UseUnknownReturningTime = @UseUnknownReturningTime, DisplayOrder = @DisplayOrder
                            WHERE StatusButtonSys = @StatusButtonSys", statusButtonValues(c));
                return One(c.Query(statusButtons + "WHERE b.StatusButtonSys = @Sys", "@Sys", c.Int("@StatusButtonSys")));
            });
            Register("eb_StatusButtons_Delete", "@StatusButtonSys", c =>
            {
                c.Execute("DELETE FROM StatusButtons WHERE StatusButtonSys = @StatusButtonSys", "@StatusButtonSys", c.Int("@StatusButtonSys"));
                return null;
            });

            const string returningButtons =
                "SELECT ReturningButtonSys, OrganizationSys, ButtonCaption, AmountOfTime, UnitOfTime, AtHour, IsUnknown, IsCustom, DisplayOrder FROM ReturningButtons ";
            Register("eb_ReturningButtons_GetByOrganizationSys", "@OrganizationSys", c => One(c.Query(returningButtons +
                "WHERE OrganizationSys = @OrganizationSys ORDER BY DisplayOrder, ReturningButtonSys", "@OrganizationSys", c.Int("@OrganizationSys"))));
            const string returningParams = "@ReturningButtonSys @OrganizationSys @ButtonCaption @AmountOfTime @UnitOfTime @AtHour @IsUnknown @IsCustom @DisplayOrder";
            Func<ProcedureContext, object[]> returningValues = c => new object[]
            {
                "@ReturningButtonSys", c.Int("@ReturningButtonSys"), "@OrganizationSys", c.Int("@OrganizationSys"), "@ButtonCaption", c.Str("@ButtonCaption"),
                "@AmountOfTime", c.Int("@AmountOfTime"), "@UnitOfTime", c.Str("@UnitOfTime"), "@AtHour", c.Str("@AtHour"),
                "@IsUnknown", c.Int("@IsUnknown") ?? 0, "@IsCustom", c.Int("@IsCustom") ?? 0, "@DisplayOrder", c.Int("@DisplayOrder"),
            };
            Register("eb_ReturningButtons_Insert", returningParams, c =>
            {
                var sys = c.Insert(@"INSERT INTO ReturningButtons (OrganizationSys, ButtonCaption, AmountOfTime, UnitOfTime, AtHour, IsUnknown, IsCustom, DisplayOrder)
                                     VALUES (@OrganizationSys, @ButtonCaption, @AmountOfTime, @UnitOfTime, @AtHour, @IsUnknown, @IsCustom, @DisplayOrder)", returningValues(c));
                return One(c.Query(returningButtons + "WHERE ReturningButtonSys = @Sys", "@Sys", sys));
            });
            Register("eb_ReturningButtons_Update", returningParams, c =>
            {
                c.Execute(@"UPDATE ReturningButtons SET OrganizationSys = @OrganizationSys, ButtonCaption = @ButtonCaption, AmountOfTime = @AmountOfTime,
                            UnitOfTime = @UnitOfTime, AtHour = @AtHour, IsUnknown = @IsUnknown, IsCustom = @IsCustom, DisplayOrder = @DisplayOrder
                            WHERE ReturningButtonSys = @ReturningButtonSys", returningValues(c));
                return One(c.Query(returningButtons + "WHERE ReturningButtonSys = @Sys", "@Sys", c.Int("@ReturningButtonSys")));
            });
            Register("eb_ReturningButtons_Delete", "@ReturningButtonSys", c =>
            {
                c.Execute("DELETE FROM ReturningButtons WHERE ReturningButtonSys = @ReturningButtonSys", "@ReturningButtonSys", c.Int("@ReturningButtonSys"));
                return null;
            });
        }

        /// <summary>
        /// Finds the employee by UserSys, by UserID (or BiometricID), checking the PIN unless told not to.
        /// No match: no tables. With @LoadContactInfo = 1 the contact's status, unread note count and details follow.
        /// </summary>
        private static IEnumerable<DataTable> LoginIDCheck(ProcedureContext c)
        {
            var user = c.Query(
                @"SELECT u.UserSys, u.ContactSys, u.OrganizationSys, o.OrganizationSys AS PrimaryOrganizationSys, o.OrganizationName AS OrgName, o.LicenseKey,
                         (SELECT MIN(OrganizationLocationSys) FROM Locations WHERE OrganizationSys = u.OrganizationSys AND CurrentValue = 1) AS OrganizationLocationSys,
                         o.InStatusSys, o.OutStatusSys, u.FirstName, u.LastName, u.UserID, u.UserPIN, u.NotificationsDisabled, u.Guest, u.CompanyName, u.AccountSys,
                         u.UserTypeSys, u.BiometricID, h.LocationSys, l.LocationName, @Offset AS ServerTimeZoneOffset, @Now AS ServerTime
                  FROM Users u JOIN Organizations o ON o.OrganizationSys = u.OrganizationSys
                  LEFT JOIN StatusHistory h ON h.StatusHistorySys = u.StatusHistorySys
                  LEFT JOIN Locations l ON l.OrganizationLocationSys = h.LocationSys
                  WHERE u.CurrentValue = 1 AND (@OrganizationSys IS NULL OR u.OrganizationSys = @OrganizationSys)
                    AND ((@UserSys IS NOT NULL AND u.UserSys = @UserSys)
                      OR (@UserSys IS NULL AND coalesce(@IsBiometricID, 0) = 0 AND (coalesce(@IgnoreUserID, 0) = 1 OR u.UserID = @UserID COLLATE NOCASE))
                      OR (@UserSys IS NULL AND @IsBiometricID = 1 AND u.BiometricID = @UserID))
                    AND (coalesce(@IgnorePIN, 1) = 1 OR coalesce(u.UserPIN, '') = coalesce(@UserPIN, ''))",
                "@UserSys", c.Int("@UserSys") > 0 ? c.Int("@UserSys") : null, "@UserID", c.Str("@UserID"), "@IsBiometricID", c.Int("@IsBiometricID"), "@IgnoreUserID", c.Int("@IgnoreUserID"),
                "@IgnorePIN", c.Int("@IgnorePIN"), "@UserPIN", c.Str("@UserPIN"), "@OrganizationSys", c.Int("@OrganizationSys") > 0 ? c.Int("@OrganizationSys") : null,
                "@Offset", (int)Math.Round((DateTime.UtcNow - DateTime.Now).TotalMinutes), "@Now", DateTime.Now);
            if (user.Rows.Count == 0) return null;
            var tables = new List<DataTable> { user };
            if (c.Int("@LoadContactInfo") == 1)
            {
                var contactSys = user.Rows[0]["ContactSys"];
                tables.Add(c.Query(ContactStatusSelect, "@ContactSys", contactSys));
                tables.Add(c.Query(UnreadNotesSelect, "@ContactSys", contactSys));
                tables.Add(c.Query(EmployeeDetailSelect, "@ContactSys", contactSys));
            }
            return tables;
        }

        /// <summary>Records a new status for the contact; it becomes the contact's current one, the earlier ones stay in its history (the time records count them).</summary>
        private static IEnumerable<DataTable> SetStatus(ProcedureContext c)
        {
            var contactSys = c.Int("@ContactSys");
            if (contactSys == null || c.Scalar("SELECT COUNT(*) FROM Users WHERE ContactSys = @ContactSys", "@ContactSys", contactSys).ToString() == "0")
                throw new InvalidOperationException(string.Format("eb_SetStatus: no contact {0}.", contactSys));
            var statusSys = c.Int("@StatusSys");
            if (statusSys == null || c.Scalar("SELECT COUNT(*) FROM Statuses WHERE StatusSys = @StatusSys", "@StatusSys", statusSys).ToString() == "0")
                throw new InvalidOperationException(string.Format("eb_SetStatus: no status {0}.", statusSys));
            var sys = c.Insert(
                @"INSERT INTO StatusHistory (ContactSys, StatusSys, Comment, ReturningDate, ReturningTime, LocationSys, AccountSys, UserSys, SessionSys, NotificationsWatch, DateUpdated, CurrentValue)
                  VALUES (@ContactSys, @StatusSys, @Comment, @ReturningDate, @ReturningTime, @LocationSys, @AccountSys, @UserSys, @SessionSys, @NotificationsWatch, @Now, 1)",
                "@ContactSys", contactSys, "@StatusSys", statusSys, "@Comment", c.Str("@Comment"), "@ReturningDate", c.Date("@ReturningDate"),
                "@ReturningTime", c.Str("@ReturningTime"), "@LocationSys", c.Int("@LocationSys") > 0 ? c.Int("@LocationSys") : null,
                "@AccountSys", c.Int("@AccountSys") > 0 ? c.Int("@AccountSys") : null, "@UserSys", c.Int("@UserSys"), "@SessionSys", c.Int("@SessionSys"),
                "@NotificationsWatch", c.Int("@NotificationsWatch"), "@Now", DateTime.Now);
            c.Execute("UPDATE Users SET StatusHistorySys = @Sys WHERE ContactSys = @ContactSys", "@Sys", sys, "@ContactSys", contactSys);
            return null;
        }

        private static IEnumerable<DataTable> One(DataTable t) => new[] { t };
    }
}
