/*
 * Parses the text decoded from a PDF417 barcode on an identity card into public name, date,
 * address and ID properties. ParseData picks a card type from the data's leading characters, and
 * ParsePDF417Card gets a per-type description of parts and fields from InitPDF417Parser. It then
 * cuts the text into parts (GetParts, SplitAndGetParts, GetPart), cleans and converts each field's
 * text (GetValue, GetValidData, GetDateFieldValue), and copies the results onto the properties by
 * reflection in SetFieldValues. A parse counts only when AreRequiredFieldsParsed finds FirstName,
 * LastName and EmployeeID non-blank; otherwise ParseData drops that card type and tries the next
 * candidate. Most errors are caught where they occur and written by LogException to Trace and to
 * the Log text.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Text.RegularExpressions;

using Newtonsoft.Json;

namespace Sytaria.IDCheck
{
    /// <summary>
    /// Parsed values are kept in the instance's public properties and are not cleared between
    /// attempts or between ParseData calls, so values set by an attempt that later fails stay in
    /// place and can block the fill-if-empty logic in SetFieldValue on the next attempt.
    /// </summary>
    class Sytaria2DPDF417Parser : ISytariaIDParser

    {
        #region Properties

        /// <summary>
        /// Cache for the FullName getter; once filled, it is returned as is, so later changes to
        /// FirstName, MiddleName or LastName do not show in FullName unless it is reset to null or
        /// empty.
        /// </summary>
        private string fullName;
        private string givenName;

        /// <summary>
        /// Card types still to be tried, each mapped to the prefixes GetCardType matches against.
        /// It is filled from Cards on the first ParseData call only, and ParseData removes entries
        /// from it, so a type removed in one call is not tried again by later calls on the same
        /// instance.
        /// </summary>
        public Dictionary<CardTypes, List<string>> unProcessedCards;

        /// <summary>
        /// When nothing has been cached or set, the getter joins the name parts with single spaces,
        /// skipping empty ones. MiddleName is added only when FirstName is non-empty: First "JOHN",
        /// Middle "Q", Last "DOE" gives "JOHN Q DOE", but First empty, Middle "Q", Last "DOE" gives
        /// just "DOE". SetFieldValues can also set this property directly with the raw DAA text.
        /// </summary>
        public string FullName
        {
            get
            {
                if (string.IsNullOrEmpty(fullName))
                {
                    fullName = FirstName;

                    if (!string.IsNullOrEmpty(MiddleName) && !string.IsNullOrEmpty(fullName))
                        fullName += " " + MiddleName;

                    if (!string.IsNullOrEmpty(LastName))
                    {
                        if (!string.IsNullOrEmpty(fullName))
                        {
                            fullName += " " + LastName;
                        }
                        else
                            fullName += LastName;
                    }
                }

                return fullName;
            }
            set
            {
                fullName = value;
            }
        }

        public string FirstName { get; set; }
        public string MiddleName { get; set; }
        public string LastName { get; set; }

        /// <summary>
        /// Built fresh on every read from the trimmed FirstName and LastName, with no middle name
        /// and no caching. For example, " JOHN " and "DOE " give "JOHN DOE", and only a last name
        /// gives that name alone with no leading space.
        /// </summary>
        public string FirstNameLastName
        {
            get
            {
                StringBuilder sbFullName = new StringBuilder();

                if (!string.IsNullOrEmpty(FirstName))
                    sbFullName.Append(FirstName.Trim());

                if (!string.IsNullOrEmpty(LastName))
                {
                    if (sbFullName.Length > 0)
                        sbFullName.Append(" ");

                    sbFullName.Append(LastName.Trim());
                }

                return sbFullName.ToString();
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

        /// <summary>
        /// Returns the text gathered by LogException and AreRequiredFieldsParsed. A successful
        /// required-field check clears it and leaves only the success line, so after a good parse
        /// the earlier error entries are gone.
        /// </summary>
        public string Log
        {
            get
            {
                if (_mStrbLog.Length > 0)
                    return _mStrbLog.ToString();

                return string.Empty;
            }
        }

        public CardTypes CardType { get; set; }

        /// <summary>
        /// Holds the raw DCT text on driver licenses. SetFieldValues writes it through reflection
        /// after SetFieldValue has tried to split it into FirstName and MiddleName.
        /// </summary>
        public string GivenName { get; set; }

        /// <summary>
        /// Names of the control and punctuation codes listed in HexCodes; only NewLine and
        /// GroupSeparator are used by the parser setup below.
        /// </summary>
        enum HexCode
        {
            NewLine,
            Substitute,
            GroupSeparator,
            FileSeparator,
            RecordSeparator,
            UnitSeparator,
            DoubleQuotes,
            Asterisk,
            Colon
        }

        /// <summary>
        /// Each code maps to its hex text in lower and upper case, so both spellings pass through
        /// Hex2Ascii to the same character. GetTokens then lists that character twice, which
        /// SplitAndGetParts handles by replacing the duplicate with itself.
        /// </summary>
        readonly Dictionary<HexCode, List<string>> HexCodes = new Dictionary<HexCode, List<string>>()
        {
            {HexCode.NewLine, new List<string>(){"0a","0A"}},
            {HexCode.Substitute, new List<string>(){"1a","1A"}},
            {HexCode.GroupSeparator, new List<string>(){"1d","1D"}},
            {HexCode.FileSeparator, new List<string>(){"1c","1C"}},
            {HexCode.RecordSeparator, new List<string>(){"1e","1E"}},
            {HexCode.UnitSeparator, new List<string>(){"1f","1F"}},
            {HexCode.DoubleQuotes, new List<string>(){"22"}},
            {HexCode.Asterisk, new List<string>(){"2a","2A"}},
            {HexCode.Colon, new List<string>(){"3a","3A"}},
        };

        /// <summary>
        /// Builds a new dictionary on every read, so ParseData's copy in unProcessedCards can
        /// shrink without affecting later reads here. Entry order matters: GetCardType walks it in
        /// insertion order, so data starting with "@" is tried as DriverLicense before
        /// DriverLicense_Format2. Unknown has no prefixes and is never matched.
        /// </summary>
        Dictionary<CardTypes, List<string>> Cards
        {
            get
            {
                return new Dictionary<CardTypes, List<string>>()
                {
                    {CardTypes.Unknown, null},
                    {CardTypes.DriverLicense, new List<string>(){"@"} },
                    {CardTypes.DriverLicense_Format2, new List<string>(){"@"} },
                    {CardTypes.PDF417_ITS, new List<string>(){ "ITS","IST"} },
                    {CardTypes.PDF417_STI, new List<string>(){ "STI" } }
                };
            }
        }

        /// <summary>
        /// Used by LogException to find the first stack frame that belongs to this assembly.
        /// </summary>
        private Assembly ASM
        {
            get
            {
                return Assembly.GetExecutingAssembly();
            }
        }

        #endregion Properties

        /// <summary>
        /// Separators used to split one part into several. Hex tokens are turned into characters by
        /// GetTokens. TrimNeeded trims each resulting piece, and a null value there counts as
        /// false.
        /// </summary>
        private class TokenInfo
        {
            public List<string> HexTokens { get; set; }
            public List<string> AsciiTokens { get; set; }
            public bool? TrimNeeded { get; set; }
        }


        /// <summary>
        /// A substring window: StartIndex defaults to 0 and clamps to it when negative, and a null,
        /// non-positive or out-of-range Length means "to the end". GetDatePartValue reads the same
        /// properties, but there a null or negative value yields no number.
        /// </summary>
        private class TrackInfo
        {
            public int? StartIndex { get; set; }
            public int? Length { get; set; }
        }

        /// <summary>
        /// Adds marker-based cutting for GetPart: the text after the StartsWith marker, up to the
        /// first EndsWith marker that follows a space or line break. The index window is applied to
        /// that result afterwards.
        /// </summary>
        private class RegionInfo : TrackInfo
        {
            public string StartsWith { get; set; }
            public string EndsWith { get; set; }
        }
        /// <summary>
        /// One step of the cutting recipe that GetParts runs in this order: pick PartIndex when
        /// there are several parts, filter by StartsWith prefixes or split by Tokens, cut with
        /// Region, then recurse into SubPartInfo.
        /// </summary>
        private class PartInfo
        {
            public TokenInfo Tokens { get; set; }
            public List<string> StartsWith { get; set; }
            public int? PartIndex { get; set; }
            public RegionInfo Region { get; set; }
            public PartInfo SubPartInfo { get; set; }
        }

        /// <summary>
        /// Positions of day, month and year inside a compact date string. GetDateFieldValue tries
        /// the options in list order and needs all three TrackInfo values to be set on each option.
        /// </summary>
        private class FormatOption
        {
            public int OptionIndex { get; set; }
            public TrackInfo DatePartInfo { get; set; }
            public TrackInfo MonthPartInfo { get; set; }
            public TrackInfo YearPartInfo { get; set; }
        }
        private enum DatePart
        {
            Date,
            Month,
            Year
        }
        /// <summary>
        /// Cleaning and conversion rules for a field. AllowSpace, AllowSpecialChars and
        /// SpecialCharsAllowed feed the per-character regex in IsValidFieldValue.
        /// IgnoreLeadingChars and IgnoreTrailingChars are trimmed after filtering, and Format and
        /// FormatOptions drive date parsing.
        /// </summary>
        private class TypeInfo
        {
            public string Format { get; set; }
            public bool? AllowSpace { get; set; }
            public bool? AllowSpecialChars { get; set; }
            public List<string> SpecialCharsAllowed { get; set; }
            public List<char> IgnoreLeadingChars { get; set; }
            public List<char> IgnoreTrailingChars { get; set; }
            public List<FormatOption> FormatOptions { get; set; }
        }

        /// <summary>
        /// Each member must match a public property name exactly, because SetFieldValues and
        /// AreRequiredFieldsParsed find properties with Enum.TryParse and string comparison.
        /// FirstNameLastName matches a read-only property and is not used in any field list in this
        /// file.
        /// </summary>
        private enum FieldName
        {
            FullName,
            GivenName,

            FirstName,
            MiddleName,
            LastName,
            FirstNameLastName,

            DateOfBirth,

            IssueDate,
            ExpirationDate,

            Gender,

            EyeColor,
            HairColor,
            Height,
            Weight,

            Address1,
            Address2,
            City,
            State,
            Zipcode,
            Country,

            LicenseNumber,
            DocumentDiscriminator,
            InventoryControlNumber,
            IssuerIdentificationNumber,
            Class,
            Restrictions,
            Endorsements,

            SocialSecurityNumber,

            CreditCardNumber,

            EmployeeID
        }
        /// <summary>
        /// Selects the conversion in GetValue and the default TypeInfo in ParsePDF417Card; 'any',
        /// like String, falls to the string branch in both switches.
        /// </summary>
        private enum FieldType
        {
            any,
            Number,
            Float,
            String,
            Date
        }

        /// <summary>
        /// One field to pull from the card. A null TypeInfo is filled from the parser's per-type
        /// default inside ParsePDF417Card, which mutates this object, so each field list is built
        /// fresh by InitPDF417Parser per attempt.
        /// </summary>
        private class FieldInfo
        {
            public FieldName Name { get; set; }
            public FieldType Type { get; set; }
            public TypeInfo TypeInfo { get; set; }
            public PartInfo PartInfo { get; set; }
            public List<string> IgnoreFieldValues { get; set; }
        }

        /// <summary>
        /// A cut shared by several fields. Its result replaces the part list that the named fields,
        /// and any fields processed after them, start from.
        /// </summary>
        private class CommonPartInfo
        {
            public List<FieldName> FieldNames { get; set; }
            public PartInfo PartInfo { get; set; }
        }

        /// <summary>
        /// Complete recipe for one card type, built by InitPDF417Parser and consumed by
        /// ParsePDF417Card. Type defaults left null mean fields of that type without their own
        /// TypeInfo get none, and GetDateFieldValue then returns null for dates.
        /// </summary>
        private class ParserInfo
        {
            public CardTypes CardType { get; set; }
            public string RawData { get; set; }
            public string HexData { get; set; }
            public List<string> StartsWith { get; set; }
            public List<FieldInfo> Fields { get; set; }
            public PartInfo RootPart { get; set; }
            public List<CommonPartInfo> CommonParts { get; set; }
            public TypeInfo NumberTypeInfo { get; set; }
            public TypeInfo FloatTypeInfo { get; set; }
            public TypeInfo DateTypeInfo { get; set; }
            public TypeInfo StringTypeInfo { get; set; }
            public List<string> IgnoreFieldValues { get; set; }
            public List<FieldName> RequiredFields { get; set; }
        }

        #region Methods

        /// <summary>
        /// Tries card types one after another until one yields the required fields. rawData must
        /// not be null, since GetCardType calls StartsWith on it. The recursion ends because each
        /// failed attempt removes one type from unProcessedCards, so GetCardType eventually finds
        /// no match and returns Unknown. For "@..." data, DriverLicense is tried first, then
        /// DriverLicense_Format2.
        /// </summary>
        public bool ParseData(string rawData)
        {
            bool blnIsParsed = false;

            unProcessedCards = unProcessedCards ?? Cards;

            CardType = GetCardType(rawData);

            if (CardType != CardTypes.Unknown)
            {
                blnIsParsed = ParsePDF417Card(rawData, CardType);

                if (!blnIsParsed)
                {
                    // Removing the failed type before recursing is what moves GetCardType on to
                    // the next candidate; without it the same type would be chosen again and the
                    // recursion would not end.
                    unProcessedCards.Remove(CardType);

                    blnIsParsed = ParseData(rawData);
                }
            }

            return blnIsParsed;
        }

        /// <summary>
        /// Runs one card type's recipe over rawData and returns true only when the required fields
        /// end up set on the instance. Any exception thrown along the way is logged with the card
        /// type and turns into false, leaving whatever properties were already set.
        /// </summary>
        public bool ParsePDF417Card(string rawData, CardTypes cardType)
        {
            string strErrorInfo = string.Format("Error while parsing {0} card", cardType);
            bool blnAreRequiredFieldsParsed = false;

            try
            {
                ParserInfo parserInfo = InitPDF417Parser(rawData, cardType);

                if (parserInfo != null)
                {
                    Dictionary<List<FieldName>, List<string>> commonParts = new Dictionary<List<FieldName>, List<string>>();
                    Dictionary<FieldName, object> fields = new Dictionary<FieldName, object>();

                    List<string> rootParts = new List<string>();

                    // A single-element list holding the whole text, used as the fallback part list
                    // whenever a cut yields nothing.
                    List<string> rootPart = new List<string>() { parserInfo.RawData };

                    // Identify Root Part
                    PartInfo oRootPartInfo = parserInfo.RootPart;

                    List<string> ignoreValues = new List<string>();
                    if (parserInfo.IgnoreFieldValues?.Count > 0)
                        ignoreValues.AddRange(parserInfo.IgnoreFieldValues);

                    // The root cut splits the raw text into the working parts, for example into
                    // lines for DriverLicense. If it yields null or empty, the whole text is used
                    // as one part.
                    if (oRootPartInfo != null)
                        rootParts = GetParts(rootPart, oRootPartInfo);

                    if (!(rootParts?.Count > 0))
                        rootParts = rootPart;

                    // Shared cuts are worked out once, before any field, from the root parts. A
                    // shared cut that yields nothing is left out, so its fields fall back to the
                    // current part list.
                    if (parserInfo.CommonParts?.Count > 0)
                    {
                        parserInfo.CommonParts.ForEach(commonPart =>
                        {
                            PartInfo commonPartInfo = commonPart.PartInfo;

                            if (commonPartInfo != null)
                            {
                                List<string> parts = GetParts(rootParts, commonPartInfo);

                                if (parts?.Count > 0)
                                    commonParts.Add(commonPart.FieldNames, parts);
                            }
                        });
                    }

                    if (parserInfo.Fields?.Count > 0)
                    {
                        parserInfo.Fields.ForEach(field =>
                        {
                            // rootParts is captured by the lambda and reassigned here, so once a
                            // field listed in a shared cut switches to that cut's parts, every
                            // later field in the list also starts from them. On PDF417_ITS,
                            // EmployeeID comes first and still sees the quote-split root parts,
                            // while FirstName and LastName see the '*'-split parts.
                            if (commonParts?.Count > 0)
                            {
                                foreach (List<FieldName> fieldNames in commonParts.Keys)
                                {
                                    if (fieldNames.Contains(field.Name))
                                    {
                                        List<string> parts = commonParts[fieldNames];

                                        if (parts?.Count > 0)
                                            rootParts = parts;
                                    }
                                }
                            }

                            if (!(rootParts?.Count > 0))
                                rootParts = rootPart;

                            // Fields without their own TypeInfo take the recipe's default for
                            // their type. Number, Float and Date fall back to a null default when
                            // the recipe sets none, and every other type uses StringTypeInfo.
                            if (field.TypeInfo == null)
                            {
                                switch (field.Type)
                                {
                                    case FieldType.Number:
                                        field.TypeInfo = parserInfo.NumberTypeInfo;
                                        break;
                                    case FieldType.Float:
                                        field.TypeInfo = parserInfo.FloatTypeInfo;
                                        break;
                                    case FieldType.Date:
                                        field.TypeInfo = parserInfo.DateTypeInfo;
                                        break;
                                    default:
                                        field.TypeInfo = parserInfo.StringTypeInfo;
                                        break;
                                }
                            }

                            // Only non-null values are collected. Field names must be unique
                            // within a recipe, because Dictionary.Add throws on a duplicate and
                            // the outer catch would then end the whole attempt.
                            var fieldValue = GetFieldValue(rootParts, field, ignoreValues);

                            if (fieldValue != null)
                                fields.Add(field.Name, fieldValue);
                        });
                    }

                    // When no field produced a value, nothing is written and the method returns
                    // false without checking the required fields.
                    if (fields?.Count > 0)
                    {
                        SetFieldValues(fields);

                        blnAreRequiredFieldsParsed = AreRequiredFieldsParsed(parserInfo.RequiredFields);
                    }
                }
            }
            catch (Exception ex)
            {
                LogException(strErrorInfo, ex);
            }

            return blnAreRequiredFieldsParsed;
        }

        /// <summary>
        /// Tries three fixed eight-character layouts in turn: MMddyyyy, yyyyMMdd, then ddMMyyyy.
        /// Each failure is written to Trace, and null is returned if all three fail. For
        /// "20250131", the first try reads month 20 and throws, and the second gives 31 January
        /// 2025.
        /// </summary>
        private DateTime? GetDate(string rawData)
        {
            DateTime? dtDate = null;
            try
            {
                dtDate = new DateTime(Convert.ToInt32(rawData.Substring(4, 4)), Convert.ToInt32(rawData.Substring(0, 2)), Convert.ToInt32(rawData.Substring(2, 2)));

                return dtDate;
            }
            catch (Exception ex)
            {
                Trace.WriteLine(string.Format("{0}: {1}{2}{3}", ex.GetType(), ex.Message, Environment.NewLine, ex.StackTrace));
            }

            try
            {
                dtDate = new DateTime(Convert.ToInt32(rawData.Substring(0, 4)), Convert.ToInt32(rawData.Substring(4, 2)), Convert.ToInt32(rawData.Substring(6, 2)));

                return dtDate;
            }
            catch (Exception ex)
            {
                Trace.WriteLine(string.Format("{0}: {1}{2}{3}", ex.GetType(), ex.Message, Environment.NewLine, ex.StackTrace));
            }

            try
            {
                dtDate = new DateTime(Convert.ToInt32(rawData.Substring(4, 4)), Convert.ToInt32(rawData.Substring(2, 2)), Convert.ToInt32(rawData.Substring(0, 2)));

                return dtDate;
            }
            catch (Exception ex)
            {
                Trace.WriteLine(string.Format("{0}: {1}{2}{3}", ex.GetType(), ex.Message, Environment.NewLine, ex.StackTrace));
            }

            return dtDate;
        }

        /// <summary>
        /// True for non-empty text whose first character is "@", the same prefix Cards lists for
        /// both driver license types.
        /// </summary>
        private bool IsDrivingLicense(string rawData)
        {
            return !string.IsNullOrEmpty(rawData) && rawData.StartsWith("@");
        }

        private void LogException(Exception ex)
        {
            LogException(ex.Message, ex);
        }
        /// <summary>
        /// Names the first method on the exception's stack trace that belongs to this assembly,
        /// then writes one message to both Log and Trace. The message holds that method name, an
        /// optional "Error Info:" line, the exception type and message, and the stack trace.
        /// </summary>
        private void LogException(string errorInfo, Exception ex)
        {
            string strMethodName = new StackTrace(ex).GetFrames()
                .Select(f => { return f.GetMethod(); })
                .First(m => m.Module.Assembly.Equals(ASM))
                .Name;

            string strMessage = string.Format("MethodName:{0}{1}{2}{3}: {4}{5}{6}",
                                                strMethodName,
                                                Environment.NewLine,
                                                (errorInfo?.Length > 0 ? "Error Info:" + errorInfo+ Environment.NewLine: ""),
                                                ex.GetType(),
                                                ex.Message,
                                                Environment.NewLine,
                                                ex.StackTrace);

            _mStrbLog.AppendLine(strMessage);

            Trace.WriteLine(strMessage);
        }

        /// <summary>
        /// Returns a line break, "Parameters: " and the JSON form of the list as passed in. Every
        /// helper builds this eagerly so that its error log can show the inputs.
        /// </summary>
        private string ComposeErrorInfo(List<object> parameters)
        {
            Dictionary<string, object> _parameters = new Dictionary<string, object>();

            if (parameters?.Count > 0)
            {
                parameters.ForEach(param=> {
                    if (param != null && !_parameters.ContainsKey(param.GetType().Name))
                        _parameters.Add(param.GetType().Name, param);
                });
            }

            return Environment.NewLine + "Parameters: " + JsonConvert.SerializeObject(parameters); 
        }

        /// <summary>
        /// Returns the first remaining card type in dictionary order with a prefix that data starts
        /// with, ignoring case, so "its..." and "IST..." both give PDF417_ITS. It returns Unknown
        /// when none match, including after every matching type has been removed.
        /// </summary>
        public CardTypes GetCardType(string data)
        {
            foreach (KeyValuePair<CardTypes, List<string>> card in unProcessedCards)
            {
                if (card.Value?.Count > 0 && card.Value != null)
                {
                    foreach (string startsWith in card.Value)
                    {
                        if (data.StartsWith(startsWith, StringComparison.OrdinalIgnoreCase))
                            return card.Key;
                    }
                }
            }

            return CardTypes.Unknown;
        }

        /// <summary>
        /// Builds the recipe for one card type. The cases differ in how they cut the text:
        /// DriverLicense splits lines and matches three-letter prefixes, DriverLicense_Format2 cuts
        /// between markers in the unsplit text, PDF417_ITS splits on quotes then '*', and
        /// PDF417_STI splits on the group separator and picks by position. For Unknown or any other
        /// type, only the required fields and StartsWith are set.
        /// </summary>
        private ParserInfo InitPDF417Parser(string data, CardTypes cardType)
        {
            PartInfo rootPartInfo = null;
            List<CommonPartInfo> commonPartInfos = null;

            TypeInfo numberTypeInfo = null;
            TypeInfo floatTypeInfo = null;
            TypeInfo dateTypeInfo = null;
            TypeInfo stringTypeInfo = null;

            // The same three fields are required for every card type. On driver licenses,
            // EmployeeID is only filled by copying LicenseNumber in SetFieldValue, so a license
            // without DAQ never counts as parsed.
            List<FieldName> requiredFields = new List<FieldName>(){
                FieldName.FirstName,
                FieldName.LastName,
                FieldName.EmployeeID
            };

            List<FieldInfo> fields = null;

            List<string> ignoreFieldValues = null;

            // Trimmed from the start of cleaned employee IDs. For example, "SC0042" becomes "42",
            // and "00123" becomes "123".
            List<char> charsToIgnore = new List<char>() { 'S', 's', 'C', 'c', ' ', '0' };

            List<string> newLineHexCodes = HexCodes[HexCode.NewLine];
            List<string> groupSeparatorHexCodes = HexCodes[HexCode.GroupSeparator];

            List<string> cardStartsWith = Cards[cardType];

            switch (cardType)
            {
                // The root cut splits on line feeds and trims each line, so every line such as
                // "DAQ123-456" becomes its own part. Each field then keeps the lines starting with
                // its prefix and drops the first three characters.
                case CardTypes.DriverLicense:

                    rootPartInfo = new PartInfo() { Tokens = new TokenInfo() { HexTokens = newLineHexCodes, TrimNeeded = true } };

                    stringTypeInfo = new TypeInfo() { AllowSpace = true };

                    // DriverLicense and DriverLicense_Format2 use the same date setup. Text in the
                    // slash format parses directly; compact text like "01312025" goes through the
                    // options, and option 1 gives 31 January. "20250131" fails option 1 (month 20)
                    // and succeeds with option 2.
                    dateTypeInfo = new TypeInfo()
                    {
                        Format = "MM/dd/yyyy",
                        FormatOptions = new List<FormatOption>() {
                            new FormatOption()
                            {
                                OptionIndex=1,
                                MonthPartInfo = new TrackInfo(){ StartIndex = 0, Length = 2 },
                                DatePartInfo = new TrackInfo(){ StartIndex = 2, Length = 2 },
                                YearPartInfo = new TrackInfo(){ StartIndex = 4, Length = 4 }
                            },
                            new FormatOption()
                            {
                                OptionIndex=2,
                                YearPartInfo = new TrackInfo(){ StartIndex = 0, Length = 4 },
                                MonthPartInfo = new TrackInfo(){ StartIndex = 4, Length = 2 },
                                DatePartInfo = new TrackInfo(){ StartIndex = 6, Length = 2 }
                            },
                            new FormatOption()
                            {
                                OptionIndex=3,
                                DatePartInfo = new TrackInfo(){ StartIndex = 0, Length = 2 },
                                MonthPartInfo = new TrackInfo(){ StartIndex = 2, Length = 2 },
                                YearPartInfo = new TrackInfo(){ StartIndex = 4, Length = 4 }
                            },
                            new FormatOption()
                            {
                                OptionIndex=4,
                                YearPartInfo = new TrackInfo(){ StartIndex = 0, Length = 4 },
                                DatePartInfo = new TrackInfo(){ StartIndex = 4, Length = 2 },
                                MonthPartInfo = new TrackInfo(){ StartIndex = 6, Length = 2 }
                            }
                        }
                    };

                    // LastName accepts DCS or DAB lines. If both are present, they are joined with
                    // a line feed, for example "DCSDOE\nDABDOE"; the region start of 3 then gives
                    // "DOE\nDABDOE", and GetValidData stops at the line feed and keeps "DOE".
                    fields = new List<FieldInfo>()
                    {
                        new FieldInfo()
                        {
                            Name=FieldName.FullName,
                            Type = FieldType.String,
                            TypeInfo = new TypeInfo() { AllowSpecialChars = true, SpecialCharsAllowed=new List<string>(){ "," } },
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAA"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.SocialSecurityNumber,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DBK"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.ExpirationDate,
                            Type = FieldType.Date,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DBA"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.FirstName,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAC"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.GivenName,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DCT"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.MiddleName,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAD"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.LastName,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DCS","DAB"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.IssueDate,
                            Type = FieldType.Date,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DBD"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.DateOfBirth,
                            Type = FieldType.Date,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DBB"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Gender,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DBC"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.EyeColor,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAY"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.HairColor,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAZ"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Weight,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAW"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Height,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAU"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Address1,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAG"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.City,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAI"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.State,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAJ"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Zipcode,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAK"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.LicenseNumber,
                            Type = FieldType.String,
                            TypeInfo = new TypeInfo() { AllowSpace=true, AllowSpecialChars = true, SpecialCharsAllowed=new List<string>(){"-"} },
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAQ"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Country,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DCG"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Address2,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAH"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.InventoryControlNumber,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DCK"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Class,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAR"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Restrictions,
                            Type = FieldType.String,
                            PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAS"}, Region = new RegionInfo() { StartIndex = 3 } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Endorsements,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAT"}, Region = new RegionInfo() { StartIndex = 3 } }
                        }
                    };

                    // A field whose converted value equals "NONE" exactly, case-sensitive, is
                    // dropped, for example a DAS line reading "NONE".
                    ignoreFieldValues = new List<string>(){ "NONE" };

                    break;

                // The root PartInfo is empty, so the whole raw text stays one part. Each field is
                // cut by GetPart between its marker and the next "D" that follows a space or line
                // break. For "...\nDAQ123-456\nDABSMITH", LicenseNumber gets "123-456".
                case CardTypes.DriverLicense_Format2:

                    rootPartInfo = new PartInfo();

                    stringTypeInfo = new TypeInfo() { AllowSpace = true };

                    dateTypeInfo = new TypeInfo()
                    {
                        Format = "MM/dd/yyyy",
                        FormatOptions = new List<FormatOption>(){
                            new FormatOption()
                            {
                                OptionIndex=1,
                                MonthPartInfo = new TrackInfo(){ StartIndex = 0, Length = 2 },
                                DatePartInfo = new TrackInfo(){ StartIndex = 2, Length = 2 },
                                YearPartInfo = new TrackInfo(){ StartIndex = 4, Length = 4 }
                            },
                            new FormatOption()
                            {
                                OptionIndex=2,
                                YearPartInfo = new TrackInfo(){ StartIndex = 0, Length = 4 },
                                MonthPartInfo = new TrackInfo(){ StartIndex = 4, Length = 2 },
                                DatePartInfo = new TrackInfo(){ StartIndex = 6, Length = 2 }
                            },
                            new FormatOption()
                            {
                                OptionIndex=3,
                                DatePartInfo = new TrackInfo(){ StartIndex = 0, Length = 2 },
                                MonthPartInfo = new TrackInfo(){ StartIndex = 2, Length = 2 },
                                YearPartInfo = new TrackInfo(){ StartIndex = 4, Length = 4 }
                            },
                            new FormatOption()
                            {
                                OptionIndex=4,
                                YearPartInfo = new TrackInfo(){ StartIndex = 0, Length = 4 },
                                DatePartInfo = new TrackInfo(){ StartIndex = 4, Length = 2 },
                                MonthPartInfo = new TrackInfo(){ StartIndex = 6, Length = 2 }
                            }
                        }
                    };

                    fields = new List<FieldInfo>()
                    {
                        new FieldInfo()
                        {
                            // GetParts applies a StartsWith filter only when there are two or more
                            // parts, and makes the result null otherwise. Here, with the single
                            // unsplit part, that branch runs before the Region cut is reached.
                            Name=FieldName.FullName,
                            Type = FieldType.String,
                            TypeInfo = new TypeInfo() { AllowSpecialChars = true, SpecialCharsAllowed=new List<string>(){ "," } },
                             PartInfo = new PartInfo() { StartsWith = new List<string>(){"DAA"}, Region = new RegionInfo() { StartsWith = "DAA" ,EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.SocialSecurityNumber,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DBK" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.ExpirationDate,
                            Type = FieldType.Date,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DBA" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.FirstName,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DAC" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.GivenName,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DCT" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.MiddleName,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DAD" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.LastName,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DAB" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.IssueDate,
                            Type = FieldType.Date,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DBD" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.DateOfBirth,
                            Type = FieldType.Date,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DBB" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Gender,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DBC" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.EyeColor,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DAY" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.HairColor,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DAZ", EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Weight,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DAW" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Height,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DAU" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Address1,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DAG" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.City,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DAI" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.State,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DAJ" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Zipcode,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DAK" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.LicenseNumber,
                            Type = FieldType.String,
                            TypeInfo = new TypeInfo() { AllowSpace=true, AllowSpecialChars = true, SpecialCharsAllowed=new List<string>(){"-"} },
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DAQ" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Country,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DCG" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Address2,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DAH" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.InventoryControlNumber,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DCK" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Class,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DAR" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Restrictions,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DAS" , EndsWith= "D" } }
                        },
                        new FieldInfo()
                        {
                            Name=FieldName.Endorsements,
                            Type = FieldType.String,
                          PartInfo = new PartInfo() { Region = new RegionInfo() { StartsWith = "DAT" , EndsWith= "D" } }
                        }
                    };

                    ignoreFieldValues = new List<string>() { "NONE" };

                    break;

                // Splits the raw text on double quotes with trimming. EmployeeID takes piece 0 and
                // keeps its digits, so a piece such as "ITS00123" becomes 123 as a Number and is
                // later stored as the string "123".
                case CardTypes.PDF417_ITS:
                    rootPartInfo = new PartInfo()
                    {
                        Tokens =new TokenInfo() { AsciiTokens= new List<string>() { "\"" },TrimNeeded=true }
                    };

                    stringTypeInfo = new TypeInfo() { AllowSpace = true };

                    // Piece 2 of the quote split is split again on '*'. For "JOHN*DOE:XYZ" this
                    // gives ["JOHN", "DOE:XYZ"], which FirstName (index 0) and LastName (index 1)
                    // then read.
                    commonPartInfos = new List<CommonPartInfo>()
                    {
                        new CommonPartInfo()
                        {
                            FieldNames= new List<FieldName>(){FieldName.FirstName,FieldName.LastName},
                            PartInfo= new PartInfo(){PartIndex=2, SubPartInfo= new PartInfo() { Tokens =new TokenInfo(){ AsciiTokens= new List<string>() { "*" },TrimNeeded=true } } }
                        }
                    };

                    // LastName cuts its piece again on ':' and on the character from the hex
                    // tokens, keeping the first piece, so "DOE:XYZ" gives "DOE". FirstName's
                    // PartIndex 0 picks "JOHN" from the shared '*' split.
                    fields = new List<FieldInfo>()
                    {
                        new FieldInfo()
                        { Name=FieldName.EmployeeID, Type = FieldType.Number, TypeInfo= new TypeInfo(){ AllowSpace=false, IgnoreLeadingChars=charsToIgnore},PartInfo= new PartInfo() { PartIndex=0 } },

                        new FieldInfo()
                        { Name = FieldName.FirstName, Type = FieldType.String, PartInfo = new PartInfo() { PartIndex = 0 } },

                        new FieldInfo()
                        { Name = FieldName.LastName, Type = FieldType.String, PartInfo = new PartInfo() { PartIndex=1, SubPartInfo=new PartInfo() {Tokens =new TokenInfo() { AsciiTokens = new List<string>{ ":" }, HexTokens=new List<string>() { "c5","C5" },TrimNeeded=true }, PartIndex=0 } } },
                    };
                    break;

                // Splits on the group separator and picks fields by position: 3 is EmployeeID, 4
                // is FirstName and 5 is LastName. Because SplitString drops empty entries, an
                // empty field between two separators moves every later field one position forward.
                case CardTypes.PDF417_STI:
                    rootPartInfo = new PartInfo()
                    {
                        Tokens = new TokenInfo() { HexTokens = groupSeparatorHexCodes, TrimNeeded = true }
                    };

                    stringTypeInfo = new TypeInfo() { AllowSpace = true };

                    fields = new List<FieldInfo>()
                    {
                        new FieldInfo()
                        { Name=FieldName.EmployeeID, Type = FieldType.String, TypeInfo= new TypeInfo(){ AllowSpace=true, IgnoreLeadingChars=charsToIgnore},PartInfo= new PartInfo() { PartIndex=3 } },

                        new FieldInfo()
                        { Name = FieldName.FirstName, Type = FieldType.String, PartInfo = new PartInfo() { PartIndex = 4 } },

                        new FieldInfo()
                        { Name = FieldName.LastName, Type = FieldType.String, PartInfo = new PartInfo() { PartIndex = 5 } },
                     };

                    break;
            }

            // CardType, StartsWith and HexData are carried but not read by ParsePDF417Card; the
            // other members drive the parse.
            ParserInfo parserInfo = new ParserInfo()
            {
                CardType = cardType,

                RawData = data,
                StartsWith = cardStartsWith,

                RootPart = rootPartInfo,

                CommonParts = commonPartInfos,

                NumberTypeInfo = numberTypeInfo,
                FloatTypeInfo = floatTypeInfo,
                DateTypeInfo = dateTypeInfo,
                StringTypeInfo = stringTypeInfo,

                Fields = fields,

                IgnoreFieldValues = ignoreFieldValues,

                RequiredFields = requiredFields
            };

            return parserInfo;
        }
        /// <summary>
        /// Empty pieces are dropped by default, so "a,,b" split on "," gives ["a", "b"]. This
        /// affects how PartIndex values count positions.
        /// </summary>
        private List<string> SplitString(string data, string separator, bool removeEmptyEntries = true)
        {
            string[] splits = data.Split(new string[] { separator }, removeEmptyEntries ? StringSplitOptions.RemoveEmptyEntries : StringSplitOptions.None);

            if (splits == null)
                return null;

            return splits.ToList();
        }

        /// <summary>
        /// When one list is null, the other is returned as the same object; otherwise a new list
        /// holds first's items followed by second's.
        /// </summary>
        public List<T> CombineList<T>(List<T> first, List<T> second)
        {
            if (first == null)
            {
                return second;
            }
            else if (second == null)
            {
                return first;
            }
            return first.Concat(second).ToList();
        }

        /// <summary>
        /// False for null or empty text. Char.IsNumber accepts any Unicode numeric character, not
        /// only 0 to 9.
        /// </summary>
        private bool IsNumeric(string val)
        {
            if (string.IsNullOrEmpty(val))
                return false;

            foreach (var item in val)
                if (!Char.IsNumber(item))
                    return false;

            return true;
        }

        /// <summary>
        /// Null or negative means "not set"; zero is valid.
        /// </summary>
        private bool IsValidNumber(int? num)
        {
            return !(num == null || num < 0);
        }

        /// <summary>
        /// Accepts only an exact string or List&lt;string&gt;; anything else, including null,
        /// throws, and each caller's catch turns that into a logged failure.
        /// </summary>
        private bool IsValidData(object data)
        {
            if (data != null)
                if (data.GetType().Equals(typeof(string)) || data.GetType().Equals(typeof(List<string>)))
                    return true;

            throw new Exception("Invalid Data");
        }

        /// <summary>
        /// Turns each character into uppercase hex, padded to at least two digits. StringBuilder is
        /// not enumerable, so string.Join receives it as a single object and no separator is
        /// inserted: "AB" gives "4142".
        /// </summary>
        private string Ascii2Hex(string data)
        {
            string errorInfo = ComposeErrorInfo(new List<object>() { data});

            StringBuilder strbHex = new StringBuilder();

            try
            {
                if (IsValidData(data))
                {
                    foreach (char? chr in data)
                    {
                        string strhex = ((int)chr).ToString("X");

                        if (!string.IsNullOrEmpty(strhex))
                        {
                            if (strhex.Length == 1)
                                strhex = strhex.Insert(0, "0");

                            strbHex.Append(strhex);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LogException(errorInfo, ex);
            }

            return string.Join(" ", strbHex);
        }

        /// <summary>
        /// Reads space-separated hex codes such as "0a" and appends the character for each code.
        /// With numbersOnly, only digit characters are kept. On a code that is not valid hex, the
        /// characters built so far are returned and the error is logged.
        /// </summary>
        private string Hex2Ascii(string data, bool numbersOnly = false)
        {
            string errorInfo = ComposeErrorInfo(new List<object>() { data, numbersOnly });

            StringBuilder strbAscii = new StringBuilder();

            try
            {
                if (IsValidData(data))
                {
                    foreach (string item in data.Split(' '))
                    {
                        string strStringCode = Char.ConvertFromUtf32(Convert.ToInt32(item, 16));

                        if (!string.IsNullOrEmpty(strStringCode))
                        {
                            if (!numbersOnly || (numbersOnly && IsNumeric(strStringCode)))
                            {
                                strbAscii.Append(strStringCode);
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LogException(errorInfo, ex);
            }

            return strbAscii.ToString();
        }

        /// <summary>
        /// Reads a whole number from a substring of data, or null when the start is missing or
        /// negative, the length is missing or longer than data, the text is not an integer, or the
        /// value is negative. A window that runs past the end makes Substring throw; this is logged
        /// and null is returned.
        /// </summary>
        private int? GetDatePartValue(string data, int? startIndex, int? length)
        {
            string errorInfo = ComposeErrorInfo(new List<object>() { data, startIndex, length });

            int? datePart = null;

            try
            {
                if ((startIndex ?? -1) < 0)
                    startIndex = null;

                if ((length ?? -1) > data.Length)
                    length = null;

                if (IsValidNumber(startIndex) && IsValidNumber(length) && int.TryParse(data.Substring(startIndex.Value, length.Value), out int value) && IsValidNumber(value))
                    datePart = value;
            }
            catch (Exception ex)
            {
                LogException(errorInfo, ex);
            }
            return datePart;
        }

        /// <summary>
        /// Without a TypeInfo, no date is produced. Text already in Format, or "MM/dd/yyyy" if none
        /// is set, is parsed directly with the invariant culture. Otherwise the format options are
        /// tried in order until one yields a real calendar date.
        /// </summary>
        private DateTime? GetDateFieldValue(string data, TypeInfo typeInfo = null)
        {
            string errorInfo = ComposeErrorInfo(new List<object>() { data, typeInfo });
            DateTime? value = null;
            try
            {
                if (typeInfo != null)
                {
                    string format = typeInfo.Format ?? "MM/dd/yyyy";

                    if (DateTime.TryParseExact(data, format, CultureInfo.InvariantCulture, DateTimeStyles.None, out DateTime dt))
                    {
                        value = dt;
                    }
                    else if (typeInfo?.FormatOptions?.Count > 0)
                    {
                        int? month = null, date = null, year = null;

                        // A null MonthPartInfo, DatePartInfo or YearPartInfo on an option throws
                        // here, and the outer catch then stops the search for all remaining
                        // options.
                        foreach (var option in typeInfo?.FormatOptions)
                        {
                            month = GetDatePartValue(data, option.MonthPartInfo.StartIndex, option.MonthPartInfo.Length);
                            date = GetDatePartValue(data, option.DatePartInfo.StartIndex, option.DatePartInfo.Length);
                            year = GetDatePartValue(data, option.YearPartInfo.StartIndex, option.YearPartInfo.Length);

                            if (month != null && date != null && year != null)
                            {
                                try
                                {
                                    // The DateTime constructor throws for impossible values such
                                    // as month 20 or year 0; the empty catch moves on to the next
                                    // option. For "20250131", option 1 reads year 131, month 20
                                    // and day 25 and fails, and option 2 reads 2025, 01, 31 and
                                    // succeeds.
                                    if (DateTime.TryParseExact(new DateTime(year.Value, month.Value, date.Value).ToString(format, CultureInfo.InvariantCulture), format, CultureInfo.InvariantCulture, DateTimeStyles.None, out dt))
                                    {
                                        value = dt;
                                        break;
                                    }
                                }
                                catch (Exception ) { }
                            }
                        }

                    }
                }
            }
            catch (Exception ex)
            {
                LogException(errorInfo, ex);
            }

            return value;
        }

        /// <summary>
        /// Returns null when the cleaned text is empty or not a valid long. The typeInfo argument
        /// plays no part.
        /// </summary>
        private long? GetNumberFieldValue(string data, TypeInfo typeInfo = null)
        {
            string errorInfo = ComposeErrorInfo(new List<object>() { data });
            long? value = null;

            try
            {
                if (long.TryParse(data, out long val))
                {
                    value = val;
                }
            }
            catch (Exception ex)
            {
                LogException(errorInfo, ex);
            }

            return value;
        }

        /// <summary>
        /// Parses with the current culture's number format, so the decimal separator that is
        /// accepted depends on the machine settings.
        /// </summary>
        private float? GetFloatFieldValue(string data, TypeInfo typeInfo = null)
        {
            string errorInfo = ComposeErrorInfo(new List<object>() { data });

            float? value = null;
            try
            {
                if (float.TryParse(data, out float val))
                {
                    value = val;
                }
            }
            catch (Exception ex)
            {
                LogException(errorInfo, ex);
            }

            return value;
        }

        /// <summary>
        /// Characters in specialCharsToEscape get a prefix before they go into the character class
        /// built in IsValidFieldValue. The only characters configured in this file, ',' and '-',
        /// pass through unchanged.
        /// </summary>
        private List<string> EscapingSpecialChars(List<string> specialChars)
        {
            string errorInfo = ComposeErrorInfo(new List<object>() { specialChars });

            List<string> escapingSpecialChars = new List<string>();

            List<string> specialCharsToEscape = new List<string>() { "[", "\\", "^", "$", ".", "|", "?", "*", "+", "(", ")" };

            try
            {
                if (specialChars?.Count > 0)
                {
                    specialChars.ForEach(spChar =>
                    {
                        if (specialCharsToEscape.Contains(spChar))
                        {
                            spChar = @"\\" + spChar;
                        }
                        escapingSpecialChars.Add(spChar);
                    });
                }

            }
            catch (Exception ex)
            {
                LogException(errorInfo, ex);
            }

            return escapingSpecialChars;
        }

        /// <summary>
        /// Checks a string against a character class built from the type: Number allows digits
        /// only, Float allows digits, backslash and '.', and String or Date also allow letters in
        /// either case. A space is added when allowed, then any permitted special characters. Null
        /// or empty input, or any error, gives false. GetValidData calls this on one character at a
        /// time.
        /// </summary>
        private bool IsValidFieldValue(string fieldValue, FieldType? type, TypeInfo typeInfo)
        {
            string errorInfo = ComposeErrorInfo(new List<object>() { fieldValue, type, typeInfo });
            bool isValidFieldValue = false;

            if (fieldValue != null)
            {
                try
                {
                    if (typeInfo == null)
                        typeInfo = new TypeInfo() { AllowSpace = true, AllowSpecialChars = false };

                    FieldType fieldType = type ?? FieldType.String;
                    bool allowSpace = typeInfo?.AllowSpace ?? true;
                    bool allowSpecialChars = typeInfo?.AllowSpecialChars ?? false;

                    string digits = @"0-9";
                    string alphabets = @"a-z";
                    string specialChars = digits + @"\\.";
                    string strRegEx = string.Empty;

                    if (fieldType.Equals(FieldType.Number) || fieldType.Equals(FieldType.Float))
                        alphabets = "";

                    if (fieldType.Equals(FieldType.Number))
                        specialChars = "";

                    strRegEx = digits + alphabets + specialChars;

                    if (allowSpace)
                        strRegEx = strRegEx + " ";

                    // The special characters are appended last, so a configured '-' sits directly
                    // before the closing ']', where the regex engine reads it literally rather
                    // than as a range.
                    if (allowSpecialChars)
                    {
                        List<string> charsAllowed = typeInfo?.SpecialCharsAllowed;
                        if (charsAllowed?.Count > 0)
                        {
                            List<string> escapingSpecialChars = EscapingSpecialChars(charsAllowed);
                            if (escapingSpecialChars?.Count > 0)
                                strRegEx = strRegEx + string.Join("", escapingSpecialChars);
                        }
                    }

                    strRegEx = "^[" + strRegEx + "]+$";

                    Regex regEx = new Regex(strRegEx, RegexOptions.IgnoreCase | RegexOptions.IgnorePatternWhitespace);

                    isValidFieldValue = fieldValue.Length > 0 && regEx.IsMatch(fieldValue);
                }
                catch (Exception ex)
                {
                    LogException(errorInfo, ex);
                }
            }

            return isValidFieldValue;
        }

        /// <summary>
        /// Keeps the first run of valid characters and drops anything before it. For Number,
        /// "ITS00123X" skips "ITS", keeps "00123" and stops at "X". The result is then trimmed and
        /// loses any IgnoreLeadingChars or IgnoreTrailingChars; with charsToIgnore, "00123" becomes
        /// "123".
        /// </summary>
        private string GetValidData(string data, FieldType? type, TypeInfo typeInfo)
        {
            string errorInfo = ComposeErrorInfo(new List<object>() { data, type, typeInfo });
            string validData = null;
            List<string> chars = new List<string>();

            try
            {
                if (IsValidData(data))
                {
                    List<string> dataList = data.ToCharArray().Select(c => c.ToString()).ToList();

                    if (dataList?.Count > 0)
                    {
                        foreach (string chr in dataList)
                        {
                            if (!string.IsNullOrEmpty(chr))
                            {
                                // Stopping at the first invalid character after valid ones is what
                                // cuts off joined extra lines, such as the "\nDAB..." after a DCS
                                // value.
                                if (IsValidFieldValue(chr, type, typeInfo))
                                {
                                    chars.Add(chr);
                                }
                                else if (chars?.Count > 0)
                                    break;
                            }
                        }
                    }
                }
            }
            catch (Exception ) { }
            finally
            {
                // Runs even when the scan throws, so an error still returns whatever characters
                // were collected, cleaned the same way.
                validData = string.Join("", chars).Trim();

                if (typeInfo?.IgnoreLeadingChars?.Count > 0)
                    validData = validData.TrimStart(typeInfo?.IgnoreLeadingChars.ToArray());

                if (typeInfo?.IgnoreTrailingChars?.Count > 0)
                    validData = validData.TrimEnd(typeInfo?.IgnoreTrailingChars.ToArray());
            }
            return validData;
        }

        /// <summary>
        /// Cleans the text, then converts it to long?, float?, DateTime? or string by type. Failed
        /// number or date conversions give null, while a string field can give an empty string,
        /// which is not null and is still collected by ParsePDF417Card.
        /// </summary>
        private object GetValue(string data, FieldType? type, TypeInfo typeInfo)
        {
            string errorInfo = ComposeErrorInfo(new List<object>() { data, type, typeInfo });

            object value = null;

            try
            {
                FieldType fieldType = type ?? FieldType.String;
                string cleanedData = GetValidData(data, fieldType, typeInfo);

                switch (fieldType)
                {
                    case FieldType.Number:
                        value = GetNumberFieldValue(cleanedData);
                        break;
                    case FieldType.Float:
                        value = GetFloatFieldValue(cleanedData);
                        break;
                    case FieldType.Date:
                        value = GetDateFieldValue(cleanedData, typeInfo);
                        break;
                    default:
                        value = cleanedData;
                        break;
                }
            }
            catch (Exception ex)
            {
                LogException(errorInfo, ex);
            }

            return value;
        }

        /// <summary>
        /// True when at least one ASCII or hex token is listed.
        /// </summary>
        private bool HasTokens(TokenInfo tokenInfo)
        {
            if (tokenInfo != null)
            {
                if (tokenInfo.HexTokens?.Count > 0 || tokenInfo.AsciiTokens?.Count > 0)
                {
                    return true;
                }
            }

            return false;
        }
        /// <summary>
        /// Builds the separator list with ASCII tokens first and hex-derived characters after. The
        /// order matters because SplitAndGetParts splits on the first entry and rewrites every
        /// other entry into it.
        /// </summary>
        private List<string> GetTokens(TokenInfo tokenInfo)
        {
            string errorInfo = ComposeErrorInfo(new List<object>() { tokenInfo });

            List<string> tokens = new List<string>();
            try
            {
                if (HasTokens(tokenInfo))
                {
                    if (tokenInfo.AsciiTokens?.Count > 0)
                    {
                        tokens.AddRange(tokenInfo.AsciiTokens);
                    }

                    if (tokenInfo.HexTokens?.Count > 0)
                    {
                        tokenInfo.HexTokens.ForEach(Token =>
                        {
                            string ch = Hex2Ascii(Token);
                            if (ch != null)
                                tokens.Add(ch);
                        });
                    }
                }
            }
            catch (Exception ex)
            {
                LogException(errorInfo, ex);
            }

            return tokens;
        }

        /// <summary>
        /// Cuts data by marker and then by index window, returning the input unchanged when
        /// regionInfo is null. If a StartsWith marker is set but not found, the result is an empty
        /// string. On any error, the text as cut so far is returned.
        /// </summary>
        private string GetPart(string data, RegionInfo regionInfo)
        {
            string errorInfo = ComposeErrorInfo(new List<object>() { data, regionInfo });

            string strPart = data;
            try
            {
                if (IsValidData(data) && regionInfo!=null)
                {
                    if (!string.IsNullOrEmpty(regionInfo.StartsWith))
                    {
                        string strTempPart = string.Empty;

                        if (strPart.Contains(regionInfo.StartsWith))
                        {
                            // The text is split on the marker, bare or after a space, CR, LF or
                            // CRLF, and the second non-empty piece is kept. If the marker occurs
                            // again later, the piece ends there: for "xDAQ12\nDAQ34", the result
                            // is "12".
                            string[] strPartArr = strPart.Split(new string[] {regionInfo.StartsWith??"", " " + regionInfo.StartsWith, "\r" + regionInfo.StartsWith, "\n" + regionInfo.StartsWith, "\r\n" + regionInfo.StartsWith }, StringSplitOptions.RemoveEmptyEntries);

                            if (strPartArr.Length >= 2)
                            {
                                strTempPart = strPartArr[1];

                                if (!string.IsNullOrEmpty(strTempPart) && !string.IsNullOrEmpty(regionInfo.EndsWith))
                                {
                                    if (strTempPart.Contains(regionInfo.EndsWith))
                                    {
                                        // The end marker only counts after whitespace, so a "D"
                                        // inside the value does not end it. For
                                        // "123-456\nDABSMITH", the split on "\nD" leaves
                                        // "123-456". If no whitespace-led "D" exists, the whole
                                        // remainder is kept.
                                        string[] strPartArrfurther= strTempPart.Split(new string[] {" " + regionInfo.EndsWith, "\r" + regionInfo.EndsWith, "\n" + regionInfo.EndsWith, "\r\n" + regionInfo.EndsWith }, StringSplitOptions.None);

                                        if (strPartArrfurther.Length >= 1)
                                        {
                                            strTempPart = strPartArrfurther[0];
                                        }
                                    }
                                }
                            }
                        }

                        strPart = strTempPart;
                    }

                    // The window runs only when StartIndex or Length is set. With StartIndex 3 and
                    // no Length, "DAQ123" becomes "123".
                    if ( !(regionInfo.StartIndex == null && regionInfo.Length == null))
                    {
                        int startIndex = regionInfo.StartIndex ?? 0;

                        if (startIndex < 0)
                            startIndex = 0;

                        int? length = regionInfo.Length;
                        if ((length ?? 0) < 0)
                            length = null;

                        // The range check measures data, the text as passed in, and not the
                        // marker-cut strPart. A start beyond strPart's end makes Substring throw,
                        // which is logged, and the text cut so far is returned.
                        if (startIndex + (length ?? 0) - 1 >= data.Length)
                            length = null;

                        if (length > 0)
                        {
                            strPart = strPart.Substring(startIndex, length.Value);
                        }
                        else
                        {
                            strPart = strPart.Substring(startIndex);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LogException(errorInfo, ex);
            }

            return strPart;
        }

        /// <summary>
        /// Splits part on the first token after replacing every other token with it, then trims
        /// each piece if asked. Empty pieces are dropped by SplitString. Returns just the piece at
        /// partIndex when that index is set and in range, and all pieces otherwise, so an
        /// out-of-range index silently yields the full list. With no tokens, part is returned
        /// unchanged in a one-item list.
        /// </summary>
        private List<string> SplitAndGetParts(string part, List<string> tokens, int? partIndex, bool trimNeeded = false)
        {
            string errorInfo = ComposeErrorInfo(new List<object>() { part, tokens, partIndex, trimNeeded });

            List<string> parts = new List<string>() { part };

            string token;

            try
            {
                if (IsValidData(part) && tokens?.Count > 0)
                {
                    token = tokens[0];

                    for (int i = 1; i < tokens.Count; i++)
                    {
                        if (!string.IsNullOrEmpty(tokens[i]))
                        {
                            if (part.Contains(tokens[i]))
                                part = part.Replace(tokens[i], token);
                        }
                    }

                    List<string> splittedParts = SplitString(part, token);
                    List<string> splittedString = new List<string>();

                    splittedParts?.ForEach(s =>
                    {
                        if (trimNeeded)
                            s = s.Trim();

                        splittedString.Add(s);
                    });

                    if (IsValidNumber(partIndex) && splittedString?.Count > 0 && partIndex < splittedString.Count)
                        parts = new List<string>() { splittedString[partIndex.Value] };
                    else
                        parts = splittedString;
                }
            }
            catch (Exception ex)
            {
                LogException(errorInfo, ex);
            }
            return parts;
        }


        /// <summary>
        /// Applies one PartInfo to a list of parts and returns the new list. A null result means
        /// "nothing found", and GetFieldValue only takes a value when exactly one part is left.
        /// </summary>
        private List<string> GetParts(List<string> parts, PartInfo partInfo)
        {
            string errorInfo = ComposeErrorInfo(new List<object>() { parts, partInfo });

            try
            {

                if (IsValidData(parts) && partInfo != null)
                {
                    int? partIndex = partInfo.PartIndex;
                    RegionInfo regionInfo = partInfo.Region;
                    PartInfo subPartInfo = partInfo.SubPartInfo;
                    List<string> startsWith =  partInfo?.StartsWith;
                    bool hasTokens = HasTokens(partInfo?.Tokens);
                    bool isValidPartIndex = IsValidNumber(partIndex);

                    // PartIndex picks one part only when the list has two or more and the index is
                    // in range. With a single part and tokens set, the same index is used again
                    // below on the split pieces.
                    if ((parts?.Count ?? 0) > 1)
                    {
                        if(isValidPartIndex)
                        {
                            if(partIndex< parts?.Count)
                                parts = new List<string>() { parts[partIndex.Value] };
                        }
                    }

                    // Prefix filtering applies only without tokens and needs at least two parts.
                    // All parts starting with any of the prefixes, checked case-sensitively, are
                    // joined with line feeds into one part. No match, or only one incoming part,
                    // makes the result null.
                    if (!hasTokens)
                    {
                        if ((startsWith?.Count ?? 0) > 0)
                        {
                            if ((parts?.Count ?? 0) > 1)
                            {
                                List<string> subParts = new List<string>();

                                startsWith.ForEach(prefix =>
                                {
                                    List<string> result = parts.Where(s => s.StartsWith(prefix))?.ToList();

                                    if ((result?.Count ?? 0) > 0)
                                        subParts.AddRange(result);
                                });

                                if (subParts.Count > 0)
                                    parts = new List<string>() { string.Join("\n", subParts) };
                                else
                                    parts = null;
                            }
                            else
                                parts = null;
                        }
                    }

                    // Tokens split only a single part. When several parts arrive and PartIndex did
                    // not reduce them to one, they pass through unsplit.
                    if (hasTokens)
                    {
                        if ((parts?.Count ?? 0) == 1)
                        {
                            List<string> tokens = (this.GetTokens(partInfo.Tokens));

                            bool trimNeeded = partInfo.Tokens?.TrimNeeded ?? false;

                            parts = this.SplitAndGetParts(parts[0], tokens, partIndex, trimNeeded);
                        }
                    }

                    // The region cut needs exactly one part; with several parts, or none, it is
                    // skipped.
                    if ((parts?.Count ?? 0) == 1 && regionInfo != null)
                    {
                        parts = new List<string> { this.GetPart(parts[0], regionInfo) };
                    }

                    // The sub-cut runs on the result of this level, recursing until a PartInfo has
                    // no SubPartInfo.
                    if (subPartInfo != null)
                    {
                        if ((parts?.Count ?? 0) > 0)
                            parts = this.GetParts(parts, subPartInfo);
                    }
                }

            }
            catch (Exception ex)
            {
                LogException(errorInfo, ex);
            }

            return parts;
        }

        /// <summary>
        /// Cuts parts with the field's PartInfo, converts the single remaining part, and drops the
        /// value if it equals an ignore value. Null parts or an error give null, with the error
        /// logged under the field's name.
        /// </summary>
        private object GetFieldValue(List<string> parts, FieldInfo field, List<string> ignoreValues = null)
        {
            object value = null;

            if (field != null)
            {
                string strErrorInfo = string.Format("Error Info: Error while retrieving value for field [{0}]{1}", field.Name, ComposeErrorInfo(new List<object>() { parts, field, ignoreValues }));
                try
                {
                    if (IsValidData(parts))
                    {
                        string strRegionData = string.Empty;

                        PartInfo partInfo = field.PartInfo;

                        TypeInfo typeInfo = field.TypeInfo;

                        // When ignoreValues is not null, this adds to the list shared by every
                        // field in ParsePDF417Card, so these values also apply to fields processed
                        // later. When it is null, the values go into a temporary list that is
                        // discarded.
                        if (field.IgnoreFieldValues?.Count > 0)
                            (ignoreValues ?? new List<string>()).AddRange(field.IgnoreFieldValues);

                        if (partInfo != null)
                        {
                            parts = this.GetParts(parts, partInfo);

                            if (parts?.Count == 1)
                                strRegionData = parts[0];

                            if (!string.IsNullOrEmpty(strRegionData))
                            {
                                value = GetValue(strRegionData, field.Type, typeInfo);
                                // The comparison uses object equality, so only a string value can
                                // match a listed string; date and number values are never dropped
                                // here.
                                if (value != null && ignoreValues?.Count > 0 && ignoreValues.Cast<object>().Contains(value))
                                    value = null;
                            }
                        }
                    }
                }
                catch (Exception ex)
                {
                    LogException(strErrorInfo, ex);
                }
            }
            return value;
        }

        /// <summary>
        /// Text behind the Log property. LogException appends to it, and a successful
        /// AreRequiredFieldsParsed clears it.
        /// </summary>
        private StringBuilder _mStrbLog = new StringBuilder();

        /// <summary>
        /// Applies driver-license rules for some fields, then sets the property from the final
        /// value with Convert.ChangeType. DateTime? properties are targeted as DateTime, because
        /// ChangeType cannot convert to a nullable type. A long EmployeeID of 123 becomes the
        /// string "123".
        /// </summary>
        private void SetFieldValue(System.Reflection.PropertyInfo property, FieldName fieldName, object fieldValue)
        {
            if (fieldValue != null)
            {
                Type propType = property.PropertyType;

                if (property.PropertyType.Equals(typeof(DateTime?)))
                    propType = typeof(DateTime);

                switch (CardType)
                {
                    case CardTypes.DriverLicense:
                    case CardTypes.DriverLicense_Format2:
                        switch (fieldName)
                        {
                            case FieldName.LicenseNumber:

                                // On driver licences, the licence number is also copied into EmployeeID.
                                // The LicenseNumber property is set as well by the assignment at
                                // the end.
                                string strEmpId = (fieldValue ?? "").ToString();

                                if (!string.IsNullOrEmpty(strEmpId))
                                    EmployeeID = strEmpId;

                                break;

                            // A value of "1", or any text starting with M in either case, becomes
                            // "Male"; every other value, such as "2" or "F", becomes "Female".
                            case FieldName.Gender:

                                string strGender = (fieldValue ?? "").ToString();

                                if (strGender.Equals("1"))
                                    fieldValue = "Male";
                                else if (strGender.StartsWith("M", StringComparison.OrdinalIgnoreCase))
                                    fieldValue = "Male";
                                else
                                    fieldValue = "Female";

                                break;

                            case FieldName.GivenName:

                                // FirstName and MiddleName should be separated from DCT
                                this.givenName = (fieldValue ?? "").ToString();

                                if (!string.IsNullOrEmpty(givenName))
                                {
                                    // Exactly two words fill FirstName and MiddleName when they
                                    // are empty: "JOHN QUINCY" gives FirstName "JOHN" and
                                    // MiddleName "QUINCY". Any other word count puts the whole
                                    // text into an empty FirstName. An explicit DAC or DAD value
                                    // still wins in the end, because its own assignment always
                                    // overwrites.
                                    string[] names = givenName.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);

                                    if (names != null && names.Length == 2)
                                    {
                                        if (string.IsNullOrEmpty(FirstName))
                                            FirstName = names[0];

                                        if (string.IsNullOrEmpty(MiddleName))
                                            MiddleName = names[1];
                                    }
                                    else
                                    {
                                        if (string.IsNullOrEmpty(FirstName))
                                            FirstName = givenName;
                                    }
                                }

                                break;

                            case FieldName.FullName:

                                string strFullName = (fieldValue ?? "").ToString();

                                if (!string.IsNullOrEmpty(strFullName))
                                {
                                    // Comma-separated names are read in the order last, first,
                                    // middle, and extra pieces are ignored. "DOE,JOHN,Q" gives
                                    // LastName "DOE", FirstName "JOHN" and MiddleName "Q".
                                    // "DOE,JOHN" sets only the last and first names, and text with
                                    // no comma goes into an empty FirstName. Pieces are not
                                    // trimmed, so "DOE, JOHN" leaves " JOHN".
                                    string[] names = strFullName.Split(new char[] { ',' });

                                    if (names != null && names.Length >= 3)
                                    {
                                        if (string.IsNullOrEmpty(LastName))
                                        {
                                            if (names[0]?.Trim().Length > 0)
                                                LastName = names[0];
                                        }

                                        if (string.IsNullOrEmpty(FirstName))
                                        {
                                            if (names[1]?.Trim().Length > 0)
                                                FirstName = names[1];
                                        }

                                        if (string.IsNullOrEmpty(MiddleName))
                                        {
                                            if (names[2]?.Trim().Length > 0)
                                                MiddleName = names[2];
                                        }
                                    }
                                    else if (names != null && names.Length == 2)
                                    {
                                        if (string.IsNullOrEmpty(LastName))
                                        {
                                            if (names[0]?.Trim().Length > 0)
                                                LastName = names[0];
                                        }
                                        if (string.IsNullOrEmpty(FirstName))
                                        {
                                            if (names[1]?.Trim().Length > 0)
                                                FirstName = names[1];
                                        }
                                    }
                                    else if (string.IsNullOrEmpty(FirstName))
                                    {
                                        if (strFullName?.Trim().Length > 0)
                                            FirstName = strFullName;
                                    }
                                }

                                break;
                        }
                        break;
                }

                // The value is written even for the cases handled above, so LicenseNumber, Gender,
                // GivenName and FullName also keep their own property values.
                if (fieldValue != null)
                    property.SetValue(this, Convert.ChangeType(fieldValue, propType), null);
            }
        }

        /// <summary>
        /// Walks the public properties and sets each one whose name matches a parsed field.
        /// Reflection gives no guaranteed property order, but the fill-if-empty name logic makes
        /// explicitly parsed name fields win either way. A failure on one property is swallowed so
        /// that the rest are still set.
        /// </summary>
        private void SetFieldValues(Dictionary<FieldName, object> fields)
        {
            if (fields?.Count > 0)
            {
                System.Reflection.PropertyInfo[] properties = this.GetType().GetProperties();

                foreach (System.Reflection.PropertyInfo property in properties)
                {
                    if (Enum.TryParse(property.Name, out FieldName fieldName))
                    {
                        try
                        {
                            if (fields.TryGetValue(fieldName, out object fieldValue) && fieldValue != null)
                                SetFieldValue(property, fieldName, fieldValue);
                        }
                        catch (Exception) { }
                    }
                }
            }
        }

        /// <summary>
        /// Checks the instance's properties, not only the values from this attempt, so values left
        /// by an earlier attempt count too. A required field passes when its property is non-null
        /// and, for strings, not blank after trimming. A null or empty list gives false.
        /// </summary>
        private bool AreRequiredFieldsParsed(List<FieldName> requiredFields = null)
        {
            bool fieldsParsed = false;
            if (requiredFields?.Count > 0)
            {
                System.Reflection.PropertyInfo[] properties = this.GetType().GetProperties();

                List<string> unParsedFields = new List<string>();

                foreach (FieldName fldName in requiredFields)
                {
                    string strFieldName = fldName.ToString();

                    System.Reflection.PropertyInfo property = properties.Where(X => X.Name.Equals(strFieldName)).FirstOrDefault();

                    object value = property?.GetValue(this);

                    if (value == null)
                        unParsedFields.Add(strFieldName);
                    else
                    {
                        if (property.PropertyType.Equals(typeof(string)))
                        {
                            if (string.IsNullOrEmpty(value?.ToString().Trim()))
                                unParsedFields.Add(strFieldName);
                        }
                    }
                }

                // Failure appends one line naming the missing fields and the card type. Success
                // replaces the whole Log with the success line, which removes the errors logged
                // during this and any earlier attempts.
                if (unParsedFields.Count > 0)
                    _mStrbLog.AppendLine("Could not parse " + string.Join(",", unParsedFields) + " from " + CardType.ToString());
                else
                {
                    fieldsParsed = true;
                    _mStrbLog.Clear();
                    _mStrbLog.AppendLine("Parsed data successfully");
                }

            }

            return fieldsParsed;
        }

        #endregion Methods
    }
}
