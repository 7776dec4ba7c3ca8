// Stands in for the back-end server behind DAEIOBoard (not in the repository): the procedures of the status boards
// (views, their columns, filters and headers, HTML boards) and of rooms and events, worked out from the kiosk code.
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace DAEIOBoard
{
    internal sealed partial class Server
    {
        private static readonly string[] ViewColumns =
        {
            "ViewName", "OrganizationSys", "UserSys", "FontSize", "HeaderColor", "RepeatColumns", "ContactSys", "RefreshInterval", "FilterLocationSys", "FilterStatusSys",
            "ShowColumnHeaders", "ShowRefreshingIn", "DisplayGuests", "DisplayUsers", "FilterStatusLocationSys", "FilterGroupSys", "ColorReferenceSys", "AutoScroll",
            "AutoScrollInterval", "Grouping", "SubGroupByType", "GroupByTypeSys", "GroupScrollInterval", "ShowEmptyGroups", "BoardType", "HTMLStatusBoardSys", "DisplayResources",
        };

        private void RegisterBoardProcedures()
        {
            Register("Views_GetByViewSys", "@ViewSys", c => One(c.Query("SELECT * FROM Views WHERE ViewSys = @V", "@V", c.Int("@ViewSys"))));
            Register("eb_Views_GetByOrganizationSys", "@OrganizationSys", c => One(c.Query(
                "SELECT * FROM Views WHERE OrganizationSys = @O AND CurrentValue = 1 ORDER BY ViewName", "@O", c.Int("@OrganizationSys"))));
            Register("Views_Insert", "@ViewSys", c =>
            {
                var sys = c.Insert("INSERT INTO Views (" + string.Join(", ", ViewColumns) + ") VALUES (" + string.Join(", ", ViewColumns.Select(n => "@" + n)) + ")", ViewArgs(c));
                return One(c.Query("SELECT ViewSys FROM Views WHERE ViewSys = @V", "@V", sys));
            });
            Register("Views_Update", "@ViewSys", c =>
            {
                c.Execute("UPDATE Views SET " + string.Join(", ", ViewColumns.Select(n => n + " = @" + n)) + " WHERE ViewSys = @ViewSys",
                    ViewArgs(c).Concat(new object[] { "@ViewSys", c.Int("@ViewSys") }).ToArray());
                return One(c.Query("SELECT ViewSys FROM Views WHERE ViewSys = @V", "@V", c.Int("@ViewSys")));
            });
            foreach (var part in new[] { "CustomColumns", "Filters", "GroupByHeaders" })
            {
                var table = "View" + part;
                Register("eb_DeleteView" + part, "@ViewSys", c =>
                {
                    c.Execute("DELETE FROM " + table + " WHERE ViewSys = @V", "@V", c.Int("@ViewSys"));
                    return null;
                });
                Register("GetView" + part, "@Sys @ViewSys @CustomColumnSys", c => One(c.Query(
                    "SELECT * FROM " + table + " WHERE (@V IS NULL OR ViewSys = @V)" + (part == "CustomColumns" ? " ORDER BY ColumnDisplayOrder" : ""), "@V", c.Int("@ViewSys"))));
            }
            Register("eb_Views_Delete", "@ViewSys", c =>
            {
                foreach (var table in new[] { "ViewCustomColumns", "ViewFilters", "ViewGroupByHeaders", "Views" })
                    c.Execute("DELETE FROM " + table + " WHERE ViewSys = @V", "@V", c.Int("@ViewSys"));
                return null;
            });
            Register("eb_InsertUpdateViewCustomColumns", "@ViewSys @CustomColumnSys @ColumnWidth @ColumnDisplayOrder @UseStatusColor @CustomDisplayName", c =>
            {
                var args = new object[] { "@V", c.Int("@ViewSys"), "@C", c.Int("@CustomColumnSys"), "@W", c.Int("@ColumnWidth"), "@O", c.Int("@ColumnDisplayOrder"),
                    "@U", c.Int("@UseStatusColor") ?? 0, "@N", c.Str("@CustomDisplayName") };
                if (c.Execute("UPDATE ViewCustomColumns SET ColumnWidth = @W, ColumnDisplayOrder = @O, UseStatusColor = @U, CustomDisplayName = @N WHERE ViewSys = @V AND CustomColumnSys = @C", args) == 0)
                    c.Insert("INSERT INTO ViewCustomColumns (ViewSys, CustomColumnSys, ColumnWidth, ColumnDisplayOrder, UseStatusColor, CustomDisplayName) VALUES (@V, @C, @W, @O, @U, @N)", args);
                return null;
            });
            Register("eb_InsertUpdateViewFilters", "@ViewSys @ViewFilterTypeSys @EntitySys", c =>
            {
                var args = new object[] { "@V", c.Int("@ViewSys"), "@T", c.Int("@ViewFilterTypeSys"), "@E", c.Int("@EntitySys") };
                if (Convert.ToInt32(c.Scalar("SELECT COUNT(*) FROM ViewFilters WHERE ViewSys = @V AND ViewFilterTypeSys = @T AND coalesce(EntitySys, -1) = coalesce(@E, -1)", args)) == 0)
                    c.Insert("INSERT INTO ViewFilters (ViewSys, ViewFilterTypeSys, EntitySys) VALUES (@V, @T, @E)", args);
                return null;
            });
            Register("eb_InsertUpdateViewGroupByHeaders", "@ViewSys @ViewGroupByTypeSys @EntitySys @CustomDisplayName @BackColor @ForeColor", c =>
            {
                var args = new object[] { "@V", c.Int("@ViewSys"), "@T", c.Int("@ViewGroupByTypeSys"), "@E", c.Int("@EntitySys"), "@N", c.Str("@CustomDisplayName"),
                    "@B", c.Str("@BackColor"), "@F", c.Str("@ForeColor") };
                if (c.Execute("UPDATE ViewGroupByHeaders SET CustomDisplayName = @N, BackColor = @B, ForeColor = @F WHERE ViewSys = @V AND coalesce(ViewGroupByTypeSys, -1) = coalesce(@T, -1) AND coalesce(EntitySys, -1) = coalesce(@E, -1)", args) == 0)
                    c.Insert("INSERT INTO ViewGroupByHeaders (ViewSys, ViewGroupByTypeSys, EntitySys, CustomDisplayName, BackColor, ForeColor) VALUES (@V, @T, @E, @N, @B, @F)", args);
                return null;
            });
            Register("eb_Columns_GetList", "@GuestsOnly @OrganizationSys", c => One(c.Query(
                "SELECT CustomColumnSys AS ColumnSys, ColumnName AS ColumnDisplayName, CustomColumnSys, ColumnName FROM CustomColumns WHERE CurrentValue = 1 AND (coalesce(@G, 0) = 0 OR ForGuests = 1) ORDER BY ColumnName",
                "@G", c.Int("@GuestsOnly"))));
            Register("eb_GetDeviceFilters", "@DeviceInfoSys @DeviceFilterTypeSys", c => One(c.Query(
                "SELECT DeviceFilterSys, DeviceInfoSys, DeviceFilterTypeSys, EntitySys FROM DeviceFilters WHERE DeviceInfoSys = @D AND (@T IS NULL OR DeviceFilterTypeSys = @T)",
                "@D", c.Int("@DeviceInfoSys"), "@T", c.Int("@DeviceFilterTypeSys"))));

            // ---- HTML boards ----
            Register("GetAllHTMLStatusBoards", "@OrganizationSys @HTMLStatusBoardTypeSys", c => One(c.Query(
                "SELECT * FROM HTMLStatusBoards WHERE (@O IS NULL OR OrganizationSys = @O OR OrganizationSys IS NULL) AND (@T IS NULL OR HTMLStatusBoardTypeSys = @T) ORDER BY HTMLStatusBoardName",
                "@O", c.Int("@OrganizationSys"), "@T", c.Int("@HTMLStatusBoardTypeSys"))));
            Register("GetHTMLStatusBoard", "@HTMLStatusBoardSys @OrganizationSys", c => One(c.Query(
                "SELECT * FROM HTMLStatusBoards WHERE HTMLStatusBoardSys = @B", "@B", c.Int("@HTMLStatusBoardSys"))));
            Register("GetHTMLStatusBoardVersion", "@HTMLStatusBoardSys @OrganizationSys", c => One(c.Query(
                "SELECT HTMLStatusBoardSys, BoardVersion FROM HTMLStatusBoards WHERE HTMLStatusBoardSys = @B", "@B", c.Int("@HTMLStatusBoardSys"))));

            // ---- what a board shows, fetched at once; the name gives the order of the tables ----
            Register("GetAllAtOnceCustomColumns_View_Org_OrgSettings_DTFormats", "@OrganizationSys @ViewSys", c => new[]
            {
                BoardColumns(c), ViewRow(c), OrgRow(c), OrgSettings(c), c.Query("SELECT * FROM DataTypeFormats"),
            });
            Register("GetAllAtOnceCustomColumns_View_VCustomColumns_VGroup_Org_OrgSettings_DTFormats", "@OrganizationSys @ViewSys", c => new[]
            {
                BoardColumns(c), ViewRow(c), c.Query("SELECT * FROM ViewCustomColumns WHERE ViewSys = @V ORDER BY ColumnDisplayOrder", "@V", c.Int("@ViewSys")),
                c.Query("SELECT GroupSys, GroupName, OrganizationSys FROM Groups WHERE OrganizationSys = @O AND CurrentValue = 1", "@O", c.Int("@OrganizationSys")),
                OrgRow(c), OrgSettings(c), c.Query("SELECT * FROM DataTypeFormats"),
            });
            Register("GetAllAtOnceUserStatuses_FlattenContactColumnValues",
                "@OrganizationSys @FilterLocationSys @FilterStatusSys @FilterGroupSys @FilterStatusLocationSys @ContactSys @UserTypeSys @ViewSys", c => BoardStatuses(c));
            Register("GetAllAtOnceUserStatusesForGrouping_FlattenContactColumnValues",
                "@OrganizationSys @FilterLocationSys @FilterStatusSys @FilterGroupSys @FilterStatusLocationSys @ContactSys @UserTypeSys @ViewSys @ColumnSearch", c => BoardStatuses(c));

            // ---- rooms and events ----
            const string resourceStatus =
                @"SELECT r.ResourceSys, r.ResourceName, r.ResourceDescription, r.ModelNumber, r.SerialNumber, r.OrganizationSys,
                         CASE WHEN coalesce(h.IsAvailable, 1) = 1 THEN 0 ELSE 1 END AS Unavailable,
                         CASE WHEN coalesce(h.IsAvailable, 1) = 1 THEN 'Available' ELSE 'In Use' END AS ResourceStatusName,
                         CASE WHEN coalesce(h.IsAvailable, 1) = 1 THEN 'LimeGreen' ELSE 'Red' END AS BackColor, h.UserSys, h.DateUpdated
                  FROM Resources r LEFT JOIN ResourceStatusHistory h ON h.ResourceStatusHistorySys = (SELECT MAX(x.ResourceStatusHistorySys) FROM ResourceStatusHistory x WHERE x.ResourceSys = r.ResourceSys)
                  WHERE r.CurrentValue = 1 AND (@O IS NULL OR r.OrganizationSys = @O) AND (coalesce(@R, 0) = 0 OR r.ResourceSys = @R) ORDER BY r.ResourceName";
            Register("GetResourceList", "@OrganizationSys @ResourceSys", c => One(ColorColumn(c.Query(resourceStatus, "@O", c.Int("@OrganizationSys"), "@R", c.Int("@ResourceSys")), "BackColor")));
            Register("GetResourceStatuses", "@OrganizationSys @ResourceSys @ResourceStatusSys", c => One(ColorColumn(c.Query(resourceStatus, "@O", c.Int("@OrganizationSys"), "@R", c.Int("@ResourceSys")), "BackColor")));
            Register("GetResourcesCurrentStatus", "@OrganizationSys @ResourceSys", c => One(ColorColumn(c.Query(resourceStatus, "@O", c.Int("@OrganizationSys"), "@R", c.Int("@ResourceSys")), "BackColor")));
            Register("SetResourceStatus", "@ResourceSys @IsAvailable @UserSys @SessionSys", c =>
            {
                c.Insert("INSERT INTO ResourceStatusHistory (ResourceSys, IsAvailable, UserSys, SessionSys, DateUpdated) VALUES (@R, @A, @U, @S, @Now)",
                    "@R", c.Int("@ResourceSys"), "@A", c.Bool("@IsAvailable") ?? true, "@U", c.Int("@UserSys"), "@S", c.Int("@SessionSys"), "@Now", DateTime.Now);
                return null;
            });
            // The organisation's other events that overlap the time on the resource.
            Register("CheckResourceAvailability", "@OrganizationSys @EventSys @StartDateTime @EndDateTime @ResourceSys", c => One(c.Query(
                @"SELECT * FROM Events WHERE CurrentValue = 1 AND (@O IS NULL OR OrganizationSys = @O) AND EventSys <> coalesce(@E, -1)
                    AND StartDateTime < @End AND EndDateTime > @Start AND ',' || coalesce(ResourceSysString, '') || ',' LIKE '%,' || @R || ',%'",
                "@O", c.Int("@OrganizationSys"), "@E", c.Int("@EventSys"), "@Start", c.Date("@StartDateTime"), "@End", c.Date("@EndDateTime"), "@R", c.Int("@ResourceSys"))));
            Register("InsertUpdateEvents", "@KioskID", c =>
            {
                var names = new[] { "OrganizationSys", "EventName", "EventDescription", "StartDateTime", "EndDateTime", "UserSys", "ContactSys", "AllDay", "ResourceSysString",
                    "ContactSysString", "AccountSys", "LocationSys", "Recurrence", "PrivateNote", "FutureStatus", "AutoReturnStatus", "FutureStatusMessage", "ScheduleDescription" };
                var args = names.SelectMany(n => new[] { "@" + n, n.EndsWith("DateTime") ? (object)c.Date("@" + n) : c.Raw("@" + n) }).Concat(new object[] { "@EventSys", c.Int("@EventSys") }).ToArray();
                long sys = c.Int("@EventSys") ?? 0;
                if (sys <= 0 || c.Execute("UPDATE Events SET " + string.Join(", ", names.Select(n => n + " = @" + n)) + " WHERE EventSys = @EventSys", args) == 0)
                    sys = c.Insert("INSERT INTO Events (" + string.Join(", ", names) + ") VALUES (" + string.Join(", ", names.Select(n => "@" + n)) + ")", args);
                return One(c.Query("SELECT * FROM Events WHERE EventSys = @E", "@E", sys));
            });
        }

        /// <summary>Turns a column of colour names into System.Drawing.Color values, the type the kiosk's rows carry.</summary>
        private static DataTable ColorColumn(DataTable t, string name)
        {
            var colors = new DataColumn(name + "~", typeof(System.Drawing.Color));
            t.Columns.Add(colors);
            foreach (DataRow r in t.Rows)
                r[colors] = r[name] is DBNull ? (object)DBNull.Value : System.Drawing.ColorTranslator.FromHtml((string)r[name]);
            int ordinal = t.Columns[name].Ordinal;
            t.Columns.Remove(name);
            colors.ColumnName = name;
            colors.SetOrdinal(ordinal);
            return t;
        }

        private static object[] ViewArgs(ProcedureContext c)
            => ViewColumns.SelectMany(n => new[] { "@" + n, c.Raw("@" + n) is bool b ? (b ? 1 : 0) : c.Raw("@" + n) }).ToArray();

        private static DataTable BoardColumns(ProcedureContext c) => c.Query(CustomColumnSelect +
            "WHERE c.OrganizationSys = @O AND c.CurrentValue = 1 ORDER BY c.ColumnName", "@O", c.Int("@OrganizationSys"));

        private static DataTable ViewRow(ProcedureContext c) => c.Query("SELECT * FROM Views WHERE ViewSys = @V", "@V", c.Int("@ViewSys"));

        private static DataTable OrgRow(ProcedureContext c) => c.Query(
            "SELECT OrganizationSys, OrganizationName, Healthcare FROM Organizations WHERE OrganizationSys = @O", "@O", c.Int("@OrganizationSys"));

        private static DataTable OrgSettings(ProcedureContext c) => c.Query(
            "SELECT OrganizationSys, Healthcare AS ShowPatientsOnlyInStatusBoard FROM Organizations WHERE OrganizationSys = @O", "@O", c.Int("@OrganizationSys"));

        /// <summary>The people a board shows with their current status, then each one's column values (ContactSys, CustomColumnSys, ColumnValue).</summary>
        private static IEnumerable<DataTable> BoardStatuses(ProcedureContext c)
        {
            var people = c.Query(
                @"SELECT u.ContactSys, u.UserSys, coalesce(u.UserID, '') AS UserID, u.FirstName, u.LastName, trim(coalesce(u.FirstName, '') || ' ' || coalesce(u.LastName, '')) AS Name, u.UserTypeSys,
                         h.StatusSys, s.Status, coalesce(s.ColorCode, '') AS ColorCode, h.Comment, h.ReturningDate, h.LocationSys, l.LocationName, h.DateUpdated,
                         coalesce((SELECT group_concat(g.GroupSys, '|') FROM GroupUsers g WHERE g.ContactSys = u.ContactSys), '') AS GroupSysList
                  FROM Users u LEFT JOIN StatusHistory h ON h.StatusHistorySys = u.StatusHistorySys
                  LEFT JOIN Statuses s ON s.StatusSys = h.StatusSys LEFT JOIN Locations l ON l.OrganizationLocationSys = h.LocationSys
                  WHERE u.OrganizationSys = @O AND u.CurrentValue = 1 AND (@T IS NULL OR u.UserTypeSys = @T) AND (@C IS NULL OR u.ContactSys = @C)
                    AND (coalesce(@FS, 0) <= 0 OR h.StatusSys = @FS) AND (coalesce(@FL, 0) <= 0 OR h.LocationSys = @FL)
                    AND (coalesce(@FG, 0) <= 0 OR EXISTS (SELECT 1 FROM GroupUsers g WHERE g.ContactSys = u.ContactSys AND g.GroupSys = @FG))
                  ORDER BY u.LastName, u.FirstName",
                "@O", c.Int("@OrganizationSys"), "@T", c.Int("@UserTypeSys"), "@C", c.Int("@ContactSys"), "@FS", c.Int("@FilterStatusSys"),
                "@FL", c.Int("@FilterLocationSys"), "@FG", c.Int("@FilterGroupSys"));
            var values = c.Query(
                @"SELECT v.ContactSys, v.CustomColumnSys, v.ColumnValue FROM CustomColumnValues v JOIN Users u ON u.ContactSys = v.ContactSys
                  WHERE u.OrganizationSys = @O AND v.CustomColumnValueSys = (SELECT MAX(x.CustomColumnValueSys) FROM CustomColumnValues x WHERE x.ContactSys = v.ContactSys AND x.CustomColumnSys = v.CustomColumnSys)",
                "@O", c.Int("@OrganizationSys"));
            return new[] { people, values };
        }
    }
}
