-- Schema of the store behind stubs/DAEIOBoard (SQLite), applied once to a new data file.
-- Column names are those the kiosk reads from the server's results.
CREATE TABLE Organizations (OrganizationSys INTEGER PRIMARY KEY, OrganizationName TEXT NOT NULL, LicenseKey TEXT NULL, Healthcare BIT NOT NULL DEFAULT 0,
  Intranet INTEGER NOT NULL DEFAULT 0, InStatusSys INTEGER NULL, OutStatusSys INTEGER NULL);
CREATE TABLE Statuses (StatusSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NOT NULL, Status TEXT NOT NULL, StatusTypeName TEXT NOT NULL, ColorCode TEXT NULL,
  DisplayOrder INTEGER NULL, RequireComment BIT NOT NULL DEFAULT 0, ClearFieldsAfterFirstSelect BIT NOT NULL DEFAULT 0, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE Locations (OrganizationLocationSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NOT NULL, LocationName TEXT NOT NULL, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE Locales (LocaleSys INTEGER PRIMARY KEY, localeIdentifier TEXT NOT NULL, LocaleName TEXT NULL, RightToLeft BIT NOT NULL DEFAULT 0, Enabled BIT NOT NULL DEFAULT 1);
CREATE TABLE Users (UserSys INTEGER PRIMARY KEY, ContactSys INTEGER NULL UNIQUE, OrganizationSys INTEGER NOT NULL, UserName TEXT NULL, Password TEXT NULL,
  UserID TEXT NULL, UserPIN TEXT NULL, FirstName TEXT NULL, LastName TEXT NULL, Email TEXT NULL, CompanyName TEXT NULL, AccountSys INTEGER NULL,
  UserTypeSys INTEGER NOT NULL DEFAULT 1, Guest BIT NOT NULL DEFAULT 0, NotificationsDisabled BIT NOT NULL DEFAULT 0, BiometricID TEXT NULL,
  ContactPictureLocation TEXT NULL, ImageSys INTEGER NULL, SignatureSys INTEGER NULL, StatusHistorySys INTEGER NULL, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE StatusHistory (StatusHistorySys INTEGER PRIMARY KEY, ContactSys INTEGER NOT NULL, StatusSys INTEGER NOT NULL, Comment TEXT NULL, ReturningDate DATETIME NULL,
  ReturningTime TEXT NULL, LocationSys INTEGER NULL, AccountSys INTEGER NULL, UserSys INTEGER NULL, SessionSys INTEGER NULL, NotificationsWatch INTEGER NULL,
  DateUpdated DATETIME NOT NULL, Modified BIT NOT NULL DEFAULT 0, Paid BIT NOT NULL DEFAULT 0, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE Notes (NoteSys INTEGER PRIMARY KEY, ContactSys INTEGER NOT NULL, EnteredBySys INTEGER NULL, NoteText TEXT NULL, DateEntered DATETIME NOT NULL,
  DateRead DATETIME NULL, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE Sessions (SessionSys INTEGER PRIMARY KEY, UserSys INTEGER NULL, SessionDetails TEXT NULL, ComputerName TEXT NULL, IPAddress TEXT NULL, DateCreated DATETIME NOT NULL, DateEnded DATETIME NULL);
CREATE TABLE DeviceInfo (DeviceInfoSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NULL, BiosID TEXT NULL, LocaleSys INTEGER NULL, DateCreated DATETIME NOT NULL);
CREATE TABLE StatusButtons (StatusButtonSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NOT NULL, ButtonCaption TEXT NULL, MappingStatusSys INTEGER NULL,
  UseStatusColor BIT NOT NULL DEFAULT 0, UseUnknownReturningTime BIT NOT NULL DEFAULT 0, IsCustom BIT NOT NULL DEFAULT 0, DisplayOrder INTEGER NULL);
CREATE TABLE ReturningButtons (ReturningButtonSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NOT NULL, ButtonCaption TEXT NULL, AmountOfTime INTEGER NULL,
  UnitOfTime TEXT NULL, AtHour TEXT NULL, IsUnknown BIT NOT NULL DEFAULT 0, IsCustom BIT NOT NULL DEFAULT 0, DisplayOrder INTEGER NULL);
CREATE TABLE Groups (GroupSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NOT NULL, GroupName TEXT NOT NULL, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE GroupUsers (GroupSys INTEGER NOT NULL, ContactSys INTEGER NOT NULL, PRIMARY KEY (GroupSys, ContactSys));
CREATE TABLE Accounts (AccountSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NOT NULL, AccountName TEXT NOT NULL, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE ScreeningSettings (ScreeningSettingSys INTEGER PRIMARY KEY, TemperatureMin DECIMAL NULL, TemperatureMax DECIMAL NULL, AlertEmail TEXT NULL,
  TemperatureServicePort INTEGER NULL, AllowManualTemperatureEntry BIT NULL, FailStatusSysGuest INTEGER NULL, FailStatusSysStaff INTEGER NULL,
  PassStatusSysGuest INTEGER NULL, PassStatusSysStaff INTEGER NULL, ForwardingAddress TEXT NULL, HideTemperature BIT NULL, ShowCelcius BIT NULL,
  FailMessageToGuest TEXT NULL, FailMessageToStaff TEXT NULL, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE QuestionProfiles (QuestionProfileSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NOT NULL, ProfileName TEXT NULL, DefaultProfile BIT NOT NULL DEFAULT 0,
  ScreeningSettingSys INTEGER NULL, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE Versions (VersionSys INTEGER PRIMARY KEY, ProductSys INTEGER NULL, VersionNumber TEXT NULL, HttpURL TEXT NULL);
CREATE TABLE UserIntegrations (UserIntegrationSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NOT NULL, IntegrationName TEXT NULL, IntegrationID TEXT NULL, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE Anomalies (AnomalySys INTEGER PRIMARY KEY, SQLString TEXT NULL, ErrorMessage TEXT NULL, DateCreated DATETIME NOT NULL);

-- The least the kiosk needs to start: one organisation (no licence key), its statuses In and Out, one location.
INSERT INTO Organizations (OrganizationSys, OrganizationName, InStatusSys, OutStatusSys) VALUES (1, 'Organization', 1, 2);
INSERT INTO Statuses (StatusSys, OrganizationSys, Status, StatusTypeName, DisplayOrder) VALUES (1, 1, 'In', 'In', 1);
INSERT INTO Statuses (StatusSys, OrganizationSys, Status, StatusTypeName, DisplayOrder) VALUES (2, 1, 'Out', 'Out', 2);
INSERT INTO Locations (OrganizationLocationSys, OrganizationSys, LocationName) VALUES (1, 1, 'Main');

-- Custom columns (the fields of a contact or visit), their options, values and the guest questions built on them.
CREATE TABLE DataTypeFormats (DataTypeFormatSys INTEGER PRIMARY KEY, DataTypeFormatName TEXT NULL, StringDataFormat TEXT NULL, SettingValueTypeSys INTEGER NULL);
CREATE TABLE ExtendedProperties (ExtendedPropertySys INTEGER PRIMARY KEY, ExtendedPropertyName TEXT NULL, DefaultValue TEXT NULL);
CREATE TABLE CustomColumns (CustomColumnSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NOT NULL, ColumnName TEXT NOT NULL, SettingValueTypeSys INTEGER NOT NULL DEFAULT 1,
  MappedColumn INTEGER NULL, MappedColumnName TEXT NULL, DataTypeFormatSys INTEGER NULL, ColumnCategorySys INTEGER NULL, ProfileSys INTEGER NULL, FileSys INTEGER NULL,
  DefaultText TEXT NULL, AutoAccountForTimezone BIT NOT NULL DEFAULT 0, IsVisibleInKioskView BIT NOT NULL DEFAULT 1, ForGuests BIT NOT NULL DEFAULT 1,
  IsSystem BIT NOT NULL DEFAULT 0, CurrentValue BIT NOT NULL DEFAULT 1, ShowOptionAsButton BIT NOT NULL DEFAULT 0);
CREATE TABLE CustomColumnOptions (CustomColumnOptionSys INTEGER PRIMARY KEY, CustomColumnSys INTEGER NOT NULL, OrganizationSys INTEGER NULL, OptionName TEXT NULL,
  Description TEXT NULL, DisplayOrder INTEGER NULL, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE CustomColumnOptionLocalization (CustomColumnOptionSys INTEGER NOT NULL, LocaleSys INTEGER NOT NULL, OptionName TEXT NULL, PRIMARY KEY (CustomColumnOptionSys, LocaleSys));
CREATE TABLE CustomColumnValues (CustomColumnValueSys INTEGER PRIMARY KEY, ContactSys INTEGER NOT NULL, CustomColumnSys INTEGER NOT NULL, GuestLogSys INTEGER NULL,
  ColumnValue TEXT NULL, DateUpdated DATETIME NOT NULL);
CREATE TABLE ExtendedPropertyValues (ExtendedPropertyValueSys INTEGER PRIMARY KEY, QuestionSys INTEGER NULL, CustomColumnSys INTEGER NULL, ExtendedPropertySys INTEGER NOT NULL, Value TEXT NULL);
CREATE TABLE Questions (QuestionSys INTEGER PRIMARY KEY, CustomColumnSys INTEGER NOT NULL, QuestionProfileSys INTEGER NULL, QuestionText TEXT NULL, OptionsCaption TEXT NULL,
  DefaultValue TEXT NULL, DisplayQuestion BIT NOT NULL DEFAULT 1, Required BIT NOT NULL DEFAULT 0, DisplayOrder INTEGER NULL, CurrentValue BIT NOT NULL DEFAULT 1,
  DateCreated DATETIME NULL);
CREATE TABLE QuestionLocalization (QuestionSys INTEGER NOT NULL, LocaleSys INTEGER NOT NULL, QuestionText TEXT NULL, OptionsCaption TEXT NULL, PRIMARY KEY (QuestionSys, LocaleSys));
CREATE TABLE QuestionDecisions (QuestionDecisionSys INTEGER PRIMARY KEY, QuestionSys INTEGER NOT NULL, OptionSys INTEGER NULL, NextQuestionSys INTEGER NULL);
CREATE TABLE QuestionAnswers (QuestionAnswerSys INTEGER PRIMARY KEY, QuestionSys INTEGER NOT NULL, GuestLogSys INTEGER NULL, CustomColumnOptionSys INTEGER NULL,
  Answer TEXT NULL, AnswerDate DATETIME NULL, DateCreated DATETIME NOT NULL);

-- Label templates, files and pictures.
CREATE TABLE PrintTemplates (PrintTemplateSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NOT NULL, Name TEXT NOT NULL, TemplateData BLOB NULL);
CREATE TABLE Files (FileSys INTEGER PRIMARY KEY, OriginalFileName TEXT NULL, FileData BLOB NULL, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE Images (ImageSys INTEGER PRIMARY KEY, ContactSys INTEGER NULL, UserSys INTEGER NULL, FileName TEXT NULL, UploadedFileName TEXT NULL,
  IsSignature BIT NOT NULL DEFAULT 0, IsDefault BIT NOT NULL DEFAULT 0, CurrentValue BIT NOT NULL DEFAULT 1, DateCreated DATETIME NOT NULL);
CREATE TABLE Pictures (FileName TEXT NOT NULL, OrganizationSys INTEGER NULL, Data BLOB NULL, PRIMARY KEY (FileName));

-- "Here to see" profiles, devices, biometrics.
CREATE TABLE GuestHereToSeeProfiles (GuestHereToSeeProfileSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NOT NULL, ProfileName TEXT NULL, DefaultProfile BIT NOT NULL DEFAULT 0,
  FilterTypeOption INTEGER NULL, DisplayTypeOption INTEGER NULL, DefaultSearch TEXT NULL, CanBringGuests TEXT NULL, ShowAll BIT NULL, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE GuestHereToSeeProfileDetails (GuestHereToSeeProfileSys INTEGER NOT NULL, FilterSys INTEGER NOT NULL);
CREATE TABLE IOTDevices (IOTDeviceSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NULL, IOTDeviceName TEXT NULL, IpAddress TEXT NULL, Port TEXT NULL, Terminal TEXT NULL,
  OptCredential TEXT NULL, DeviceTypeId TEXT NULL, IOTRuleSys INTEGER NULL, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE Biometrics (BiometricSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NULL, BiometricID TEXT NULL, ContactSys INTEGER NULL, ContactName TEXT NULL,
  GuestLogSys INTEGER NULL, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE FingerprintEnrollments (FingerprintEnrollmentSys INTEGER PRIMARY KEY, UserSys INTEGER NOT NULL, OrganizationSys INTEGER NULL, Image BLOB NOT NULL);

-- Visits: one row a sign-in, closed at sign-out; messages the server would mail are kept.
CREATE TABLE GuestLogs (GuestLogSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NOT NULL, ContactSys INTEGER NOT NULL, UserSys INTEGER NULL, UserTypeSys INTEGER NULL,
  ToSeeContactSys INTEGER NULL, ToSeeGroupSys INTEGER NULL, LocationSys INTEGER NULL, DeviceInfoSys INTEGER NULL, StatusSys INTEGER NULL, StatusHistorySys INTEGER NULL,
  GovernmentID TEXT NULL, IsFailed BIT NOT NULL DEFAULT 0, SignInTime DATETIME NOT NULL, SignOutTime DATETIME NULL);
CREATE TABLE Emails (EmailSys INTEGER PRIMARY KEY, EmailAddress TEXT NULL, Subject TEXT NULL, EmailBody TEXT NULL, FromName TEXT NULL, FromAddress TEXT NULL,
  UserSys INTEGER NULL, TemplateTypeSys INTEGER NULL, ToContactSys INTEGER NULL, DateCreated DATETIME NOT NULL);
CREATE TABLE PendingNotifications (PendingNotificationSys INTEGER PRIMARY KEY, ContactSys INTEGER NULL, OrganizationSys INTEGER NULL, StatusSys INTEGER NULL,
  StatusHistorySys INTEGER NULL, GuestLogSys INTEGER NULL, ToSeeContactSys INTEGER NULL, ToSeeGroupSys INTEGER NULL, DeviceInfoSys INTEGER NULL, DateCreated DATETIME NOT NULL);

-- Status boards (views) and their columns, filters and group headers; HTML boards; device filters.
CREATE TABLE Views (ViewSys INTEGER PRIMARY KEY, ViewName TEXT NULL, OrganizationSys INTEGER NULL, UserSys INTEGER NULL, FontSize REAL NULL, HeaderColor TEXT NULL,
  RepeatColumns INTEGER NULL, ContactSys INTEGER NULL, RefreshInterval INTEGER NULL, FilterLocationSys INTEGER NULL, FilterStatusSys INTEGER NULL,
  ShowColumnHeaders BIT NULL, ShowRefreshingIn BIT NULL, DisplayGuests BIT NULL, DisplayUsers BIT NULL, FilterStatusLocationSys INTEGER NULL, FilterGroupSys INTEGER NULL,
  ColorReferenceSys INTEGER NULL, AutoScroll BIT NULL, AutoScrollInterval INTEGER NULL, Grouping BIT NULL, SubGroupByType INTEGER NULL, GroupByTypeSys INTEGER NULL,
  GroupScrollInterval INTEGER NULL, ShowEmptyGroups BIT NULL, BoardType INTEGER NULL, HTMLStatusBoardSys INTEGER NULL, DisplayResources BIT NULL, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE ViewCustomColumns (ViewCustomColumnSys INTEGER PRIMARY KEY, ViewSys INTEGER NOT NULL, CustomColumnSys INTEGER NOT NULL, ColumnWidth INTEGER NULL,
  ColumnDisplayOrder INTEGER NULL, UseStatusColor BIT NULL, CustomDisplayName TEXT NULL);
CREATE TABLE ViewFilters (ViewFilterSys INTEGER PRIMARY KEY, ViewSys INTEGER NOT NULL, ViewFilterTypeSys INTEGER NOT NULL, EntitySys INTEGER NULL);
CREATE TABLE ViewGroupByHeaders (ViewGroupByHeaderSys INTEGER PRIMARY KEY, ViewSys INTEGER NOT NULL, ViewGroupByTypeSys INTEGER NULL, EntitySys INTEGER NULL,
  CustomDisplayName TEXT NULL, BackColor TEXT NULL, ForeColor TEXT NULL);
CREATE TABLE HTMLStatusBoards (HTMLStatusBoardSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NULL, HTMLStatusBoardName TEXT NULL, HTMLStatusBoardTypeSys INTEGER NULL,
  BoardCode TEXT NULL, BoardLayout TEXT NULL, AdapterLayout TEXT NULL, BoardStyle TEXT NULL, BoardVersion INTEGER NOT NULL DEFAULT 1);
CREATE TABLE DeviceFilters (DeviceFilterSys INTEGER PRIMARY KEY, DeviceInfoSys INTEGER NOT NULL, DeviceFilterTypeSys INTEGER NOT NULL, EntitySys INTEGER NULL);

-- Rooms and other resources, their status and events.
CREATE TABLE Resources (ResourceSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NOT NULL, ResourceName TEXT NOT NULL, ResourceDescription TEXT NULL, ModelNumber TEXT NULL,
  SerialNumber TEXT NULL, CurrentValue BIT NOT NULL DEFAULT 1);
CREATE TABLE ResourceStatusHistory (ResourceStatusHistorySys INTEGER PRIMARY KEY, ResourceSys INTEGER NOT NULL, IsAvailable BIT NOT NULL, UserSys INTEGER NULL,
  SessionSys INTEGER NULL, DateUpdated DATETIME NOT NULL);
CREATE TABLE Events (EventSys INTEGER PRIMARY KEY, OrganizationSys INTEGER NULL, EventName TEXT NULL, EventDescription TEXT NULL, StartDateTime DATETIME NOT NULL,
  EndDateTime DATETIME NOT NULL, UserSys INTEGER NULL, ContactSys INTEGER NULL, AllDay BIT NULL, ResourceSysString TEXT NULL, ContactSysString TEXT NULL,
  AccountSys INTEGER NULL, LocationSys INTEGER NULL, Recurrence BIT NULL, PrivateNote TEXT NULL, FutureStatus INTEGER NULL, AutoReturnStatus INTEGER NULL,
  FutureStatusMessage TEXT NULL, ScheduleDescription TEXT NULL, CurrentValue BIT NOT NULL DEFAULT 1);

-- The server's web endpoints: what they were sent, and the watch list the background check reads.
CREATE TABLE WebRequests (WebRequestSys INTEGER PRIMARY KEY, Method TEXT NOT NULL, Path TEXT NOT NULL, Body TEXT NULL, HookSecret TEXT NULL, DateCreated DATETIME NOT NULL);
CREATE TABLE WatchlistRecords (WatchlistRecordSys INTEGER PRIMARY KEY, FirstName TEXT NULL, MiddleName TEXT NULL, LastName TEXT NULL, DOB DATETIME NULL,
  Category TEXT NULL, ImageUrl TEXT NULL, Height TEXT NULL, Weight TEXT NULL);
