using System;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Text;

namespace Sytaria.IDCheck
{
	public interface ISytariaIDParser
	{
		//All information on this interface can be found on AAMVA’S Card Design Standard.

		// Name
		string FullName { get; set; }
		string FirstName { get; set; }
		string MiddleName { get; set; }
		string LastName { get; set; }
		string FirstNameLastName { get; }

		// Date
		DateTime? DateOfBirth { get; set; }
		DateTime? IssueDate { get; set; }
		DateTime? ExpirationDate { get; set; }

		// Physical description
		string Gender { get; set; }
		string EyeColor { get; set; }
		string HairColor { get; set; }
		string Height { get; set; }
		string Weight { get; set; }

		// Address and additional information
		string Address1 { get; set; }
		string Address2 { get; set; }
		string City { get; set; }
		string State { get; set; }
		string Zipcode { get; set; }
		string Country { get; set; }
		string LicenseNumber { get; set; }
		string DocumentDiscriminator { get; set; }
		string InventoryControlNumber { get; set; }
		string IssuerIdentificationNumber { get; set; }
		string Class { get; set; }
		string Restrictions { get; set; }
		string Endorsements { get; set; }
		string SocialSecurityNumber { get; set; }
		string CreditCardNumber { get; set; }
		string EmployeeID { get; set; }

		//Error Log
		string Log { get; }

		//Define Card Type
		CardTypes CardType { get; set; }

		// A function entry point for Parsing
		bool ParseData(string rawData);
	}

	public enum CardTypes
	{
		Unknown,
		BlueCrossBlueShield,
		Bank,
		DriverLicense,
		DriverLicense_Format2,
		PDF417_ITS,   //The ID Checker supports PDF417 for driver license and regular ID cards. The information on these cards is often stored using ISO-compliant standards, but the serial number,
		PDF417_STI    //DOB and other values are encoded differently and cannot be parsed by the Mag Stripe Parser.
	}

	/// <summary>
	/// SytariaMagStripParser is a part of the Sytaria IDCheck software.  It parses an input string
	/// from a Mag Stripe reader.  Although the standard for reading card information is $AAMVA DL/ID Card Design Standard (2000)
	/// Not all the card carry same information with additional information, the purposes are to search, identify, capture, and parse
	/// the particular formats of the card, including drive license, credit card, bank card, blood, and so on.
	/// This parser is to capture those various formats and parse based on their perspective formats and to fabricate to a common interface, ISytariaIDParser.
	/// </summary>
	internal class SytariaMagStripParser : ISytariaIDParser
	{

		#region Properties

		private string fullName = null;
		private Assembly ASM
		{
			get { return Assembly.GetExecutingAssembly(); }
		}

		public string FullName
		{
			get
			{
				// The name is built on first read and cached, so changing the name parts later
				// does not update it until FullName is set to null or empty.
				if (string.IsNullOrEmpty(fullName))
				{
					fullName = FirstName;
					if (!string.IsNullOrEmpty(MiddleName))
					{
						// A middle name is appended only when there is a first name, so it never
						// opens the full name.
						if (!string.IsNullOrEmpty(fullName))
							fullName += " " + MiddleName;
					}
					if (!string.IsNullOrEmpty(LastName))
					{
						if (!string.IsNullOrEmpty(fullName))
							fullName += " " + LastName;
						else
							fullName += LastName;
					}
				}
				return fullName;
			}
			set { fullName = value; }
		}

		public string FirstName { get; set; }

		public string MiddleName { get; set; }

		public string LastName { get; set; }

		public string FirstNameLastName
		{
			get
			{
				StringBuilder fNLName = new StringBuilder();
				if (!string.IsNullOrEmpty(FirstName))
					fNLName.Append(FirstName.Trim());

				if (!string.IsNullOrEmpty(LastName))
				{
					if (fNLName.Length > 0)
						fNLName.Append(" ");
					fNLName.Append(LastName.Trim());
				}
				return fNLName.ToString();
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

		public string Class { get; set; }

		public string Restrictions { get; set; }

		public string Endorsements { get; set; }

		public string SocialSecurityNumber { get; set; }

		public string CreditCardNumber { get; set; }

		public string EmployeeID { get; set; }

		public string Log
		{
			get {
				if (logger.Length > 0)
					return logger.ToString();
				else
					return string.Empty;
				}
		}

		public CardTypes CardType { get; set; }

		#endregion


		/// <summary>
		/// Parse the input rawData string with regex based on its predefined format
		/// </summary>
		/// <param name="rawData">An input string in progress</param>
		public bool ParseData(string rawData)
		{
			//Parse Blue Cross Blue Shield
			if (this.IsBlueCrossBlueShieldCard(rawData))
			{
				// Each card check runs in order, and a failed specific parse falls through to the
				// next one and finally to the generic track parse below.
				if (this.ParseBlueCrossBlueShieldCard(rawData))
					return true;
			}

			//Parse Driver License
			if (this.IsDriverLicenseCard(rawData))
			{
				if (this.ParseDriverLicenseCard(rawData))
					return true;
			}

			//Parse Bank Card
			if (this.IsBankCard(rawData))
			{
				if (this.ParseBankCard(rawData))
					return true;
			}

			string strData = string.Empty;
			// Splitting on these markers breaks the swipe into its tracks: the reader's extra
			// tokens, the track start and end sentinels, and line breaks. The longer tokens come
			// first so that "%ND?" is removed whole rather than leaving "ND" behind.
			string[] lines = new string[] { "$1750:M", "%ND?", ";ND?", "%", ";", "?", "\r", "\n" };
			string[] section1Separators = new string[] { "^" };
			string[] section2Separators = new string[] { "=" };
			int section1 = 0;
			int section2 = 1;
			int section3 = 2;
			string[] words = rawData.Split(lines, StringSplitOptions.RemoveEmptyEntries);

			try
			{
				#region Parse Section 1

				if (section1 < words.Length)
				{
					strData = words[section1];
					string[] sections = strData.Split(section1Separators, StringSplitOptions.RemoveEmptyEntries);
					if (sections.Length >= 3)
					{
						if (sections[0].Length >= 2)
							this.State = sections[0].Substring(0, 2);
						if (sections[0].Length > 2)
							this.City = sections[0].Substring(2);
						// "$" is tried before "/" as the name separator. Whichever splits first
						// wins.
						if (!this.ParseName(new string[] { "$" }, sections[1]))
							this.ParseName(new string[] { "/" }, sections[1]);	//Driver License
						this.Address1 = sections[2];
						#region Capture Bank Card
						// Seventeen characters led by a letter are treated as a bank track: a
						// format letter followed by the 16-digit card number. The first four
						// characters of the address section are then read as a YYMM expiry.
						if (sections[0].Length == 17 && Char.IsLetter(sections[0][0])) //Bank card, M%~ 16 Numbers, 
						{
							//Bank Card: M%~C
							this.CreditCardNumber = sections[0].Substring(sections[0].Length - 16, 16);
							DateTime? tmpDate;
							// This Substring throws if sections[2] is shorter than 4 characters.
							// The outer catch then makes ParseData return false.
							if (this.TryParseDate(sections[2].Substring(0, 4), out tmpDate))
								this.ExpirationDate = tmpDate;
						}
						#endregion
					}
				}

				#endregion

				#region Parse Section 2

				// With fewer tracks than expected, the last track is reused. A single-track swipe
				// therefore runs sections 1, 2 and 3 over the same text, and each section is
				// guarded only by its own length checks.
				if (section2 >= words.Length && words.Length > 0)
					section2 = words.Length - 1;
				if (section2 < words.Length)
				{
					strData = words[section2];
					string[] sections = strData.Split(section2Separators, StringSplitOptions.RemoveEmptyEntries);
					if (sections.Length >= 2)
					{
						if (sections[0].Length >= 6)
							this.IssuerIdentificationNumber = sections[0].Substring(0, 6);
						if (sections[0].Length > 6)
							this.LicenseNumber = sections[0].Substring(6);
						DateTime? tmpDate;
						if (sections[1].Length >= 12)
						{
							// Expiry is built as YYMM plus the two-digit day at offset 10, giving
							// six digits. For example "2512" + "15" becomes "251215", which
							// TryParseDate reads as 2025-12-15.
							if (this.TryParseDate(sections[1].Substring(0, 4) + sections[1].Substring(10, 2), out tmpDate))
								this.ExpirationDate = tmpDate;
						}
						if (sections[1].Length >= 12)
						{
							// Offsets 4 to 11 hold the birth date as YYYYMMDD and go through the
							// 8-digit case of TryParseDate.
							if (this.TryParseDate(sections[1].Substring(4, 8), out tmpDate))
								this.DateOfBirth = tmpDate;
						}
					}
				}

				#endregion

				#region Parse Section 3

				if (section3 >= words.Length && words.Length > 0)
					section3 = words.Length - 1;
				if (section3 < words.Length)
				{
					string section3Data = words[section3];
					// Section 3 is read at fixed offsets up to 43, so anything shorter is skipped
					// entirely rather than partly filled.
					if (section3Data.Length >= 43)
					{
						this.Zipcode = section3Data.Substring(3, 9);
						this.Class = section3Data.Substring(14, 2);
						this.Restrictions = section3Data.Substring(16, 14);
						this.Gender = section3Data.Substring(30, 1);
						// Height is one digit of feet and two of inches, for example "511" becomes
						// "5ft 11inch". No numeric check is made here.
						this.Height = section3Data.Substring(31, 1) + "ft " + section3Data.Substring(32, 2) + "inch";
						this.Weight = section3Data.Substring(34, 3) + "lb";
						this.HairColor = section3Data.Substring(37, 3);
						this.EyeColor = section3Data.Substring(40, 3);
					}
				}

				#endregion
				// Reaching here returns true even when no field matched. A true result only means
				// nothing threw.
				return true;
			}
			catch (Exception ex)
			{
				Trace.WriteLine(string.Format("{0}: {1}{2}{3}", ex.GetType(), ex.Message, Environment.NewLine, ex.StackTrace));
			}
			return false;
		}

		private bool ParseName(string[] separators, params string[] tracks)
		{
			if (tracks == null || tracks.Length == 0)
				return false;
			foreach (var track in tracks)
			{
				// Fields are read as LAST, FIRST, then MIDDLE. Only the first field that yields at
				// least two parts is used, and later ones are ignored.
				var names = track.Split(separators, StringSplitOptions.RemoveEmptyEntries);
				if (names != null && names.Length >= 2)
				{
					this.LastName = names[0].Trim();
					this.FirstName = names[1].Trim();
					if (names.Length > 2)
						this.MiddleName = names[2].Trim();
					return true;
				}
			}
			return false;
		}

		private bool TryParseDate(string strDate, out DateTime? date)
		{
			date = null;
			if (string.IsNullOrEmpty(strDate))
				return false;
			try
			{
				strDate = strDate.Trim();
				switch (strDate.Length)
				{
					case 8:
						date = new DateTime(Convert.ToInt32(strDate.Substring(0, 4)), Convert.ToInt32(strDate.Substring(4, 2)), Convert.ToInt32(strDate.Substring(6, 2)));
						return true;
					case 6:
						date = new DateTime(Convert.ToInt32(strDate.Substring(0, 2)), Convert.ToInt32(strDate.Substring(2, 2)), Convert.ToInt32(strDate.Substring(4, 2)));
						// The DateTime constructor accepts year 0 only as an exception, so a year
						// of "00" throws and is logged. Years 1 to 99 are moved into 2001 to 2099.
						if (date.Value.Year < 100)     //A 2 digit year YY is first read as 20YY
							date = date.Value.AddYears(2000);
						// A year of 50 or above moves back a century, for example "55" becomes
						// 2055 and then 1955.
						if (date.Value.Year >= 2050)    //Years from 50 on belong to the 1900s
							date = date.Value.AddYears(-100);
						return true;
					case 4:
						// Four digits are read as YYMM with the day fixed at 1, for example "2412"
						// becomes 2024-12-01.
						date = new DateTime(Convert.ToInt32(strDate.Substring(0, 2)), Convert.ToInt32(strDate.Substring(2, 2)), 1);
						if (date.Value.Year < 100)
							date = date.Value.AddYears(2000);
						if (date.Value.Year >= 2050)
							date = date.Value.AddYears(-100);
						return true;
				}
			}
			catch (Exception ex)
			{
				this.LogException(ex);
			}
			return false;
		}

		private string RemoveIM1750DeviceExtraData(string rawData)
		{
			if (string.IsNullOrEmpty(rawData))
				return rawData;
			rawData = rawData.Replace("$1750:M", string.Empty).Replace("%ND?", string.Empty).Replace(";ND?", string.Empty);
			// The device may prefix the track with a bracketed header. Everything up to the last
			// "]" is dropped and the "%" start and "?" end sentinels are restored, so the card
			// checks below still match.
			if (rawData.StartsWith("[") && rawData.LastIndexOf("]") > 0 && rawData.Contains("^") && rawData.Contains("/") && rawData.Contains("^DB"))
			{
				rawData = "%" + rawData.Substring(rawData.LastIndexOf("]") + 1);
				if (!rawData.EndsWith("?"))
					rawData += "?";
			}
			return rawData;
		}

		private bool IsBlueCrossBlueShieldCard(string rawData)
		{
			if (string.IsNullOrEmpty(rawData))
				return false;
			rawData = this.RemoveIM1750DeviceExtraData(rawData).Trim();

			//Blue Cross Blue Shield
			if (rawData.StartsWith("%") && rawData.EndsWith("?") && rawData.Contains("^") && rawData.Contains("/") && rawData.Contains("^DB"))
				return true;
			return false;
		}

		private bool ParseBlueCrossBlueShieldCard(string rawData)
		{
			try
			{
				if (!this.IsBlueCrossBlueShieldCard(rawData))
					return false;
				string[] lines = { "%", "?", "^" };
				rawData = this.RemoveIM1750DeviceExtraData(rawData).Trim();
				string[] strings = rawData.Split(lines, StringSplitOptions.RemoveEmptyEntries);
				if (strings == null || strings.Length == 0)
					return false;

				//Interpret the member ID as Identification Number and Employee ID
				if (strings.Length != 0 && strings[0].Length >= 12)
					this.IssuerIdentificationNumber = strings[0].Substring(2, 10);
				if (strings.Length != 0 && strings[0].Length >= 24)
					this.EmployeeID = strings[0].Substring(12);

				//Parse names
				this.ParseName(new string[] { "/", "$" }, strings);

				DateTime? tmpDate;
				// The third "^" field carries "DB" followed by the birth date in one of the
				// lengths TryParseDate handles.
				if (strings.Length > 2 && strings[2].StartsWith("DB") && this.TryParseDate(strings[2].Substring(2), out tmpDate))
					this.DateOfBirth = tmpDate;

				this.CardType = CardTypes.BlueCrossBlueShield;
				return true;
			}
			catch (Exception ex)
			{
				this.LogException(ex);
			}
			return false;
		}

		private bool IsBankCard(string rawData)
		{
			if (string.IsNullOrEmpty(rawData))
				return false;
			rawData = this.RemoveIM1750DeviceExtraData(rawData).Trim();

			//Bank card
			if (rawData.StartsWith("%") && rawData.EndsWith("?") && rawData.Contains("^") && rawData.Contains("/"))
			{
				// A card passes as a bank card either with a second track (";" with "=") or when
				// track 1 starts with the "%B" format code.
				if ((rawData.Contains(";") && rawData.Contains("=")) || rawData.StartsWith("%B"))
					return true;
			}
			return false;
		}

		private bool ParseBankCard(string rawData)
		{
			try
			{
				if (!this.IsBankCard(rawData))
					return false;
				string[] lines = { "\r", "\n" };
				string[] tracks = { "%", "?", "^", ";", "=" };
				rawData = this.RemoveIM1750DeviceExtraData(rawData).Trim();
				string[] strings = rawData.Split(lines, StringSplitOptions.RemoveEmptyEntries);
				if (strings == null || strings.Length == 0)
					return false;

				//The information on the first track is located after the ^ delimiter
				if (strings.Length != 0)
				{
					var track1 = strings[0].Split(tracks, StringSplitOptions.RemoveEmptyEntries);
					if (track1.Length != 0 && track1[0].Length > 12)
						this.CreditCardNumber = track1[0].Substring(1);

					this.ParseName(new string[] { "/", "$" }, track1);

					#region Bank card with Expiration
					DateTime? tmpDate;
					// A six-character field is tried as YYMMDD first. Failing that, its first four
					// characters are read as YYMM.
					if (track1.Length > 2 && track1[2].Length == 6 && this.TryParseDate(track1[2], out tmpDate))
					{
						ExpirationDate = tmpDate;
					}
					else if (track1.Length > 2 && track1[2].Length >= 4 && this.TryParseDate(track1[2].Substring(0, 4), out tmpDate))
					{
						//Some bank card without DD, just got year and month, use day 1 as default
						ExpirationDate = tmpDate;
					}
					#endregion
				}

				if (strings.Length > 1)
				{
					var track2 = strings[1].Split(tracks, StringSplitOptions.RemoveEmptyEntries);
					// The track 2 number is used only when track 1 gave none.
					if (track2.Length != 0 && track2[0].Length > 12 && string.IsNullOrEmpty(this.CreditCardNumber))
						this.CreditCardNumber = track2[0];

					#region Bank card with Expiration
					if (track2.Length > 1)
					{
						DateTime? tmpDate;
						// Track 2's expiry is used only when track 1 gave none. Substring(0, 4) then
						// throws when the field is shorter than 4 characters, which makes the whole
						// bank parse fail.
						if (!ExpirationDate.HasValue && this.TryParseDate(track2[1].Substring(0, 4), out tmpDate))
							ExpirationDate = tmpDate;
					}
					#endregion
				}

				this.CardType = CardTypes.Bank;
				return true;
			}
			catch (Exception ex)
			{
				this.LogException(ex);
			}
			return false;
		}

		private bool IsDriverLicenseCard(string rawData)
		{
			if (string.IsNullOrEmpty(rawData))
				return false;
			rawData = this.RemoveIM1750DeviceExtraData(rawData).Trim();

			//Driverlicense Format 1
			if (rawData.StartsWith(";") && rawData.EndsWith("=?"))
				return true;
			return false;
		}

		private bool ParseDriverLicenseCard(string rawData)
		{
			try
			{
				if (!this.IsDriverLicenseCard(rawData))
					return false;
				string[] tracks = { ";", "?", "=" };
				rawData = this.RemoveIM1750DeviceExtraData(rawData).Trim();
				string[] strings = rawData.Split(tracks, StringSplitOptions.RemoveEmptyEntries);
				if (strings == null || strings.Length == 0)
					return false;

				//The information on the first track can be broken up into
				//six digits of the Issuer Identification Number
				if (strings.Length != 0 && strings[0].Length >= 6)
					this.IssuerIdentificationNumber = strings[0].Substring(0, 6);

				//followed by the License Number
				if (strings.Length != 0 && strings[0].Length > 6)
					this.LicenseNumber = strings[0].Substring(6);

				// Passing every field lets the name come from whichever one first splits into two
				// or more parts.
				this.ParseName(new string[] { "/", "$" }, strings);

				//and the Date of birth
				DateTime? tmpDate;
				// A 12-character field is YYMM expiry, then YYYYMMDD birth, then the expiry day,
				// for example "2512" + "19800115" + "15".
				if (strings.Length > 1 && strings[1].Length == 12 && this.TryParseDate(strings[1].Substring(4), out tmpDate))
					this.DateOfBirth = tmpDate;

				//and the Expiration date
				if (strings.Length > 1 && strings[1].Length == 12 && this.TryParseDate(strings[1].Substring(0, 4) + strings[1].Substring(10, 2), out tmpDate))
					this.ExpirationDate = tmpDate;

				this.CardType = CardTypes.DriverLicense;
				return true;
			}
			catch (Exception ex)
			{
				this.LogException(ex);
			}
			return false;
		}

		#region Log Exceptions
		private StringBuilder logger = new StringBuilder();

		private void LogException(Exception ex)
		{
			this.LogException(ex.Message, ex);
		}

		private void LogException(string errorInfo, Exception ex)
		{
			// Finds the first stack frame whose method lives in this assembly, so the log names
			// our method rather than a framework one. First throws if no frame qualifies, and that
			// exception would escape the catch block that called this.
			var methodName = new StackTrace(ex).GetFrames().Select(f => f.GetMethod()).First(m => m.Module.Assembly.Equals(ASM)).Name;
			var logText = string.Format("MethodName:{0}{1}{2}{3}: {4}{5}{6}"
				, methodName
				, Environment.NewLine
				, (errorInfo != null && errorInfo.Length > 0) ? ("Error Info:" + errorInfo + Environment.NewLine) : ""
				, ex.GetType(), ex.Message, Environment.NewLine, ex.StackTrace);
			logger.AppendLine(logText);
			Trace.WriteLine(logText);
		}
		#endregion
	}
}
