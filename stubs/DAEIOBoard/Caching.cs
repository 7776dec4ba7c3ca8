// Stands in for the offline-cache helper of the maker's data-access library DAEIOBoard (not in the repository):
// what the kiosk keeps of the server's data between calls (the status buttons and statuses of its organisation, the
// server's clock offset) and when it last fetched it. The kiosk names it without an Imports, so it stands outside the namespace.
using System;
using System.Data;
using System.Linq;
using DAEIOBoard;

public static class Caching
{
    private static readonly object Gate = new object();
    private static int? organizationSys;
    private static DataTable statusButtons;
    private static DataTable statuses;

    // Before the first check: the least date the server's datetime holds (the kiosk writes CacheTime into its EXEC batch).
    private static readonly DateTime NeverChecked = new DateTime(1753, 1, 1);

    /// <summary>The server time of the last check; NeverChecked before the first.</summary>
    public static DateTime CacheTime { get; private set; } = NeverChecked;

    /// <summary>
    /// Takes the result of eb_CheckCachedData (or asks for it when given Nothing) and, when the server's data changed
    /// since the last check or nothing is held yet, fetches the organisation's status buttons and statuses again.
    /// Unreachable server: what is held stays.
    /// </summary>
    public static void CheckCachedData(DataSet checkResult)
    {
        lock (Gate)
        {
            try
            {
                if (checkResult == null)
                {
                    var org = organizationSys ?? OnlyOrganization();
                    if (org == null) return;
                    checkResult = Server.Instance.Call("eb_CheckCachedData", "@LastCachedTime", CacheTime == NeverChecked ? (object)null : CacheTime, "@OrganizationSys", org);
                }
                if (checkResult.Tables.Count == 0 || checkResult.Tables[0].Rows.Count == 0) return;
                var row = checkResult.Tables[0].Rows[0];
                organizationSys = Convert.ToInt32(row["OrganizationSys"]);
                if (Convert.ToInt32(row["DataChanged"]) == 1 || statusButtons == null || statuses == null)
                {
                    statusButtons = Server.Instance.Call("eb_StatusButtons_GetByOrganizationSys", "@OrganizationSys", organizationSys).Tables[0];
                    statuses = Server.Instance.Call("eb_GetAvailableStatuses", "@OrganizationSys", organizationSys).Tables[0];
                }
                CacheTime = Convert.ToDateTime(row["ServerTime"]);
            }
            catch (Exception ex) when (DABoard.IsConnectionLostException(ex))
            {
            }
        }
    }

    /// <summary>The organisation's status buttons; Nothing when none are defined.</summary>
    public static DataTable GetStatusButtons()
    {
        lock (Gate)
            return statusButtons == null || statusButtons.Rows.Count == 0 ? null : statusButtons.Copy();
    }

    /// <summary>1 when the status needs a comment, else 0.</summary>
    public static int IsRequiredCommentForStatus(int statusSys) => StatusFlag(statusSys, "RequireComment") ? 1 : 0;

    public static bool ClearFieldsAfterFirstSelectForStatus(long statusSys) => StatusFlag(statusSys, "ClearFieldsAfterFirstSelect");

    /// <summary>
    /// Takes the server's offset (minutes, ServerTimeZoneOffset) from the time query's result, or asks for it when given Nothing.
    /// True when it differs from the one held before.
    /// </summary>
    public static bool GetServertimeZoneOffset(DataSet timeResult)
    {
        if (timeResult == null)
            timeResult = Server.Instance.RunBatch("SELECT datediff(mi,getdate(),GetUTCDate()) AS ServerTimeZoneOffset, GetDate() AS ServerTime");
        if (timeResult.Tables.Count == 0 || timeResult.Tables[0].Rows.Count == 0) return false;
        var offset = TimeSpan.FromMinutes(Convert.ToInt32(timeResult.Tables[0].Rows[0]["ServerTimeZoneOffset"]));
        bool changed = offset != DABoard.SharedServerTimeZoneOffset;
        DABoard.SharedServerTimeZoneOffset = offset;
        return changed;
    }

    private static bool StatusFlag(long statusSys, string column)
    {
        lock (Gate)
        {
            if (statuses == null) return false;
            var row = statuses.Rows.Cast<DataRow>().FirstOrDefault(r => Convert.ToInt64(r["StatusSys"]) == statusSys);
            return row != null && !(row[column] is DBNull) && Convert.ToBoolean(row[column]);
        }
    }

    private static int? OnlyOrganization()
    {
        var orgs = Server.Instance.Store.Query("SELECT OrganizationSys FROM Organizations");
        return orgs.Rows.Count == 1 ? Convert.ToInt32(orgs.Rows[0][0]) : (int?)null;
    }
}
