// Stands in for the maker's data-access library DAEIOBoard (not in the repository): DABoard.WS, the web-service
// proxy of the back-end server. Nothing is sent over the network: the SQL goes to the in-process server
// (Server.cs); URL keeps the address the kiosk sets, for the callers that read it back.
using System;
using System.Data;
using System.Linq;
using System.Net;

namespace DAEIOBoard
{
    public class WebService
    {
        public string URL { get; set; }

        public ServiceDataAccess DataAccess { get; } = new ServiceDataAccess();

        public FingerprintService MyService { get; } = new FingerprintService();

        public DataSet OldLoadSQLFromWeb(string sql) => Server.Instance.RunBatch(sql);

        public bool ExecuteSQLFromWeb(string sql)
        {
            Server.Instance.RunBatch(sql);
            return true;
        }
    }

    public class ServiceDataAccess
    {
        /// <summary>Trims the address and ends it with one slash; an empty address stays empty.</summary>
        public string FormatServerAddress(string server)
        {
            if (string.IsNullOrWhiteSpace(server)) return "";
            server = server.Trim();
            return server.EndsWith("/") ? server : server + "/";
        }
    }

    /// <summary>The server's fingerprint service: enrolled samples are kept in the store and matched by their bytes.</summary>
    public class FingerprintService
    {
        public bool PreAuthenticate { get; set; }

        public ICredentials Credentials { get; set; }

        public bool Enroll(int userSys, int? organizationSys, byte[] image1, byte[] image2, byte[] image3)
        {
            Server.Instance.Call("FP_Enroll", "@UserSys", userSys, "@OrganizationSys", organizationSys, "@Image1", image1, "@Image2", image2, "@Image3", image3);
            return true;
        }

        /// <summary>The UserSys whose enrolled sample equals the given one, or -1.</summary>
        public int Identify(int? organizationSys, byte[] image, int threshold)
        {
            var t = Server.Instance.Call("FP_Identify", "@OrganizationSys", organizationSys, "@Image", image).Tables[0];
            return t.Rows.Count == 0 ? -1 : Convert.ToInt32(t.Rows[0]["UserSys"]);
        }

        /// <summary>100 when the sample equals one the user enrolled, else 0.</summary>
        public int Verify(int userSys, int? organizationSys, byte[] image)
        {
            var t = Server.Instance.Call("FP_Identify", "@OrganizationSys", organizationSys, "@Image", image, "@UserSys", userSys).Tables[0];
            return t.Rows.Count == 0 ? 0 : 100;
        }

        public byte[][] GetUserFingerPrintImages(int userSys, int? organizationSys)
        {
            var t = Server.Instance.Call("FP_GetImages", "@UserSys", userSys, "@OrganizationSys", organizationSys).Tables[0];
            return t.Rows.Cast<DataRow>().Select(r => r["Image"] as byte[]).ToArray();
        }

        public bool RemoveEnrollment(int userSys, int? organizationSys)
        {
            Server.Instance.Call("FP_RemoveEnrollment", "@UserSys", userSys, "@OrganizationSys", organizationSys);
            return true;
        }

        /// <summary>Quality 0 for an empty sample, else 100.</summary>
        public int CheckImageQuality(byte[] image) => image == null || image.Length == 0 ? 0 : 100;
    }
}
