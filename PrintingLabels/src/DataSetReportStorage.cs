/*
 * Serves report templates fetched through DABoard and supplies the data the reports show.
 * GetTemplates asks DABoard for the organization's template list on every call, so GetData and
 * GetStandardUrls see the server's current rows. GetData picks the row whose Name equals the
 * requested url and returns its TemplateData bytes. The two Load methods turn DABoard's name and
 * value rows into a one-row table named Contact, with one column per field, and set it as the
 * report's data source.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using DAEIOBoard;
using DevExpress.Utils.Svg;
using DevExpress.XtraReports.Extensions;
using DevExpress.XtraReports.UI;

namespace PrintingLabels
{
    /// <summary>
    /// The organization's report templates, kept by the server (DABoard), as the designer's and the
    /// selector's report storage; and the data the templates show.
    /// </summary>
    public class DataSetReportStorage : ReportStorageExtension
    {
        /// <summary>
        /// The organization whose templates are fetched. It is fixed for the storage's whole life.
        /// </summary>
        private readonly int orgSys;
        private readonly string webServiceURL;

        public DataSetReportStorage(int organizationSys, string webServiceURL)
        {
            this.orgSys = organizationSys;
            this.webServiceURL = webServiceURL;
        }

        /// <summary>
        /// Builds a new DABoard on each call and passes templateName straight on; GetStandardUrls
        /// passes null. A null DataSet, or one with no tables, yields an empty array instead of
        /// null.
        /// </summary>
        private DataRow[] GetTemplates(string templateName)
        {
            var board = new DABoard();
            board.SetWebServiceURL(webServiceURL);
            DataSet ds = board.GetReportTemplateList(orgSys, templateName);
            return ds == null || ds.Tables.Count == 0 ? new DataRow[0] : ds.Tables[0].Rows.Cast<DataRow>().ToArray();
        }

        public override byte[] GetData(string url)
        {
            // The list may hold other rows, so the exact, case-sensitive Name match picks the
            // template. No match throws rather than returning null bytes.
            DataRow row = GetTemplates(url).FirstOrDefault(r => Convert.ToString(r["Name"]) == url);
            if (row == null)
                throw new ArgumentException("The template '" + url + "' was not found.");
            return (byte[])row["TemplateData"];
        }

        public override string[] GetStandardUrls(ITypeDescriptorContext context)
        {
            return GetTemplates(null).Select(r => Convert.ToString(r["Name"])).ToArray();
        }

        /// <summary>The organization's fields, without values, for designing a template.</summary>
        public static void LoadDesignModeDataSource(int orgSys, XtraReport report)
        {
            report.DataSource = GetContactData(orgSys, 0, null);
        }

        /// <summary>The contact's (and visit's) values of the organization's fields.</summary>
        public static void LoadPrintModeDataSource(int orgSys, int contSys, int? guestLogSys, XtraReport report)
        {
            report.DataSource = GetContactData(orgSys, contSys, guestLogSys);
        }

        /// <summary>One row, a column for each field (named by ColumnName) holding its formatted value.</summary>
        private static DataSet GetContactData(int orgSys, int contSys, int? guestLogSys)
        {
            DataSet values = new DABoard().GetContactAllColumnValuesFormatted(orgSys, contSys, guestLogSys, null, false);
            var table = new DataTable("Contact");
            // The row is created before any columns exist. Columns added afterwards still apply to
            // it, so each row[name] write lands in it.
            DataRow row = table.NewRow();
            if (values != null && values.Tables.Count > 0)
            {
                foreach (DataRow value in values.Tables[0].Rows)
                {
                    string name = Convert.ToString(value["ColumnName"]);
                    // A repeated field name reuses its column, so the last value written wins.
                    // Columns added this way hold strings.
                    if (!table.Columns.Contains(name))
                        table.Columns.Add(name);
                    row[name] = value["ColumnValue"];
                }
            }
            // The row is added even when DABoard returned nothing, so the report always gets one
            // row, which may have no columns.
            table.Rows.Add(row);
            var result = new DataSet();
            result.Tables.Add(table);
            return result;
        }

        public static Image GetSvgImageFromStream(byte[] svgData, double scale)
        {
            using (var stream = new MemoryStream(svgData))
            {
                return SvgImage.FromStream(stream).Render(null, scale);
            }
        }
    }
}
