-- DMS database (MariaDB, sql_mode MSSQL): tables that DMSClient (003), PMClassLib (002) and DataAnalyser (001) use.
-- CW_* tables hold the records imported from the field-recording app; each CW row is keyed by the
-- recording user (UserID) and that user's own id (FarmerID, FieldID, FieldCroppingID, ProductCode), and carries a
-- DMS identity (PM...ID). RecordStatus: < 180 live, < 201 not deleted, 201 deleted; PROCHECK_* rows: < 3 live.

-- Users, sessions, permissions, captions, configuration ---------------------------------------------------------------
CREATE TABLE PM_Users (
  UserID INT AUTO_INCREMENT PRIMARY KEY,
  FullName VARCHAR(255) NOT NULL,
  UserName VARCHAR(255) NULL,
  Password VARCHAR(255) NULL,            -- Encoder text (TripleDES, SystemGlobals.encPassword); NULL = no DMS login
  Position VARCHAR(255) NULL,
  EMail VARCHAR(255) NULL,
  LeftCompany BIT NOT NULL DEFAULT 0,
  Administrator BIT NOT NULL DEFAULT 0,
  ButtonPermissions VARCHAR(4000) NULL,
  ButtonMenuPermissions VARCHAR(4000) NULL,
  DataGroupID INT NULL,
  CWUser BIT NOT NULL DEFAULT 0,
  IsUserGroup BIT NOT NULL DEFAULT 0,
  ParentUserID INT NULL,
  CropGroupID INT NULL,
  FDSDeletePermission BIT NOT NULL DEFAULT 0,
  LicenseNumber VARCHAR(50) NULL,
  ProgramID INT NULL,
  CWVersion VARCHAR(20) NULL,
  PMPassword VARCHAR(255) NULL,          -- Encoder text (Rijndael) for the PMClassLib login (view PM_User)
  PMLocaleID INT NULL,
  LastImport DATETIME NULL,
  LastUpdate DATETIME NULL,
  UNIQUE KEY (UserName)                  -- a login name is taken once (groups have none)
);

CREATE TABLE PM_UserLog (
  UserLogID INT AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL,
  Workstation VARCHAR(255) NULL,
  WindowsUser VARCHAR(255) NULL,
  AppName VARCHAR(255) NULL,
  AppVersion VARCHAR(50) NULL,
  LoggedIn DATETIME NULL,
  LoggedOut DATETIME NULL,
  Active BIT NOT NULL DEFAULT 1,
  Terminate BIT NOT NULL DEFAULT 0
);

CREATE TABLE PM_UserCaptions (
  UserCaptionID INT AUTO_INCREMENT PRIMARY KEY,
  LCID INT NULL,
  CaptionType INT NOT NULL,              -- 1 column caption, 2 application caption, 3 form control
  ResourceID VARCHAR(255) NULL,
  ModuleName VARCHAR(100) NULL,
  FormName VARCHAR(100) NULL,
  ControlName VARCHAR(255) NULL,
  UserCaption VARCHAR(255) NULL,
  ControlVisible BIT NOT NULL DEFAULT 1,
  ControlEnabled BIT NOT NULL DEFAULT 1,
  RecordStatus INT NOT NULL DEFAULT 0,
  Updated DATETIME NULL
);

CREATE TABLE APP_Menu (MenuID INT PRIMARY KEY, MenuName VARCHAR(100) NOT NULL);
CREATE TABLE APP_Kiosk (KioskID INT PRIMARY KEY, KioskName VARCHAR(100) NOT NULL);
CREATE TABLE PM_UserPermissions (
  UserID INT NOT NULL,
  PermissionTitle INT NOT NULL,          -- APP_Menu.MenuID or APP_Kiosk.KioskID
  PermissionType INT NOT NULL,
  PermissionAllow BIT NOT NULL DEFAULT 1,
  PRIMARY KEY (UserID, PermissionTitle, PermissionType)
);

CREATE TABLE PM_ErrorLog (
  ErrorLogID INT AUTO_INCREMENT PRIMARY KEY,
  ErrorSource VARCHAR(255) NULL, ErrorDescription TEXT NULL, StackTrace TEXT NULL,
  AppName VARCHAR(255) NULL, AppVersion VARCHAR(50) NULL, Workstation VARCHAR(255) NULL, LoggedUserID INT NULL,
  Logged DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE PM_Notification (
  NotificationID INT AUTO_INCREMENT PRIMARY KEY,
  SendFrom VARCHAR(255) NULL, SendTo VARCHAR(1000) NULL, Subject VARCHAR(255) NULL, MessageBody TEXT NULL,
  AttachmentTitle VARCHAR(255) NULL, Attachment LONGBLOB NULL,
  Sent DATETIME NULL, Created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE APP_CountryLocales (
  PMLocaleID INT PRIMARY KEY,
  LCID INT NOT NULL,
  StringCode VARCHAR(20) NOT NULL,
  Description VARCHAR(100) NOT NULL
);

CREATE TABLE APP_Config (OptionID INT PRIMARY KEY, OptionName VARCHAR(100) NULL, OptionValue VARCHAR(1000) NULL);

CREATE TABLE APP_CustomReports (
  ReportID INT AUTO_INCREMENT PRIMARY KEY,
  ModuleName VARCHAR(100) NOT NULL, XMLFileName VARCHAR(255) NOT NULL, ReportName VARCHAR(100) NOT NULL,
  ReportTitle VARCHAR(255) NULL, ReportXML LONGTEXT NULL,
  CustomSize BIT NOT NULL DEFAULT 0, CustomHeight INT NULL, CustomWidth INT NULL,
  MarginTop INT NULL, MarginLeft INT NULL, MarginRight INT NULL, MarginBottom INT NULL
);

CREATE TABLE APP_DataSyncControl (
  TableName VARCHAR(100) PRIMARY KEY,
  Upload BIT NOT NULL DEFAULT 0,
  Download BIT NOT NULL DEFAULT 0
);

-- Licence rows (every column encrypted). Left empty here: the licence check stays in force.
CREATE TABLE APP_Settings (
  LicenseID CHAR(36) PRIMARY KEY,
  ModuleName VARCHAR(255) NOT NULL, LicenseNumber VARCHAR(255) NULL, LicenseName VARCHAR(255) NULL,
  ExpiryDate VARCHAR(255) NULL, AppUsers VARCHAR(255) NULL, ImportUsers VARCHAR(255) NULL
);

-- Farms, fields, croppings and records ---------------------------------------------------------------------------------
CREATE TABLE CW_FarmInfo (
  PMFarmerID INT AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL,                   -- PM_Users row of the recording user who owns the farm
  FarmerID INT NOT NULL,
  FarmerCode VARCHAR(50) NULL,
  FarmerName VARCHAR(255) NOT NULL,
  Address VARCHAR(255) NULL, Town VARCHAR(100) NULL, Postcode VARCHAR(20) NULL, Phone VARCHAR(50) NULL, EMail VARCHAR(255) NULL,
  FarmGroup INT NULL,                    -- CW_FarmGroups.GroupID
  Advisor INT NULL,                      -- CW_Advisors.AgronID
  Hide BIT NOT NULL DEFAULT 0,
  RecordStatus INT NOT NULL DEFAULT 0,
  Updated DATETIME NULL,
  KEY (UserID, FarmerID)
);

CREATE TABLE CW_Field (
  PMFieldID INT AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL, FarmerID INT NOT NULL, FieldID INT NOT NULL,
  FieldName VARCHAR(100) NOT NULL,
  RefNo VARCHAR(30) NULL,
  FieldBlock VARCHAR(50) NULL,
  Area DOUBLE NULL,
  AreaUnit VARCHAR(10) NOT NULL DEFAULT 'ha',
  RecordStatus INT NOT NULL DEFAULT 0,
  Updated DATETIME NULL,
  KEY (UserID, FieldID)
);

CREATE TABLE CW_FieldCropping (
  PMFieldCroppingID INT AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL, FieldCroppingID INT NOT NULL, FieldID INT NOT NULL,
  CropCode INT NULL,                     -- APP_Crop.CropCode
  Variety VARCHAR(100) NULL,
  Split VARCHAR(10) NULL,
  CropBlock VARCHAR(50) NULL,
  Area DOUBLE NULL,
  RowWidth DOUBLE NULL,
  DrillDate DATETIME NULL,
  HarvestDate DATETIME NULL,
  CropRef VARCHAR(50) NULL,
  Notes VARCHAR(1000) NULL,
  RecordStatus INT NOT NULL DEFAULT 0,
  Updated DATETIME NULL,
  KEY (UserID, FieldCroppingID)
);

-- Crop establishment (planting) records.
CREATE TABLE CW_Planting (
  PMPlantingID INT AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL, FieldCroppingID INT NOT NULL,
  PlantingStarted DATETIME NULL, PlantingFinished DATETIME NULL, AreaPlanted DOUBLE NULL,
  SeedRef VARCHAR(50) NULL, Variety VARCHAR(100) NULL, Producer VARCHAR(100) NULL,
  SeedRate DOUBLE NULL, Units VARCHAR(20) NULL, TotalSeed DOUBLE NULL, PCEstablishment DOUBLE NULL,
  RecordStatus INT NOT NULL DEFAULT 0, Updated DATETIME NULL
);

-- Products of the recording users. ProductType: 1 agchem, 2 fertiliser, 3 seed, 4 other.
CREATE TABLE CW_Products (
  PMProductID INT AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL, ProductCode INT NOT NULL,
  Product VARCHAR(255) NOT NULL,
  ProductType INT NOT NULL DEFAULT 1,
  RegNo VARCHAR(20) NULL,
  PackSize VARCHAR(50) NULL,
  NPercent DOUBLE NULL, PPercent DOUBLE NULL, KPercent DOUBLE NULL,
  RecordStatus INT NOT NULL DEFAULT 0,
  Updated DATETIME NULL,
  UNIQUE KEY (UserID, ProductCode)
);

-- Agchem (spray) applications.
CREATE TABLE CW_RecAps (
  PMApplicationID INT AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL, FieldCroppingID INT NOT NULL,
  ApDate DATETIME NOT NULL, ApEndDate DATETIME NULL, ApArea DOUBLE NULL,
  ProductCode INT NOT NULL, ApRate DOUBLE NULL, RateUnit VARCHAR(20) NULL, WaterVolume DOUBLE NULL,
  OpName VARCHAR(100) NULL, Notes VARCHAR(1000) NULL,
  RecordStatus INT NOT NULL DEFAULT 0,
  Updated DATETIME NULL
);

-- Fertiliser applications (rate in the product's unit per ha; nutrients from CW_Products percentages).
CREATE TABLE CW_FertAps (
  PMFertApID INT AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL, FieldCroppingID INT NOT NULL,
  ApDate DATETIME NOT NULL, ApEndDate DATETIME NULL, ApArea DOUBLE NULL,
  ProductCode INT NOT NULL, ApRate DOUBLE NULL, Unit VARCHAR(20) NULL, OpName VARCHAR(100) NULL,
  RecordStatus INT NOT NULL DEFAULT 0, Updated DATETIME NULL
);

-- Other product uses (seed treatments, slug pellets, ...): a quantity for the area.
CREATE TABLE CW_MiscAps (
  PMMiscApID INT AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL, FieldCroppingID INT NOT NULL,
  ApDate DATETIME NOT NULL, ApArea DOUBLE NULL, ProductCode INT NOT NULL, Quantity DOUBLE NULL,
  OpName VARCHAR(100) NULL, Notes VARCHAR(1000) NULL,
  RecordStatus INT NOT NULL DEFAULT 0, Updated DATETIME NULL
);

CREATE TABLE CW_FieldWork (
  PMFieldWorkID INT AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL, FieldCroppingID INT NOT NULL,
  ApDate DATETIME NOT NULL, ApArea DOUBLE NULL, OpName VARCHAR(100) NULL,
  CostType VARCHAR(100) NULL, MakeModel VARCHAR(100) NULL, Comments VARCHAR(1000) NULL,
  RecordStatus INT NOT NULL DEFAULT 0, Updated DATETIME NULL
);

CREATE TABLE CW_Irrigation (
  PMIrrigationID INT AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL, FieldCroppingID INT NOT NULL,
  ApDate DATETIME NOT NULL, ApEndDate DATETIME NULL, WaterSource VARCHAR(100) NULL, ApArea DOUBLE NULL,
  Method VARCHAR(100) NULL, Quantity DOUBLE NULL, Unit VARCHAR(20) NULL, Notes VARCHAR(1000) NULL,
  RecordStatus INT NOT NULL DEFAULT 0, Updated DATETIME NULL
);

CREATE TABLE CW_Harvests (
  PMHarvestID INT AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL, FieldCroppingID INT NOT NULL,
  HarvestStart DATETIME NULL, HarvestEnd DATETIME NULL, AreaHarvested DOUBLE NULL,
  HarvestName VARCHAR(100) NULL, HarvestTotal DOUBLE NULL, HarvestUnit VARCHAR(20) NULL,
  RecordStatus INT NOT NULL DEFAULT 0, Updated DATETIME NULL
);

-- Crop walks: pests, diseases and weeds scored at an inspection.
CREATE TABLE CW_Observations (
  PMObservationID INT AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL, FieldCroppingID INT NOT NULL,
  ObsDate DATETIME NOT NULL, PestProblem VARCHAR(100) NOT NULL, Score INT NULL, Inspection VARCHAR(1000) NULL,
  RecordStatus INT NOT NULL DEFAULT 0, Updated DATETIME NULL
);

-- Recommendations (plans). RecType: 1 agchem, 2 fertiliser, 3 seed. Confirmed = carried out.
CREATE TABLE CW_Recs (
  PMRecID INT AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL, FieldCroppingID INT NOT NULL,
  RecType INT NOT NULL, FarmRecNo VARCHAR(20) NULL,
  RecDate DATETIME NOT NULL, ProposedDate DATETIME NULL, Area DOUBLE NULL,
  ProductCode INT NOT NULL, Rate DOUBLE NULL, RateUnit VARCHAR(20) NULL,
  Advisor VARCHAR(100) NULL, Notes VARCHAR(1000) NULL,
  Confirmed BIT NOT NULL DEFAULT 0,
  RecordStatus INT NOT NULL DEFAULT 0, Updated DATETIME NULL
);

-- Reference lists and mappings ---------------------------------------------------------------------------------------
CREATE TABLE APP_Crop (
  CropCode INT PRIMARY KEY,
  Crop VARCHAR(100) NOT NULL,
  DisplayAs VARCHAR(100) NULL,
  Hide BIT NOT NULL DEFAULT 0
);

-- UnitType: 1 pack/stock unit, 2 rate unit, 3 area unit.
CREATE TABLE APP_Units (UnitID INT PRIMARY KEY, UnitText VARCHAR(50) NOT NULL, UnitType INT NOT NULL);

-- Each recording user's agchem product linked to a ProCheck product and a pack unit.
CREATE TABLE PM_SyncProducts (
  UserID INT NOT NULL, ProductCode INT NOT NULL,
  ProCheckID INT NULL, UnitID INT NULL,
  PRIMARY KEY (UserID, ProductCode)
);

-- Crop/variety as recorded, optionally replaced by another crop or variety in DMS.
CREATE TABLE PM_SyncCrops (
  CropCode INT NOT NULL, Variety VARCHAR(100) NOT NULL DEFAULT '',
  ReplaceCrop INT NULL, ReplaceVariety VARCHAR(100) NULL,
  PRIMARY KEY (CropCode, Variety)
);

CREATE TABLE PM_CropGroup (CropGroupID INT AUTO_INCREMENT PRIMARY KEY, CropGroupName VARCHAR(100) NOT NULL);
CREATE TABLE PM_CropGroupDetail (
  CropGroupDetailID INT AUTO_INCREMENT PRIMARY KEY,
  CropGroupID INT NOT NULL, CropCode INT NOT NULL
);

CREATE TABLE PM_DataGroup (DataGroupID INT AUTO_INCREMENT PRIMARY KEY, DataGroupName VARCHAR(100) NOT NULL UNIQUE);
-- A row holds either a whole recording user (all their farms) or one farm.
CREATE TABLE PM_DataGroupDetails (
  DataGroupDetailID INT AUTO_INCREMENT PRIMARY KEY,
  DataGroupID INT NOT NULL, UserID INT NULL, PMFarmerID INT NULL,
  KEY (DataGroupID)
);

-- ProCheck pesticide reference data --------------------------------------------------------------------------------------
CREATE TABLE PROCHECK_Classification1 (CID1 INT PRIMARY KEY, Text VARCHAR(100) NOT NULL);

CREATE TABLE PROCHECK_ProductData (
  ProdID INT PRIMARY KEY,
  ProductName VARCHAR(255) NOT NULL, RegNo VARCHAR(20) NULL, Manufacturer VARCHAR(255) NULL,
  CID1 INT NULL,
  Active1 VARCHAR(255) NULL, Active2 VARCHAR(255) NULL, Active3 VARCHAR(255) NULL, Active4 VARCHAR(255) NULL,
  AIContent VARCHAR(255) NULL, Formulation VARCHAR(100) NULL, Unit VARCHAR(20) NULL, WHOClass VARCHAR(20) NULL,
  ReEntryInterval VARCHAR(100) NULL, DateRegistered DATETIME NULL,
  Hide BIT NOT NULL DEFAULT 0,
  RecordStatus INT NOT NULL DEFAULT 0
);

-- Approval of a product on a crop; SOLA = off-label (specific off-label approval); Revocation = date approval ends.
CREATE TABLE PROCHECK_ProductCropUse (
  ApprovalID INT PRIMARY KEY,
  ProdID INT NOT NULL, CropCode INT NOT NULL,
  SOLA BIT NOT NULL DEFAULT 0,
  Revocation DATETIME NULL,
  RecordStatus INT NOT NULL DEFAULT 0
);

CREATE TABLE PROCHECK_ProductCropRates (
  RateID INT AUTO_INCREMENT PRIMARY KEY,
  ApprovalID INT NOT NULL,
  Definition VARCHAR(100) NULL,
  MaximumApplication INT NULL,           -- applications per crop
  MaximumRate DOUBLE NULL,               -- per application, in DoseUnit
  [TotalDose/Crop] DOUBLE NULL,
  DoseUnit VARCHAR(20) NULL,
  HarvestInterval INT NULL,              -- days from last application to harvest
  RecordStatus INT NOT NULL DEFAULT 0
);

-- Buyer protocols: the products each allows (on a crop, or any crop when CropCode is NULL), with an optional limit.
CREATE TABLE PROCHECK_Protocol (AuditID INT PRIMARY KEY, AuditName VARCHAR(100) NOT NULL, RecordStatus INT NOT NULL DEFAULT 0);
CREATE TABLE PROCHECK_ProtocolDetail (
  AuditID INT NOT NULL, ProdID INT NOT NULL, CropCode INT NULL, MaxApplications INT NULL,
  RecordStatus INT NOT NULL DEFAULT 0
);

-- Audit warnings that a user accepted (written when applications are saved despite warnings).
CREATE TABLE PM_AuditWarnings (
  AuditWarningID INT AUTO_INCREMENT PRIMARY KEY,
  PMApplicationID INT NOT NULL, WarningID INT NOT NULL, Warning VARCHAR(255) NOT NULL,
  UserID INT NOT NULL, AppName VARCHAR(100) NULL, Accepted DATETIME NOT NULL
);

-- Per-user working tables --------------------------------------------------------------------------------------------------
CREATE TABLE TEMP_Farms (PMFarmerID INT NOT NULL, UserID INT NOT NULL, Selected BIT NOT NULL DEFAULT 1, KEY (UserID));
CREATE TABLE TEMP_ReportSelection (UserID INT NOT NULL, SelectedID INT NOT NULL, SelectedText VARCHAR(255) NULL, KEY (UserID));
CREATE TABLE TEMP_Selected (SelectedID INT NOT NULL, UserID INT NOT NULL);
CREATE TABLE TEMP_SelectedNodes (SelectedID INT NOT NULL, UserID INT NOT NULL, SelectedText VARCHAR(255) NULL);
CREATE TABLE TEMP_WeekNos (UserID INT NOT NULL, WeekNo INT NOT NULL, Selected INT NOT NULL DEFAULT 0);

-- The croppings chosen for a summary, with the figures the APP_FieldSummary procedures add.
CREATE TABLE TEMP_FieldCroppingExtra (
  PMFieldCroppingID INT NOT NULL, UserID INT NOT NULL,
  PrevCropCode INT NULL, PrevCrop VARCHAR(100) NULL, PrevYieldHa DOUBLE NULL,
  AgchemApps INT NULL, AgchemProducts INT NULL,
  FertApps INT NULL, TotalN DOUBLE NULL, TotalP DOUBLE NULL, TotalK DOUBLE NULL,
  IrrigationApps INT NULL, IrrigationTotal DOUBLE NULL,
  HarvestTotal DOUBLE NULL, YieldHa DOUBLE NULL, HarvestUnit VARCHAR(20) NULL,
  KEY (UserID)
);

-- Product totals per cropping for the summary.
CREATE TABLE TEMP_FieldProductSummary (
  UserID INT NOT NULL, PMFieldCroppingID INT NOT NULL,
  ProductType VARCHAR(20) NOT NULL, ProductName VARCHAR(255) NOT NULL,
  Applications INT NOT NULL, TotalRate DOUBLE NULL, RateUnit VARCHAR(20) NULL, TotalQuantity DOUBLE NULL,
  KEY (UserID)
);

-- Summaries offered by Summarise recorded data: CaptionID is the caption number, StoredProcedure is run as
-- "<StoredProcedure> <UserID>, <Required>".
CREATE TABLE APP_FieldSummary (
  SummaryID INT PRIMARY KEY, CaptionID INT NOT NULL, StoredProcedure VARCHAR(100) NOT NULL,
  Selected BIT NOT NULL DEFAULT 0, ListIndex INT NOT NULL
);

-- DataAnalyser ---------------------------------------------------------------------------------------------------------------
-- FunctionName is a table-valued function of the user id (a view with column Arg1, see 20_views.sql).
CREATE TABLE APP_DictionarySource (
  DictionarySourceID INT PRIMARY KEY, CaptionName VARCHAR(100) NOT NULL, FunctionName VARCHAR(100) NOT NULL,
  PositionInList INT NOT NULL
);
-- DataType: 1 bit, 3 int, 5 money, 6 real, 8 datetime, 10 text. DropDownType 1: DropDownSQL lists values.
CREATE TABLE APP_DictionaryItems (
  DictionaryItemID INT AUTO_INCREMENT PRIMARY KEY,
  SourceID INT NOT NULL, FieldName VARCHAR(100) NOT NULL,
  [Show] BIT NOT NULL DEFAULT 1, PositionInList INT NOT NULL DEFAULT 0, Major BIT NOT NULL DEFAULT 0,
  DataType INT NOT NULL, DropDownType INT NOT NULL DEFAULT 0, DropDownSQL VARCHAR(1000) NULL
);

CREATE TABLE PM_SavedSearch (
  SearchID INT AUTO_INCREMENT PRIMARY KEY,
  SearchName VARCHAR(255) NOT NULL, DictionarySourceID INT NOT NULL, UserID INT NOT NULL,
  GlobalSearch BIT NOT NULL DEFAULT 0, Updated DATETIME NULL,
  ChartCaption VARCHAR(255) NULL, ChartValues VARCHAR(1000) NULL, ChartType INT NULL
);
CREATE TABLE PM_SavedSearchItems (
  SearchID INT NOT NULL, DataField VARCHAR(100) NOT NULL, Selected BIT NOT NULL DEFAULT 0,
  Criteria VARCHAR(50) NULL, Equals VARCHAR(1000) NULL, Summary VARCHAR(50) NULL,
  KEY (SearchID)
);
