/*
 * Seeds a SQLite file next to the test binaries with a template and a field value. It then checks
 * that DataSetReportStorage lists and returns the template and puts the value into a report's data
 * source. A second test checks that an unknown template name is refused.
 */
using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using DAEIOBoard;
using DevExpress.XtraReports.UI;
using Mono.Data.Sqlite;
using PrintingLabels;
using Xunit;

namespace PrintingLabels.Tests
{
    public class DataSetReportStorageTests
    {
        private const int OrgSys = 1;

        /// <summary>
        /// Opens a new connection for each statement. nameValues are pairs: a parameter name at
        /// each even index, followed by its value.
        /// </summary>
        private static void Execute(string sql, params object[] nameValues)
        {
            string file = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "printinglabels-tests.db");
            using (var cn = new SqliteConnection("Data Source=" + file + ";Version=3;"))
            using (var cmd = new SqliteCommand(sql, cn))
            {
                cn.Open();
                for (int i = 0; i < nameValues.Length; i += 2)
                    cmd.Parameters.AddWithValue((string)nameValues[i], nameValues[i + 1]);
                cmd.ExecuteNonQuery();
            }
        }

        [Fact]
        public void ServesTheStoredTemplateAndTheVisitorsValues()
        {
            new DABoard().GetReportTemplateList(OrgSys, null); // makes the data file
            // Random suffixes keep rows left in the file by earlier runs from matching this run's
            // template name and column.
            string name = "Badge " + Guid.NewGuid().ToString("N");
            string column = "Visitor" + Guid.NewGuid().ToString("N");
            byte[] layout = Encoding.Default.GetBytes("<XtraReportsLayoutSerializer DisplayName=\"" + name + "\" />");
            Execute("INSERT INTO PrintTemplates (OrganizationSys, Name, TemplateData) VALUES (@Org, @Name, @Data)", "@Org", OrgSys, "@Name", name, "@Data", layout);
            Execute("INSERT INTO CustomColumns (OrganizationSys, ColumnName) VALUES (@Org, @Column)", "@Org", OrgSys, "@Column", column);
            // The INSERT with SELECT looks up the new column's key by its name. That ties the
            // value to contact 9001 without the test knowing the key.
            Execute("INSERT INTO CustomColumnValues (ContactSys, CustomColumnSys, ColumnValue, DateUpdated) SELECT 9001, CustomColumnSys, 'Jane Visitor', @Now FROM CustomColumns WHERE ColumnName = @Column",
                "@Column", column, "@Now", DateTime.Now);

            var storage = new DataSetReportStorage(OrgSys, "http://127.0.0.1/");
            Assert.Contains(name, storage.GetStandardUrls(null));
            // GetData must hand back the stored bytes unchanged.
            Assert.Equal(layout, storage.GetData(name));

            var report = new XtraReport();
            DataSetReportStorage.LoadPrintModeDataSource(OrgSys, 9001, null, report);
            // The single Contact row carries the value under the field's ColumnName.
            Assert.Equal("Jane Visitor", ((DataSet)report.DataSource).Tables[0].Rows[0][column]);
        }

        [Fact]
        public void UnknownTemplateIsRefused()
        {
            var storage = new DataSetReportStorage(OrgSys, "http://127.0.0.1/");
            Assert.Throws<ArgumentException>(() => storage.GetData("No such template " + Guid.NewGuid()));
        }
    }
}
