/*
 * Splits a fixed-layout ID string into a license number, a birth date and an expiry month, and
 * stores them in the ISytariaIDParser properties. All other properties are left as they are.
 * ParseData reads the string from its end: the last two characters are skipped, the four before
 * them hold the expiry as YYMM, and the eight before those hold the birth date as YYYYMMDD. Any
 * exception during parsing is caught, formatted by LogException, added to the text returned by Log
 * and also written to Trace.
 */
using Newtonsoft.Json;
using System;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Text;
namespace Sytaria.IDCheck
{
    class Sytaria1DParser : ISytariaIDParser
    {
        /// <summary>
        /// Collects every logged error from all ParseData calls on this instance, since nothing in
        /// this class clears it.
        /// </summary>
        StringBuilder logger = new StringBuilder();
        /// <summary>
        /// LogException uses this to find the first stack frame whose method belongs to this
        /// assembly.
        /// </summary>
        private Assembly ASM => Assembly.GetExecutingAssembly();

        #region ISytariaIDParser properties

        public string FullName { get; set; }
        public string FirstName { get; set; }
        public string MiddleName { get; set; }
        public string LastName { get; set; }
        /// <summary>
        /// Both names are trimmed and joined by one space only when both are present, so "Ann " and
        /// null give "Ann".
        /// </summary>
        public string FirstNameLastName
        {
            get
            {
                StringBuilder retValue = new StringBuilder();

                if (!string.IsNullOrEmpty(FirstName))
                    retValue.Append(FirstName.Trim());

                if (!string.IsNullOrEmpty(LastName))
                {
                    if(retValue.Length > 0)
                        retValue.Append(" ");
                    retValue.Append(LastName.Trim());
                }

                return retValue.ToString();
            }
        }
        public DateTime? DateOfBirth { get; set; }
        public DateTime? IssueDate { get; set; }
        public DateTime? ExpirationDate { get; set; }
        public string Gender { get; set; }
        public string EyeColor { get; set; }
        public string HairColor { get; set; }
        public string Height { get; set; }
        public string Weight { get; set; }
        public string Address1 { get; set; }
        public string Address2 { get; set; }
        public string City { get; set; }
        public string State { get; set; }
        public string Zipcode { get; set; }
        public string Country { get; set; }
        public string LicenseNumber { get; set; }
        public string DocumentDiscriminator { get; set; }
        public string InventoryControlNumber { get; set; }
        public string IssuerIdentificationNumber { get; set; }
        public string Class { get; set; }   // driver license class
        public string Restrictions { get; set; }
        public string Endorsements { get; set; }
        public string SocialSecurityNumber { get; set; }
        public string CreditCardNumber { get; set; }
        public string EmployeeID { get; set; }


        public CardTypes CardType { get; set; }



        /// <summary>
        /// Returns all errors logged so far, or an empty string when there are none.
        /// </summary>
        public string Log
        {
            get
            {
                if (logger.Length > 0)
                    return logger.ToString();
                else
                    return string.Empty;
            }
        }



        #endregion

        /// <summary>
        /// Returns true only when all three fields parse. For "A1234567198503152711XX" (22 chars),
        /// the expiry is "2711", the birth date is "19850315" and the license number is "A1234567".
        /// </summary>
        public bool ParseData(string rawData)
        {
            bool retValue = false;
            if(!string.IsNullOrEmpty(rawData.Trim()))
            {
                try
                {
                    // Line breaks are removed first so that the offsets taken from the end land on
                    // the data.
                    rawData = rawData.Replace("\r\n", "");
                    var expirationDate=rawData.Substring(rawData.Length - 6, 4);
                    var dob = rawData.Substring(rawData.Length - 14, 8);
                    // The license number is everything before the 14-character tail, so its length
                    // varies with the input.
                    var licenseNumber = rawData.Substring(0, rawData.Length - 14);

                    this.LicenseNumber = licenseNumber+Environment.NewLine;
                    this.DateOfBirth = new DateTime(Convert.ToInt32( dob.Substring(0, 4)), 
                        Convert.ToInt32(dob.Substring(4, 2)), 
                        Convert.ToInt32(dob.Substring(6, 2)));
                    // The two-digit year is read as 20yy, so "2711" gives the year 2027 and month
                    // 11. The day is the birth day, or the month's last day where that is earlier.
                    this.ExpirationDate= new DateTime(Convert.ToInt32("20"+expirationDate.Substring(0, 2)), 
                        Convert.ToInt32(expirationDate.Substring(2, 2)), 
                        Math.Min(Convert.ToInt32(dob.Substring(6, 2)), DateTime.DaysInMonth(Convert.ToInt32("20"+expirationDate.Substring(0, 2)), Convert.ToInt32(expirationDate.Substring(2, 2)))));
                    retValue = true;
                }
                catch (Exception ex)
                {
                    // Short input, non-digit text and invalid dates all end here and give false.
                    // Properties assigned before the failure, such as LicenseNumber, keep their
                    // new values.
                    LogException(ex);
                }
            }
            return retValue;
        }
        

        private void LogException(Exception ex)
        {
            LogException(ex.Message, ex);
        }
        private void LogException(string errorInfo, Exception ex)
        {
            // The name reported is the first method from this assembly in the exception's stack
            // trace, not the method where the exception was logged.
            string methodName=new StackTrace(ex).GetFrames().Select(f => f.GetMethod()).First(m => m.Module.Assembly.Equals(ASM)).Name;
            // The "Error Info" line appears only when errorInfo is non-empty, followed by the
            // exception type and message and then its stack trace.
            var errorMsg = string.Format("MethodName:{0}{1}{2}{3}: {4}{5}{6}", methodName, Environment.NewLine, (errorInfo?.Length > 0 ? "Error Info:" + errorInfo + Environment.NewLine : ""), ex.GetType(), ex.Message, Environment.NewLine, ex.StackTrace);

            logger.AppendLine(errorMsg);
            Trace.WriteLine(errorMsg);
        }
    }
}
