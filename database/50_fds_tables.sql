-- FDSClient (004) tables: screen metadata (captions, combos, grid formatting), the field data sheet
-- header, FDS master lists, farm groups and advisors, delivery notes. Loads after the shared DMS tables.

-- FDS-only columns of shared tables (kept if the DMS script already has them).
ALTER TABLE PM_Users ADD COLUMN IF NOT EXISTS FDSDeletePermission BIT NOT NULL DEFAULT 0;
ALTER TABLE CW_FarmInfo ADD COLUMN IF NOT EXISTS FarmGroup INT NULL, ADD COLUMN IF NOT EXISTS Advisor INT NULL;
ALTER TABLE CW_Field ADD COLUMN IF NOT EXISTS RefNo VARCHAR(30) NULL, ADD COLUMN IF NOT EXISTS FieldBlock VARCHAR(50) NULL;
-- The field data sheet (CW_FDS.RecordID) a record was last saved from.
ALTER TABLE CW_RecAps ADD COLUMN IF NOT EXISTS RecordID INT NULL;
ALTER TABLE CW_FertAps ADD COLUMN IF NOT EXISTS RecordID INT NULL;
ALTER TABLE CW_FieldWork ADD COLUMN IF NOT EXISTS RecordID INT NULL;
ALTER TABLE CW_Irrigation ADD COLUMN IF NOT EXISTS RecordID INT NULL;
ALTER TABLE CW_Harvests ADD COLUMN IF NOT EXISTS RecordID INT NULL;
ALTER TABLE CW_Observations ADD COLUMN IF NOT EXISTS RecordID INT NULL;

-- Captions, visibility and hotkeys per control; ControlName is a ";" path from the form down.
CREATE TABLE FDS_ControlCaptions (
  ID INT AUTO_INCREMENT PRIMARY KEY,
  FormName VARCHAR(50) NOT NULL,
  ControlName VARCHAR(100) NOT NULL,
  DisplayText VARCHAR(100) NULL,
  Hotkey INT NULL,
  Visible BIT NOT NULL DEFAULT 1
);

-- The list behind each combo: Command returns ID, text and up to three extra columns.
CREATE TABLE FDS_Combos (
  ID INT PRIMARY KEY,
  FormName VARCHAR(50) NOT NULL,
  ControlName VARCHAR(100) NOT NULL,
  ShowAll BIT NOT NULL DEFAULT 0,
  Command TEXT NULL,
  CommandType INT NOT NULL DEFAULT 0,
  NoOfCols INT NULL,
  ColWidths VARCHAR(50) NULL,
  Visible BIT NOT NULL DEFAULT 1
);

-- One row per grid: how it loads (result set 0) and saves (result set 3) in SP_FDS_GridFormatting.
CREATE TABLE FDS_Grids (
  GridName VARCHAR(50) PRIMARY KEY,
  SPName VARCHAR(100) NULL,
  DateSelector VARCHAR(200) NULL,
  HiddenCols VARCHAR(50) NOT NULL DEFAULT '',
  RequiredCols VARCHAR(200) NULL,
  SaveSQL VARCHAR(200) NULL,
  QueryType INT NOT NULL DEFAULT 1,
  ParameterMapping TEXT NULL
);

-- Lookup columns (result set 1).
CREATE TABLE FDS_GridLookups (
  ID INT AUTO_INCREMENT PRIMARY KEY,
  GridName VARCHAR(50) NOT NULL,
  ColName VARCHAR(50) NOT NULL,
  [SQL] TEXT NOT NULL,
  ListType INT NOT NULL,
  KeyCol VARCHAR(50) NULL,
  DisplayCol VARCHAR(50) NULL,
  IndividualRowSQL TEXT NULL,
  IndRowBoundCol VARCHAR(100) NULL
);

-- After-edit triggers (result set 2).
CREATE TABLE FDS_GridTriggers (
  ID INT AUTO_INCREMENT PRIMARY KEY,
  GridName VARCHAR(50) NOT NULL,
  TriggerCol VARCHAR(50) NOT NULL,
  [SQL] TEXT NOT NULL,
  ColParams VARCHAR(100) NULL,
  TargetCol VARCHAR(50) NOT NULL
);

CREATE TABLE CW_FarmGroups (
  GroupID INT AUTO_INCREMENT PRIMARY KEY,
  GroupName VARCHAR(100) NOT NULL,
  UserID INT NOT NULL DEFAULT 1,
  RecordStatus INT NOT NULL DEFAULT 0,
  Updated DATETIME NULL
);

CREATE TABLE CW_Advisors (
  AgronID INT AUTO_INCREMENT PRIMARY KEY,
  Agronomist VARCHAR(100) NOT NULL,
  UserID INT NOT NULL DEFAULT 1,
  RecordStatus INT NOT NULL DEFAULT 0,
  Updated DATETIME NULL
);

-- Field data sheet header: one per grower and week.
CREATE TABLE CW_FDS (
  RecordID INT AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL,
  PMFarmerID INT NOT NULL,
  RecordDate DATETIME NOT NULL,
  FDSNo VARCHAR(20) NULL,
  DMSUserID INT NULL,
  Updated DATETIME NULL
);

-- FDS master lists (frmFDSLists; fertilisers are CW_Products rows): ListID 1 operators, 2 machinery,
-- 3 work types (Value1 = cost per ha), 5 water sources, 6 irrigation methods, 7 pests and diseases,
-- 8 harvest units (Value1 = kg per unit), 9 produce grades, 10 destinations, 11 rate units.
CREATE TABLE FDS_ListItems (
  ItemID INT AUTO_INCREMENT PRIMARY KEY,
  ListID INT NOT NULL,
  UserID INT NOT NULL DEFAULT 1,
  ItemName VARCHAR(100) NOT NULL,
  ItemCode VARCHAR(50) NULL,
  Value1 FLOAT NULL,
  Value2 FLOAT NULL,
  Value3 FLOAT NULL,
  RecordStatus INT NOT NULL DEFAULT 0,
  Updated DATETIME NULL
);

-- Delivery note sheets (frmDNS, frmDNSView).
CREATE TABLE FDS_DNS (
  RecordID INT AUTO_INCREMENT PRIMARY KEY,
  DNSNo VARCHAR(30) NOT NULL UNIQUE,
  DispatchDate DATETIME NOT NULL,
  UserID INT NULL,
  Updated DATETIME NULL
);

CREATE TABLE FDS_DNSLines (
  LineID INT AUTO_INCREMENT PRIMARY KEY,
  RecordID INT NOT NULL,
  DNSNo VARCHAR(30) NOT NULL,
  PMFieldCroppingID INT NOT NULL,
  GradeID INT NULL,
  DestinationID INT NULL,
  Quantity INT NOT NULL,
  Pallets INT NULL,
  LoadTime DATETIME NULL,
  Notes VARCHAR(255) NULL,
  RecordStatus INT NOT NULL DEFAULT 0,
  Updated DATETIME NULL
);

