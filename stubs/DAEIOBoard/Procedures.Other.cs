// Stands in for the back-end server behind DAEIOBoard (not in the repository): the procedures of the visitor,
// admin, label and device jobs, each worked out from the kiosk code that sends it and reads its result.
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace DAEIOBoard
{
    internal sealed partial class Server
    {
        private const string CustomColumnSelect =
            @"SELECT c.CustomColumnSys, c.OrganizationSys, c.ColumnName, c.SettingValueTypeSys, c.MappedColumn, c.MappedColumnName, c.DataTypeFormatSys,
                     c.ColumnCategorySys, c.ProfileSys, c.FileSys, c.DefaultText, c.AutoAccountForTimezone, c.IsVisibleInKioskView, c.ForGuests, c.IsSystem, c.CurrentValue, c.ShowOptionAsButton
              FROM CustomColumns c ";

        private void RegisterOtherProcedures()
        {
            // ---- versions: the latest of the product, its number also split into major, minor and revision ----
            Register("VersionCheck", "@ProductSys", c =>
            {
                var t = c.Query("SELECT VersionSys, ProductSys, VersionNumber, HttpURL FROM Versions WHERE ProductSys = @P ORDER BY VersionSys DESC LIMIT 1", "@P", c.Int("@ProductSys"));
                foreach (var n in new[] { "VersionMajor", "VersionMinor", "VersionRevision" }) t.Columns.Add(n, typeof(int));
                foreach (DataRow r in t.Rows)
                {
                    var parts = Convert.ToString(r["VersionNumber"]).Split('.');
                    for (int i = 0; i < 3; i++) r["Version" + new[] { "Major", "Minor", "Revision" }[i]] = i < parts.Length && int.TryParse(parts[i], out var v) ? v : 0;
                }
                return One(t);
            });

            // ---- label templates ----
            Register("GetReportTemplateList", "@OrganizationSys @Name", c => One(c.Query(
                "SELECT PrintTemplateSys, OrganizationSys, Name, TemplateData FROM PrintTemplates WHERE OrganizationSys = @OrganizationSys AND (@Name IS NULL OR Name = @Name) ORDER BY Name",
                "@OrganizationSys", c.Int("@OrganizationSys"), "@Name", c.Str("@Name"))));
            Register("DeleteReportTemplate", "@PrintTemplateSys @OrganizationSys @Name", c =>
            {
                c.Execute("DELETE FROM PrintTemplates WHERE (PrintTemplateSys = @PrintTemplateSys) OR (@PrintTemplateSys IS NULL AND OrganizationSys = @OrganizationSys AND Name = @Name)",
                    "@PrintTemplateSys", c.Int("@PrintTemplateSys"), "@OrganizationSys", c.Int("@OrganizationSys"), "@Name", c.Str("@Name"));
                return null;
            });

            // ---- custom columns and their values ----
            Register("GetDataTypeFormats", "@DataTypeFormatSys", c => One(c.Query(
                "SELECT DataTypeFormatSys, DataTypeFormatName, StringDataFormat, SettingValueTypeSys FROM DataTypeFormats WHERE @DataTypeFormatSys IS NULL OR DataTypeFormatSys = @DataTypeFormatSys",
                "@DataTypeFormatSys", c.Int("@DataTypeFormatSys"))));
            Register("GetExtendedProperties", "@ExtendedPropertySys", c => One(c.Query(
                "SELECT ExtendedPropertySys, ExtendedPropertyName, DefaultValue FROM ExtendedProperties WHERE @ExtendedPropertySys IS NULL OR ExtendedPropertySys = @ExtendedPropertySys",
                "@ExtendedPropertySys", c.Int("@ExtendedPropertySys"))));
            Register("SaveExtendedPropertiesValues", "@QuestionSys @CustomColumnSys @ExtendedPropertySys @Value", c =>
            {
                var args = new object[] { "@QuestionSys", c.Int("@QuestionSys"), "@CustomColumnSys", c.Int("@CustomColumnSys"), "@ExtendedPropertySys", c.Int("@ExtendedPropertySys"), "@Value", c.Str("@Value") };
                const string match = "coalesce(QuestionSys, -1) = coalesce(@QuestionSys, -1) AND coalesce(CustomColumnSys, -1) = coalesce(@CustomColumnSys, -1) AND ExtendedPropertySys = @ExtendedPropertySys";
                if (c.Execute("UPDATE ExtendedPropertyValues SET Value = @Value WHERE " + match, args) == 0)
                    c.Insert("INSERT INTO ExtendedPropertyValues (QuestionSys, CustomColumnSys, ExtendedPropertySys, Value) VALUES (@QuestionSys, @CustomColumnSys, @ExtendedPropertySys, @Value)", args);
                return null;
            });
            Register("GetCustomColumnsEx", "@OrganizationSys @CustomColumnSys @ColumnName @CurrentValue @ColumnCategorySys", c => new[]
            {
                c.Query(CustomColumnSelect + @"WHERE (@OrganizationSys IS NULL OR c.OrganizationSys = @OrganizationSys) AND (@CustomColumnSys IS NULL OR c.CustomColumnSys = @CustomColumnSys)
                        AND (@ColumnName IS NULL OR c.ColumnName = @ColumnName) AND (@CurrentValue IS NULL OR c.CurrentValue = @CurrentValue)
                        AND (@Categories IS NULL OR ',' || @Categories || ',' LIKE '%,' || c.ColumnCategorySys || ',%') ORDER BY c.ColumnName",
                    "@OrganizationSys", c.Int("@OrganizationSys"), "@CustomColumnSys", c.Int("@CustomColumnSys"), "@ColumnName", c.Str("@ColumnName"),
                    "@CurrentValue", c.Bool("@CurrentValue"), "@Categories", c.Str("@ColumnCategorySys")),
                c.Query(@"SELECT v.CustomColumnSys, v.ExtendedPropertySys AS ExtendedProperty, v.Value FROM ExtendedPropertyValues v JOIN CustomColumns c ON c.CustomColumnSys = v.CustomColumnSys
                          WHERE @OrganizationSys IS NULL OR c.OrganizationSys = @OrganizationSys", "@OrganizationSys", c.Int("@OrganizationSys")),
            });
            Register("SearchCustomColumns", "@CustomColumnSys @ColumnName @SettingValueTypeSys @CurrentValue @ColumnCategorySys @MappedColumnSys @ProfileSys @DataTypeFormatSys @OrganizationSys", c => One(c.Query(
                CustomColumnSelect + @"WHERE (@OrganizationSys IS NULL OR c.OrganizationSys = @OrganizationSys) AND (@CustomColumnSys IS NULL OR c.CustomColumnSys = @CustomColumnSys)
                    AND (@ColumnName IS NULL OR c.ColumnName LIKE @ColumnName) AND (@SettingValueTypeSys IS NULL OR c.SettingValueTypeSys = @SettingValueTypeSys)
                    AND (@CurrentValue IS NULL OR c.CurrentValue = @CurrentValue) AND (@ColumnCategorySys IS NULL OR c.ColumnCategorySys = @ColumnCategorySys)
                    AND (@DataTypeFormatSys IS NULL OR c.DataTypeFormatSys = @DataTypeFormatSys) ORDER BY c.ColumnName",
                "@OrganizationSys", c.Int("@OrganizationSys"), "@CustomColumnSys", c.Int("@CustomColumnSys"), "@ColumnName", c.Str("@ColumnName"),
                "@SettingValueTypeSys", c.Int("@SettingValueTypeSys"), "@CurrentValue", c.Bool("@CurrentValue"), "@ColumnCategorySys", c.Int("@ColumnCategorySys"),
                "@DataTypeFormatSys", c.Int("@DataTypeFormatSys"))));

            // Each of the organisation's columns (or the ones asked for) with the contact's value: the visit's value first, else the contact's latest,
            // else, for a column mapped to a field of the contact (MappedColumnName), that field of the contact's Users row.
            Register("GetContactAllColumnValuesFormatted", "@OrganizationSys @ContactSys @GuestLogSys @CustomColumnSys", c =>
            {
                var t = c.Query(CustomColumnSelect.Replace("FROM CustomColumns c", @",
                        coalesce((SELECT v.ColumnValue FROM CustomColumnValues v WHERE v.CustomColumnSys = c.CustomColumnSys AND v.ContactSys = @ContactSys
                            AND (v.GuestLogSys = @GuestLogSys OR v.GuestLogSys IS NULL OR @GuestLogSys IS NULL)
                         ORDER BY (v.GuestLogSys = @GuestLogSys) DESC, v.DateUpdated DESC, v.CustomColumnValueSys DESC LIMIT 1),
                        (SELECT CASE c.MappedColumnName WHEN 'FirstName' THEN u.FirstName WHEN 'LastName' THEN u.LastName WHEN 'CompanyName' THEN u.CompanyName
                                    WHEN 'UserID' THEN u.UserID WHEN 'Email' THEN u.Email
                                    WHEN 'Name' THEN trim(coalesce(u.FirstName, '') || ' ' || coalesce(u.LastName, ''))
                                    WHEN 'FirstLastName' THEN trim(coalesce(u.FirstName, '') || ' ' || coalesce(u.LastName, '')) END
                           FROM Users u WHERE u.ContactSys = @ContactSys)) AS UnformattedColumnValue,
                        f.StringDataFormat
                      FROM CustomColumns c LEFT JOIN DataTypeFormats f ON f.DataTypeFormatSys = c.DataTypeFormatSys") +
                    @"WHERE c.OrganizationSys = @OrganizationSys AND c.CurrentValue = 1 AND (@Columns IS NULL OR ',' || @Columns || ',' LIKE '%,' || c.CustomColumnSys || ',%')
                      ORDER BY c.ColumnName",
                    "@OrganizationSys", c.Int("@OrganizationSys"), "@ContactSys", c.Int("@ContactSys"), "@GuestLogSys", c.Int("@GuestLogSys"),
                    "@Columns", string.IsNullOrEmpty(c.Str("@CustomColumnSys")) ? null : c.Str("@CustomColumnSys"));
                t.Columns.Add("ColumnValue", typeof(string));
                foreach (DataRow r in t.Rows)
                {
                    var column = new BasicData.BDCustomColumns { SettingValueTypeSys = Convert.ToInt32(r["SettingValueTypeSys"]) };
                    var format = r["StringDataFormat"] is DBNull ? null : new BasicData.BDDataTypeFormats { StringDataFormat = (string)r["StringDataFormat"] };
                    r["ColumnValue"] = BasicData.BDCustomColumns.GetColumnValueFormatted(column, format, r["UnformattedColumnValue"]);
                }
                return One(t);
            });

            Register("GetCustomColumnOptions", "@CustomColumnOptionSys @CustomColumnSys @LocaleSys @CurrentValue", c => One(c.Query(
                @"SELECT o.CustomColumnOptionSys, o.CustomColumnSys, o.OrganizationSys, coalesce(l.OptionName, o.OptionName) AS OptionName, o.Description, o.DisplayOrder, o.CurrentValue
                  FROM CustomColumnOptions o LEFT JOIN CustomColumnOptionLocalization l ON l.CustomColumnOptionSys = o.CustomColumnOptionSys AND l.LocaleSys = @LocaleSys
                  WHERE (@CustomColumnOptionSys IS NULL OR o.CustomColumnOptionSys = @CustomColumnOptionSys)
                    AND (@Columns IS NULL OR ',' || @Columns || ',' LIKE '%,' || o.CustomColumnSys || ',%') AND (@CurrentValue IS NULL OR o.CurrentValue = @CurrentValue)
                  ORDER BY o.DisplayOrder IS NULL, o.DisplayOrder, o.CustomColumnOptionSys",
                "@CustomColumnOptionSys", c.Int("@CustomColumnOptionSys"), "@Columns", c.Str("@CustomColumnSys"), "@LocaleSys", c.Int("@LocaleSys"), "@CurrentValue", c.Bool("@CurrentValue"))));
            Register("InsertUpdateCustomColumnOptions", "@OptionName @CustomColumnSys @OrganizationSys @CurrentValue @CustomColumnOptionSys @Description @DisplayOrder @LocaleSys @LocalizedOptionName", c =>
            {
                var args = new object[] { "@OptionName", c.Str("@OptionName"), "@CustomColumnSys", c.Int("@CustomColumnSys"), "@OrganizationSys", c.Int("@OrganizationSys"),
                    "@CurrentValue", c.Bool("@CurrentValue") ?? true, "@Description", c.Str("@Description"), "@DisplayOrder", c.Int("@DisplayOrder"), "@Sys", c.Int("@CustomColumnOptionSys") };
                long sys = c.Int("@CustomColumnOptionSys") ?? 0;
                if (sys <= 0 || c.Execute(@"UPDATE CustomColumnOptions SET OptionName = @OptionName, CustomColumnSys = @CustomColumnSys, OrganizationSys = @OrganizationSys,
                        CurrentValue = @CurrentValue, Description = @Description, DisplayOrder = @DisplayOrder WHERE CustomColumnOptionSys = @Sys", args) == 0)
                    sys = c.Insert(@"INSERT INTO CustomColumnOptions (OptionName, CustomColumnSys, OrganizationSys, CurrentValue, Description, DisplayOrder)
                        VALUES (@OptionName, @CustomColumnSys, @OrganizationSys, @CurrentValue, @Description, @DisplayOrder)", args);
                if (c.Has("@LocaleSys") && c.Has("@LocalizedOptionName"))
                    c.Execute("INSERT OR REPLACE INTO CustomColumnOptionLocalization (CustomColumnOptionSys, LocaleSys, OptionName) VALUES (@Sys, @LocaleSys, @Name)",
                        "@Sys", sys, "@LocaleSys", c.Int("@LocaleSys"), "@Name", c.Str("@LocalizedOptionName"));
                return One(c.Query("SELECT * FROM CustomColumnOptions WHERE CustomColumnOptionSys = @Sys", "@Sys", sys));
            });
            Register("DeleteCustomColumnOptions", "@CustomColumnOptionSys @HardDelete", c =>
            {
                c.Execute(c.Bool("@HardDelete") == true ? "DELETE FROM CustomColumnOptions WHERE CustomColumnOptionSys = @Sys"
                    : "UPDATE CustomColumnOptions SET CurrentValue = 0 WHERE CustomColumnOptionSys = @Sys", "@Sys", c.Int("@CustomColumnOptionSys"));
                return null;
            });
            Register("UpdateCustomColumnOptionSortOrder", "@OrganizationSys @CustomColumnOptionSys @DisplayOrder", c =>
            {
                var keys = c.Ints("@CustomColumnOptionSys");
                var orders = c.Ints("@DisplayOrder");
                for (int i = 0; i < keys.Count && i < orders.Count; i++)
                    c.Execute("UPDATE CustomColumnOptions SET DisplayOrder = @Order WHERE CustomColumnOptionSys = @Sys", "@Order", orders[i], "@Sys", keys[i]);
                return null;
            });
            Register("GetCustomColumnOptionLocalization", "@CustomColumnOptionSys @OrganizationSys @LocaleSys", c => One(c.Query(
                "SELECT CustomColumnOptionSys, LocaleSys, OptionName FROM CustomColumnOptionLocalization WHERE CustomColumnOptionSys = @Sys AND (@LocaleSys IS NULL OR LocaleSys = @LocaleSys)",
                "@Sys", c.Int("@CustomColumnOptionSys"), "@LocaleSys", c.Int("@LocaleSys"))));
            Register("UpdateCustomColumnFile", "@CustomColumnSys @FileName @FileData @FileSys @CurrentValue", c =>
            {
                var fileSys = c.Insert("INSERT INTO Files (OriginalFileName, FileData) VALUES (@Name, @Data)", "@Name", c.Str("@FileName"), "@Data", c.Raw("@FileData"));
                c.Execute("UPDATE CustomColumns SET FileSys = @FileSys WHERE CustomColumnSys = @Sys", "@FileSys", fileSys, "@Sys", c.Int("@CustomColumnSys"));
                return One(c.Query("SELECT FileSys, OriginalFileName FROM Files WHERE FileSys = @FileSys", "@FileSys", fileSys));
            });
            Register("DeleteCustomColumnFile", "@CustomColumnSys", c =>
            {
                c.Execute("UPDATE CustomColumns SET FileSys = NULL WHERE CustomColumnSys = @Sys", "@Sys", c.Int("@CustomColumnSys"));
                return null;
            });
            Register("GetFiles", "@FileSys @IncludeData", c => One(c.Query(
                "SELECT FileSys, OriginalFileName, OriginalFileName AS FileName, CASE WHEN coalesce(@IncludeData, 1) = 1 THEN FileData END AS FileData FROM Files " +
                "WHERE CurrentValue = 1 AND ',' || @Files || ',' LIKE '%,' || FileSys || ',%'", "@Files", c.Str("@FileSys") ?? "", "@IncludeData", c.Bool("@IncludeData"))));
            Register("DeleteFile", "@FileSys", c =>
            {
                c.Execute("UPDATE Files SET CurrentValue = 0 WHERE FileSys = @FileSys", "@FileSys", c.Int("@FileSys"));
                return null;
            });

            // ---- questions ----
            Register("GetQuestionsEx", "@OrganizationSys @QuestionSys @CurrentValue @DisplayQuestion @CustomColumnSys @QuestionProfileSys @LocaleSys", c => new[]
            {
                c.Query(@"SELECT q.QuestionSys, q.CustomColumnSys, q.QuestionProfileSys, coalesce(l.QuestionText, q.QuestionText) AS QuestionText,
                                 coalesce(l.OptionsCaption, q.OptionsCaption) AS OptionsCaption, q.DefaultValue, q.DisplayQuestion, q.Required, q.DisplayOrder,
                                 q.CurrentValue, q.DateCreated, c.IsSystem
                          FROM Questions q JOIN CustomColumns c ON c.CustomColumnSys = q.CustomColumnSys
                          LEFT JOIN QuestionLocalization l ON l.QuestionSys = q.QuestionSys AND l.LocaleSys = @LocaleSys
                          WHERE (@OrganizationSys IS NULL OR c.OrganizationSys = @OrganizationSys) AND (@QuestionSys IS NULL OR q.QuestionSys = @QuestionSys)
                            AND (@CurrentValue IS NULL OR q.CurrentValue = @CurrentValue) AND (@DisplayQuestion IS NULL OR q.DisplayQuestion = @DisplayQuestion)
                            AND (@CustomColumnSys IS NULL OR q.CustomColumnSys = @CustomColumnSys) AND (@QuestionProfileSys IS NULL OR q.QuestionProfileSys = @QuestionProfileSys)
                          ORDER BY q.DisplayOrder, q.QuestionSys",
                    "@OrganizationSys", c.Int("@OrganizationSys"), "@QuestionSys", c.Int("@QuestionSys"), "@CurrentValue", c.Bool("@CurrentValue"),
                    "@DisplayQuestion", c.Bool("@DisplayQuestion"), "@CustomColumnSys", c.Int("@CustomColumnSys"), "@QuestionProfileSys", c.Int("@QuestionProfileSys"),
                    "@LocaleSys", c.Int("@LocaleSys")),
                c.Query("SELECT QuestionSys, ExtendedPropertySys AS ExtendedProperty, Value FROM ExtendedPropertyValues WHERE QuestionSys IS NOT NULL"),
            });
            Register("InsertUpdateQuestions", "@QuestionSys @CustomColumnSys @QuestionProfileSys @QuestionText @OptionsCaption @DefaultValue @DisplayQuestion @Required @DisplayOrder @CurrentValue", c =>
            {
                var args = new object[] { "@Sys", c.Int("@QuestionSys"), "@CustomColumnSys", c.Int("@CustomColumnSys"), "@QuestionProfileSys", c.Int("@QuestionProfileSys"),
                    "@QuestionText", c.Str("@QuestionText"), "@OptionsCaption", c.Str("@OptionsCaption"), "@DefaultValue", c.Str("@DefaultValue"),
                    "@DisplayQuestion", c.Bool("@DisplayQuestion") ?? true, "@Required", c.Bool("@Required") ?? false, "@DisplayOrder", c.Int("@DisplayOrder"),
                    "@CurrentValue", c.Bool("@CurrentValue") ?? true, "@Now", DateTime.Now };
                long sys = c.Int("@QuestionSys") ?? 0;
                if (sys <= 0 || c.Execute(@"UPDATE Questions SET CustomColumnSys = @CustomColumnSys, QuestionProfileSys = @QuestionProfileSys, QuestionText = @QuestionText,
                        OptionsCaption = @OptionsCaption, DefaultValue = @DefaultValue, DisplayQuestion = @DisplayQuestion, Required = @Required, DisplayOrder = @DisplayOrder,
                        CurrentValue = @CurrentValue WHERE QuestionSys = @Sys", args) == 0)
                    sys = c.Insert(@"INSERT INTO Questions (CustomColumnSys, QuestionProfileSys, QuestionText, OptionsCaption, DefaultValue, DisplayQuestion, Required, DisplayOrder, CurrentValue, DateCreated)
                        VALUES (@CustomColumnSys, @QuestionProfileSys, @QuestionText, @OptionsCaption, @DefaultValue, @DisplayQuestion, @Required, @DisplayOrder, @CurrentValue, @Now)", args);
                return One(c.Query("SELECT * FROM Questions WHERE QuestionSys = @Sys", "@Sys", sys));
            });
            Register("GetQuestionProfilesEx", "@OrganizationSys @QuestionProfileSys @DefaultOnly", c => One(c.Query(
                @"SELECT QuestionProfileSys, OrganizationSys, ProfileName, DefaultProfile, ScreeningSettingSys, CurrentValue FROM QuestionProfiles
                  WHERE CurrentValue = 1 AND (@OrganizationSys IS NULL OR OrganizationSys = @OrganizationSys) AND (@Sys IS NULL OR QuestionProfileSys = @Sys)
                    AND (coalesce(@DefaultOnly, 0) = 0 OR DefaultProfile = 1) ORDER BY ProfileName",
                "@OrganizationSys", c.Int("@OrganizationSys"), "@Sys", c.Int("@QuestionProfileSys"), "@DefaultOnly", c.Bool("@DefaultOnly"))));
            Register("InsertUpdateQuestionProfile", "@QuestionProfileSys @OrganizationSys @ProfileName @ScreeningSettingSys", c =>
            {
                var args = new object[] { "@Sys", c.Int("@QuestionProfileSys"), "@OrganizationSys", c.Int("@OrganizationSys"), "@ProfileName", c.Str("@ProfileName"), "@Screening", c.Int("@ScreeningSettingSys") };
                long sys = c.Int("@QuestionProfileSys") ?? 0;
                if (sys <= 0 || c.Execute("UPDATE QuestionProfiles SET OrganizationSys = @OrganizationSys, ProfileName = @ProfileName, ScreeningSettingSys = @Screening WHERE QuestionProfileSys = @Sys", args) == 0)
                    sys = c.Insert("INSERT INTO QuestionProfiles (OrganizationSys, ProfileName, ScreeningSettingSys) VALUES (@OrganizationSys, @ProfileName, @Screening)", args);
                return One(c.Query("SELECT * FROM QuestionProfiles WHERE QuestionProfileSys = @Sys", "@Sys", sys));
            });
            Register("eb_QuestionProfiles_Delete", "@QuestionProfileSys", c =>
            {
                c.Execute("UPDATE QuestionProfiles SET CurrentValue = 0 WHERE QuestionProfileSys = @Sys", "@Sys", c.Int("@QuestionProfileSys"));
                return null;
            });
            Register("CloneQuestionProfile", "@OrganizationSys @ProfileName @QuestionProfileSys", c =>
            {
                var source = c.Int("@QuestionProfileSys");
                var sys = c.Insert(@"INSERT INTO QuestionProfiles (OrganizationSys, ProfileName, DefaultProfile, ScreeningSettingSys)
                                     SELECT @OrganizationSys, @ProfileName, 0, ScreeningSettingSys FROM QuestionProfiles WHERE QuestionProfileSys = @Source",
                    "@OrganizationSys", c.Int("@OrganizationSys"), "@ProfileName", c.Str("@ProfileName"), "@Source", source);
                foreach (DataRow q in c.Query("SELECT * FROM Questions WHERE QuestionProfileSys = @Source AND CurrentValue = 1", "@Source", source).Rows)
                {
                    var qs = c.Insert(@"INSERT INTO Questions (CustomColumnSys, QuestionProfileSys, QuestionText, OptionsCaption, DefaultValue, DisplayQuestion, Required, DisplayOrder, CurrentValue, DateCreated)
                                        SELECT CustomColumnSys, @Profile, QuestionText, OptionsCaption, DefaultValue, DisplayQuestion, Required, DisplayOrder, CurrentValue, @Now FROM Questions WHERE QuestionSys = @Q",
                        "@Profile", sys, "@Now", DateTime.Now, "@Q", q["QuestionSys"]);
                    c.Execute("INSERT INTO ExtendedPropertyValues (QuestionSys, ExtendedPropertySys, Value) SELECT @New, ExtendedPropertySys, Value FROM ExtendedPropertyValues WHERE QuestionSys = @Q",
                        "@New", qs, "@Q", q["QuestionSys"]);
                }
                return One(c.Query("SELECT * FROM QuestionProfiles WHERE QuestionProfileSys = @Sys", "@Sys", sys));
            });
            Register("GetQuestionDecisions", "@QuestionDecisionSys @OrganizationSys @QuestionSys", c => One(c.Query(
                @"SELECT d.QuestionDecisionSys, d.QuestionSys, d.OptionSys, d.NextQuestionSys, n.QuestionText AS NextQuestionText
                  FROM QuestionDecisions d LEFT JOIN Questions n ON n.QuestionSys = d.NextQuestionSys
                  WHERE (@Sys IS NULL OR d.QuestionDecisionSys = @Sys) AND (@Questions IS NULL OR ',' || @Questions || ',' LIKE '%,' || d.QuestionSys || ',%')",
                "@Sys", c.Int("@QuestionDecisionSys"), "@Questions", c.Str("@QuestionSys"))));
            Register("InsertUpdateQuestionDecisions", "@QuestionSys @OptionSys @NextQuestionSys @DeleteAll", c =>
            {
                if (c.Bool("@DeleteAll") == true)
                    c.Execute("DELETE FROM QuestionDecisions WHERE QuestionSys = @Q", "@Q", c.Int("@QuestionSys"));
                else
                {
                    c.Execute("DELETE FROM QuestionDecisions WHERE QuestionSys = @Q AND coalesce(OptionSys, -1) = coalesce(@O, -1)", "@Q", c.Int("@QuestionSys"), "@O", c.Int("@OptionSys"));
                    c.Insert("INSERT INTO QuestionDecisions (QuestionSys, OptionSys, NextQuestionSys) VALUES (@Q, @O, @N)", "@Q", c.Int("@QuestionSys"), "@O", c.Int("@OptionSys"), "@N", c.Int("@NextQuestionSys"));
                }
                return null;
            });
            Register("UpdateQuestionDecision", "@QuestionSys @NextQuestionSys", c =>
            {
                c.Execute("DELETE FROM QuestionDecisions WHERE QuestionSys = @Q AND OptionSys IS NULL", "@Q", c.Int("@QuestionSys"));
                c.Insert("INSERT INTO QuestionDecisions (QuestionSys, OptionSys, NextQuestionSys) VALUES (@Q, NULL, @N)", "@Q", c.Int("@QuestionSys"), "@N", c.Int("@NextQuestionSys"));
                return null;
            });
            Register("GetQuestionLocalization", "@QuestionSys @OrganizationSys @LocaleSys", c => One(c.Query(
                "SELECT QuestionSys, LocaleSys, QuestionText, OptionsCaption FROM QuestionLocalization WHERE QuestionSys = @Q AND (@LocaleSys IS NULL OR LocaleSys = @LocaleSys)",
                "@Q", c.Int("@QuestionSys"), "@LocaleSys", c.Int("@LocaleSys"))));
            Register("InsertUpdateQuestionLocalization", "@QuestionSys @QuestionText @OptionsCaption @OrganizationSys @LocaleSys", c =>
            {
                c.Execute("INSERT OR REPLACE INTO QuestionLocalization (QuestionSys, LocaleSys, QuestionText, OptionsCaption) VALUES (@Q, @L, @T, @O)",
                    "@Q", c.Int("@QuestionSys"), "@L", c.Int("@LocaleSys"), "@T", c.Str("@QuestionText"), "@O", c.Str("@OptionsCaption"));
                return One(c.Query("SELECT * FROM QuestionLocalization WHERE QuestionSys = @Q AND LocaleSys = @L", "@Q", c.Int("@QuestionSys"), "@L", c.Int("@LocaleSys")));
            });
            Register("GetQuestionAnswers", "@OrganizationSys @GuestLogSys", c => One(c.Query(
                @"SELECT a.QuestionAnswerSys, a.QuestionSys, a.GuestLogSys, a.CustomColumnOptionSys, a.Answer, a.AnswerDate, q.CustomColumnSys, q.QuestionText
                  FROM QuestionAnswers a JOIN Questions q ON q.QuestionSys = a.QuestionSys WHERE a.GuestLogSys = @G ORDER BY a.QuestionAnswerSys",
                "@G", c.Int("@GuestLogSys"))));
            Register("InsertUpdateQuestionAnswers", "@QuestionSys @GuestLogSys @CustomColumnOptionSys @Answer @AnswerDate", c =>
            {
                var args = new object[] { "@Q", c.Int("@QuestionSys"), "@G", c.Int("@GuestLogSys"), "@O", c.Int("@CustomColumnOptionSys"), "@A", c.Str("@Answer"), "@D", c.Date("@AnswerDate"), "@Now", DateTime.Now };
                if (c.Execute("UPDATE QuestionAnswers SET CustomColumnOptionSys = @O, Answer = @A, AnswerDate = @D WHERE QuestionSys = @Q AND GuestLogSys = @G", args) == 0)
                    c.Insert("INSERT INTO QuestionAnswers (QuestionSys, GuestLogSys, CustomColumnOptionSys, Answer, AnswerDate, DateCreated) VALUES (@Q, @G, @O, @A, @D, @Now)", args);
                return null;
            });

            // ---- pictures ----
            const string imageSelect = "SELECT ImageSys, ContactSys, UserSys, FileName, UploadedFileName, IsSignature, IsDefault, CurrentValue, DateCreated FROM Images ";
            Register("GetImages", "@ImageSys @CurrentValue @ContactSys @UserSys", c => One(c.Query(imageSelect +
                @"WHERE (@ImageSys IS NULL OR ImageSys = @ImageSys) AND (@CurrentValue IS NULL OR CurrentValue = @CurrentValue)
                    AND (@ContactSys IS NULL OR ContactSys = @ContactSys) AND (@UserSys IS NULL OR UserSys = @UserSys) ORDER BY ImageSys DESC",
                "@ImageSys", c.Int("@ImageSys"), "@CurrentValue", c.Bool("@CurrentValue"), "@ContactSys", c.Int("@ContactSys"), "@UserSys", c.Int("@UserSys"))));
            Register("GetMyPictures", "@ContactSys @UserSys", c => One(c.Query(imageSelect +
                "WHERE CurrentValue = 1 AND ContactSys = @ContactSys ORDER BY ImageSys DESC", "@ContactSys", c.Int("@ContactSys"))));
            Register("AddImage", "@UploadedFileName @Extension @UserSys @ContactSys @IsSignature @MakeDefault", c =>
            {
                var sys = c.Insert("INSERT INTO Images (ContactSys, UserSys, UploadedFileName, IsSignature, IsDefault, DateCreated) VALUES (@C, @U, @N, @S, @D, @Now)",
                    "@C", c.Int("@ContactSys"), "@U", c.Int("@UserSys"), "@N", c.Str("@UploadedFileName"), "@S", c.Bool("@IsSignature") ?? false, "@D", c.Bool("@MakeDefault") ?? false, "@Now", DateTime.Now);
                c.Execute("UPDATE Images SET FileName = @F WHERE ImageSys = @Sys", "@F", sys + (c.Str("@Extension") ?? ""), "@Sys", sys);
                if (c.Bool("@MakeDefault") == true)
                    c.Execute("UPDATE Users SET " + (c.Bool("@IsSignature") == true ? "SignatureSys" : "ImageSys") + " = @Sys WHERE ContactSys = @C", "@Sys", sys, "@C", c.Int("@ContactSys"));
                return One(c.Query(imageSelect + "WHERE ImageSys = @Sys", "@Sys", sys));
            });
            Register("DeleteImage", "@ImageSys @FileName", c =>
            {
                c.Execute("UPDATE Images SET CurrentValue = 0 WHERE ImageSys = @Sys", "@Sys", c.Int("@ImageSys"));
                c.Execute("DELETE FROM Pictures WHERE FileName = @F", "@F", c.Str("@FileName"));
                return null;
            });
            Register("UploadPicture", "@OrganizationSys @FileName @Data", c =>
            {
                c.Execute("INSERT OR REPLACE INTO Pictures (FileName, OrganizationSys, Data) VALUES (@F, @O, @D)", "@F", c.Str("@FileName"), "@O", c.Int("@OrganizationSys"), "@D", c.Raw("@Data"));
                return null;
            });
            Register("DownloadImage", "@OrganizationSys @FileName", c => One(c.Query("SELECT FileName, Data FROM Pictures WHERE FileName = @F", "@F", c.Str("@FileName"))));

            // ---- "here to see" profiles ----
            const string profileSelect =
                @"SELECT GuestHereToSeeProfileSys, OrganizationSys, ProfileName, DefaultProfile, FilterTypeOption, FilterTypeOption AS FilterType,
                         DisplayTypeOption, DisplayTypeOption AS DisplayType, DefaultSearch, CanBringGuests, coalesce(ShowAll, 0) AS ShowAll, CurrentValue FROM GuestHereToSeeProfiles ";
            Register("GetGuestHereToSeeProfiles", "@OrganizationSys", c => One(c.Query(profileSelect +
                "WHERE CurrentValue = 1 AND OrganizationSys = @O ORDER BY ProfileName", "@O", c.Int("@OrganizationSys"))));
            Register("GetGuestHereToSeeProfile", "@GuestHereToSeeProfileSys", c => One(c.Query(profileSelect +
                "WHERE GuestHereToSeeProfileSys = @Sys", "@Sys", c.Int("@GuestHereToSeeProfileSys"))));
            Register("GetGuestHereToSeeDefaultProfile", "@OrganizationSys", c => One(c.Query(profileSelect +
                "WHERE CurrentValue = 1 AND OrganizationSys = @O AND DefaultProfile = 1", "@O", c.Int("@OrganizationSys"))));
            Register("InsertGuestHereToSeeProfile", "@ProfileName @OrganizationSys @FilterTypeOption @DisplayTypeOption @DefaultSearch @CanBringGuests", c =>
            {
                var sys = c.Insert(@"INSERT INTO GuestHereToSeeProfiles (OrganizationSys, ProfileName, FilterTypeOption, DisplayTypeOption, DefaultSearch, CanBringGuests)
                                     VALUES (@O, @N, @F, @D, @S, @B)", "@O", c.Int("@OrganizationSys"), "@N", c.Str("@ProfileName"), "@F", c.Int("@FilterTypeOption"),
                    "@D", c.Int("@DisplayTypeOption"), "@S", c.Str("@DefaultSearch"), "@B", c.Str("@CanBringGuests"));
                return One(c.Query(profileSelect + "WHERE GuestHereToSeeProfileSys = @Sys", "@Sys", sys));
            });
            Register("DeleteGuestHereToSeeProfile", "@GuestHereToSeeProfileSys", c =>
            {
                c.Execute("UPDATE GuestHereToSeeProfiles SET CurrentValue = 0 WHERE GuestHereToSeeProfileSys = @Sys", "@Sys", c.Int("@GuestHereToSeeProfileSys"));
                return null;
            });
            Register("CloneGuestHereToSeeProfile", "@GuestHereToSeeProfileSys", c =>
            {
                var source = c.Int("@GuestHereToSeeProfileSys");
                var sys = c.Insert(@"INSERT INTO GuestHereToSeeProfiles (OrganizationSys, ProfileName, DefaultProfile, FilterTypeOption, DisplayTypeOption, DefaultSearch, CanBringGuests, ShowAll)
                                     SELECT OrganizationSys, ProfileName || ' (copy)', 0, FilterTypeOption, DisplayTypeOption, DefaultSearch, CanBringGuests, ShowAll
                                     FROM GuestHereToSeeProfiles WHERE GuestHereToSeeProfileSys = @Source", "@Source", source);
                c.Execute("INSERT INTO GuestHereToSeeProfileDetails (GuestHereToSeeProfileSys, FilterSys) SELECT @New, FilterSys FROM GuestHereToSeeProfileDetails WHERE GuestHereToSeeProfileSys = @Source",
                    "@New", sys, "@Source", source);
                return One(c.Query(profileSelect + "WHERE GuestHereToSeeProfileSys = @Sys", "@Sys", sys));
            });
            // The people (FilterTypeOption 1: staff, by ContactSys) or groups (2) a visitor may pick: those of the profile's details, or all
            // of the organisation when it has none or ShowAll (the admin's filter saves no details when every one is checked).
            Register("GetGuestHereToSeeProfileDetails", "@GuestHereToSeeProfileSys", c => One(c.Query(
                @"SELECT p.GuestHereToSeeProfileSys, coalesce(g.GroupSys, u.ContactSys) AS FilterSys, coalesce(g.GroupSys, u.ContactSys) AS EntitySys,
                         p.FilterTypeOption AS FilterType, coalesce(p.ShowAll, 0) AS ShowAll,
                         coalesce(g.GroupName, trim(coalesce(u.FirstName, '') || ' ' || coalesce(u.LastName, ''))) AS Name,
                         u.ContactSys, u.FirstName, u.LastName, g.GroupSys, g.GroupName
                  FROM GuestHereToSeeProfiles p
                  LEFT JOIN Groups g ON p.FilterTypeOption = 2 AND g.OrganizationSys = p.OrganizationSys AND g.CurrentValue = 1
                  LEFT JOIN Users u ON coalesce(p.FilterTypeOption, 1) <> 2 AND u.OrganizationSys = p.OrganizationSys AND u.UserTypeSys = 1 AND u.CurrentValue = 1
                  WHERE p.GuestHereToSeeProfileSys = @Sys AND coalesce(g.GroupSys, u.ContactSys) IS NOT NULL
                    AND (coalesce(p.ShowAll, 0) = 1 OR NOT EXISTS (SELECT 1 FROM GuestHereToSeeProfileDetails d WHERE d.GuestHereToSeeProfileSys = @Sys)
                         OR coalesce(g.GroupSys, u.ContactSys) IN (SELECT d.FilterSys FROM GuestHereToSeeProfileDetails d WHERE d.GuestHereToSeeProfileSys = @Sys))
                  ORDER BY g.GroupName, u.LastName, u.FirstName", "@Sys", c.Int("@GuestHereToSeeProfileSys"))));
            Register("DeleteGuestHereToSeeProfileDetails", "@GuestHereToSeeProfileSys", c =>
            {
                c.Execute("DELETE FROM GuestHereToSeeProfileDetails WHERE GuestHereToSeeProfileSys = @Sys", "@Sys", c.Int("@GuestHereToSeeProfileSys"));
                return null;
            });
            Register("InsertGuestHereToSeeProfileDetails", "@GuestHereToSeeProfileSys @FilterSys", c =>
            {
                c.Insert("INSERT INTO GuestHereToSeeProfileDetails (GuestHereToSeeProfileSys, FilterSys) VALUES (@Sys, @F)", "@Sys", c.Int("@GuestHereToSeeProfileSys"), "@F", c.Int("@FilterSys"));
                return null;
            });

            // ---- devices, biometrics, screening ----
            Register("GetIOTDevices", "@OrganizationSys", c => One(c.Query(
                "SELECT * FROM IOTDevices WHERE CurrentValue = 1 AND (@O IS NULL OR OrganizationSys = @O) ORDER BY IOTDeviceSys", "@O", c.Int("@OrganizationSys"))));
            Register("InsertUpdateIOTDevice", "@IOTDeviceSys @IOTDeviceName @IpAddress @Port @Terminal @OptCredential @DeviceTypeId @IOTRuleSys @CurrentValue @UserSys @OrganizationSys", c =>
            {
                var args = new object[] { "@Sys", c.Int("@IOTDeviceSys"), "@Name", c.Str("@IOTDeviceName"), "@Ip", c.Str("@IpAddress"), "@Port", c.Str("@Port"),
                    "@Terminal", c.Str("@Terminal"), "@Cred", c.Str("@OptCredential"), "@Type", c.Str("@DeviceTypeId"), "@Rule", c.Int("@IOTRuleSys"),
                    "@Current", c.Bool("@CurrentValue") ?? true, "@O", c.Int("@OrganizationSys") };
                long sys = c.Int("@IOTDeviceSys") ?? 0;
                if (sys <= 0 || c.Execute(@"UPDATE IOTDevices SET IOTDeviceName = @Name, IpAddress = @Ip, Port = @Port, Terminal = @Terminal, OptCredential = @Cred,
                        DeviceTypeId = @Type, IOTRuleSys = @Rule, CurrentValue = @Current, OrganizationSys = coalesce(@O, OrganizationSys) WHERE IOTDeviceSys = @Sys", args) == 0)
                    sys = c.Insert(@"INSERT INTO IOTDevices (OrganizationSys, IOTDeviceName, IpAddress, Port, Terminal, OptCredential, DeviceTypeId, IOTRuleSys, CurrentValue)
                        VALUES (@O, @Name, @Ip, @Port, @Terminal, @Cred, @Type, @Rule, @Current)", args);
                return One(c.Query("SELECT * FROM IOTDevices WHERE IOTDeviceSys = @Sys", "@Sys", sys));
            });
            Register("GetBiometrics", "@OrganizationSys", c => One(c.Query(
                "SELECT BiometricSys, BiometricID, ContactSys, ContactName, CurrentValue FROM Biometrics WHERE (@O IS NULL OR OrganizationSys = @O) ORDER BY BiometricSys",
                "@O", c.Int("@OrganizationSys"))));
            Register("InsertUpdateBiometrics", "@BiometricSys @BiometricID @ContactName @OrganizationSys @ContactSys @GuestLogSys", c =>
            {
                var args = new object[] { "@Sys", c.Int("@BiometricSys"), "@Id", c.Str("@BiometricID"), "@Name", c.Str("@ContactName"), "@O", c.Int("@OrganizationSys"),
                    "@C", c.Int("@ContactSys"), "@G", c.Int("@GuestLogSys") };
                long sys = c.Int("@BiometricSys") ?? 0;
                if (sys <= 0 || c.Execute(@"UPDATE Biometrics SET BiometricID = coalesce(@Id, BiometricID), ContactName = coalesce(@Name, ContactName),
                        ContactSys = coalesce(@C, ContactSys), GuestLogSys = coalesce(@G, GuestLogSys) WHERE BiometricSys = @Sys", args) == 0)
                {
                    sys = c.Insert("INSERT INTO Biometrics (BiometricID, ContactName, OrganizationSys, ContactSys, GuestLogSys) VALUES (@Id, @Name, @O, @C, @G)", args);
                    if (!c.Has("@BiometricID")) c.Execute("UPDATE Biometrics SET BiometricID = BiometricSys WHERE BiometricSys = @Sys", "@Sys", sys);
                }
                c.Execute("UPDATE Users SET BiometricID = (SELECT BiometricID FROM Biometrics WHERE BiometricSys = @Sys) WHERE ContactSys = @C", "@Sys", sys, "@C", c.Int("@ContactSys"));
                return One(c.Query("SELECT BiometricSys, BiometricID, ContactSys, ContactName, CurrentValue FROM Biometrics WHERE BiometricSys = @Sys", "@Sys", sys));
            });
            Register("FlagBiometricForDelete", "@BiometricID", c =>
            {
                c.Execute("UPDATE Biometrics SET CurrentValue = 0 WHERE BiometricID = @Id", "@Id", c.Str("@BiometricID"));
                return null;
            });
            Register("InsertUpdateScreeningSetting",
                "@ScreeningSettingSys @TemperatureMin @TemperatureMax @AlertEmail @TemperatureServicePort @AllowManualTemperatureEntry @FailStatusSysGuest @FailStatusSysStaff @PassStatusSysGuest @PassStatusSysStaff @ForwardingAddress @HideTemperature @ShowCelcius @FailMessageToGuest @FailMessageToStaff @CurrentValue",
                c =>
                {
                    var names = new[] { "TemperatureMin", "TemperatureMax", "AlertEmail", "TemperatureServicePort", "AllowManualTemperatureEntry", "FailStatusSysGuest", "FailStatusSysStaff",
                        "PassStatusSysGuest", "PassStatusSysStaff", "ForwardingAddress", "HideTemperature", "ShowCelcius", "FailMessageToGuest", "FailMessageToStaff", "CurrentValue" };
                    var args = names.SelectMany(n => new[] { "@" + n, c.Raw("@" + n) }).Concat(new object[] { "@Sys", c.Int("@ScreeningSettingSys") }).ToArray();
                    long sys = c.Int("@ScreeningSettingSys") ?? 0;
                    if (sys <= 0 || c.Execute("UPDATE ScreeningSettings SET " + string.Join(", ", names.Select(n => n + " = @" + n)) + " WHERE ScreeningSettingSys = @Sys", args) == 0)
                        sys = c.Insert("INSERT INTO ScreeningSettings (" + string.Join(", ", names) + ") VALUES (" + string.Join(", ", names.Select(n => "@" + n)) + ")", args);
                    return One(c.Query("SELECT ScreeningSettingSys FROM ScreeningSettings WHERE ScreeningSettingSys = @Sys", "@Sys", sys));
                });

            // ---- the fingerprint service: samples are matched by their bytes ----
            Register("FP_Enroll", "@UserSys @OrganizationSys @Image1 @Image2 @Image3", c =>
            {
                foreach (var n in new[] { "@Image1", "@Image2", "@Image3" })
                    if (c.Raw(n) is byte[] img && img.Length > 0)
                        c.Insert("INSERT INTO FingerprintEnrollments (UserSys, OrganizationSys, Image) VALUES (@U, @O, @I)", "@U", c.Int("@UserSys"), "@O", c.Int("@OrganizationSys"), "@I", img);
                return null;
            });
            Register("FP_Identify", "@OrganizationSys @Image @UserSys", c => One(c.Query(
                "SELECT UserSys FROM FingerprintEnrollments WHERE Image = @I AND (@O IS NULL OR OrganizationSys = @O) AND (@U IS NULL OR UserSys = @U) LIMIT 1",
                "@I", c.Raw("@Image") ?? new byte[0], "@O", c.Int("@OrganizationSys"), "@U", c.Int("@UserSys"))));
            Register("FP_GetImages", "@UserSys @OrganizationSys", c => One(c.Query(
                "SELECT Image FROM FingerprintEnrollments WHERE UserSys = @U ORDER BY FingerprintEnrollmentSys", "@U", c.Int("@UserSys"))));
            Register("FP_RemoveEnrollment", "@UserSys @OrganizationSys", c =>
            {
                c.Execute("DELETE FROM FingerprintEnrollments WHERE UserSys = @U", "@U", c.Int("@UserSys"));
                return null;
            });

            // ---- the email alerts queued (Emails) from the start up to the end, for the admin's log ----
            Register("eb_GetDispatchQueue", "@StartDateTime @EndDateTime", c => One(c.Query(
                "SELECT DateCreated, EmailAddress, Subject, EmailBody, FromName, FromAddress FROM Emails WHERE DateCreated >= @Start AND DateCreated < @End ORDER BY DateCreated",
                "@Start", c.Date("@StartDateTime"), "@End", c.Date("@EndDateTime"))));
        }
    }
}
