-- DMS database: small sample data. Dates are relative to the load date, so every season has croppings.
SET @d = CURDATE();

-- Users. Password = Encoder text with SystemGlobals.encPassword: TripleDES (DMS login), PMPassword = Rijndael (PMClassLib login).
-- Plain passwords: admin/admin (administrator, UserID 1), user/user (ordinary user in group "Field staff"),
-- former/former (left the company, so not offered at login). The group and the recording-app users have no password.
INSERT INTO PM_Users (UserID, FullName, UserName, Password, PMPassword, PMLocaleID, Position, EMail, LeftCompany, Administrator,
  ButtonPermissions, ButtonMenuPermissions, DataGroupID, CWUser, IsUserGroup, ParentUserID, CropGroupID,
  LicenseNumber, ProgramID, CWVersion, LastImport, LastUpdate) VALUES
(1, 'Administrator', 'admin', 'XMCerhNaJFFGk4C4ZCrLq/gtHW5u7lWGjivOj0yQiXo=', '6AHEBrCepfUxynwfwoSXhXgurJT0KRO84DU5yt4zQxnSepSWHqibgA==', 1,
  'Farm manager', 'admin@example.com', 0, 1, NULL, NULL, NULL, 0, 0, NULL, NULL, NULL, NULL, NULL, NULL, NULL),
(2, 'Field staff', NULL, NULL, NULL, NULL, NULL, NULL, 0, 0,
  'Farm Information;ProCheck;Data Analyser;Help;',
  'View Farm Information;View Plans;View Field History;Field Reports;View ProCheck Data;ProCheck Audit;Search Database;Filter Data;Summarise CropWalker Data;About;View Help File;',
  1, 0, 1, NULL, 1, NULL, NULL, NULL, NULL, NULL),
(3, 'Sam Fielding', 'user', 'MB+dD5nl7vEbpjqJpMjY5Y19IItr/HCqZ2zRhxN+b2Y=', 'B0/gDBpsKpv5gU3MCo9hmu3YhHMm5LUwGGzMJFD+0BY02J9yZfM5hA==', 1,
  'Field technician', 'user@example.com', 0, 0, NULL, NULL, NULL, 0, 0, 2, NULL, NULL, NULL, NULL, NULL, NULL),
(4, 'North Agronomy', 'northagro', NULL, NULL, NULL, 'Agronomist', 'north@example.com', 0, 0, NULL, NULL, NULL, 1, 0, NULL, NULL,
  'CW-1001', 2, '3.2.1', @d - INTERVAL 1 DAY, @d - INTERVAL 2 DAY),
(5, 'Valley Crops', 'valley', NULL, NULL, NULL, 'Grower', 'valley@example.com', 0, 0, NULL, NULL, NULL, 1, 0, NULL, NULL,
  'CW-1002', 3, '3.1.0', @d - INTERVAL 3 DAY, @d - INTERVAL 5 DAY),
(6, 'Pat Former', 'former', 'EOw0+gn1ch180le+3Ak0CUobFLGRM3tQlk7Wuk3OCKo=', 'yUcVWoS4WyrU9OMimG6TtBRUGBWxXEpj5PO3TgDl0SZY2dRBQkY3wQ==', 1,
  'Trainee', NULL, 1, 0, NULL, NULL, NULL, 0, 0, NULL, NULL, NULL, NULL, NULL, NULL, NULL);

-- Screen rights of the group (a member's rights are its group's): add on menus 1 and 2, add on kiosk screen 1.
INSERT INTO PM_UserPermissions (UserID, PermissionTitle, PermissionType, PermissionAllow) VALUES (2, 1, 11, 1), (2, 2, 11, 1), (2, 1, 21, 1);
INSERT INTO PM_UserLog (UserID, Workstation, WindowsUser, AppName, AppVersion, LoggedIn, LoggedOut, Active, Terminate) VALUES
(3, 'OFFICE-PC2', 'sam', 'DMS Client', '1.0.0', NOW() - INTERVAL 2 DAY, NOW() - INTERVAL 2 DAY + INTERVAL 3 HOUR, 0, 0);

-- Data groups: "North region" = all farms of recording user 4 (the ordinary user's group sees only these); one farm group.
INSERT INTO PM_DataGroup (DataGroupID, DataGroupName) VALUES (1, 'North region'), (2, 'Potato growers');
INSERT INTO PM_DataGroupDetails (DataGroupID, UserID, PMFarmerID) VALUES (1, 4, NULL), (2, NULL, 2);
INSERT INTO PM_CropGroup (CropGroupID, CropGroupName) VALUES (1, 'Cereals'), (2, 'Root crops');
INSERT INTO PM_CropGroupDetail (CropGroupID, CropCode) VALUES (1, 1), (1, 2), (1, 8), (2, 4), (2, 5);

-- Farms of the recording users (PMFarmerID 1-4); Old Mill Farm is hidden. Advisor/FarmGroup ids are those of the FDS lists.
INSERT INTO CW_FarmInfo (PMFarmerID, UserID, FarmerID, FarmerCode, FarmerName, Address, Town, Postcode, Phone, EMail, FarmGroup, Advisor, Hide, Updated) VALUES
(1, 4, 101, 'NA01', 'Manor Farm', 'Manor Lane', 'Northby', 'NB1 2AA', '01234 500101', 'manor@example.com', 1, 1, 0, @d - INTERVAL 2 DAY),
(2, 4, 102, 'NA02', 'Church Farm', 'Church Road', 'Northby', 'NB2 3BB', '01234 500102', NULL, 1, 2, 0, @d - INTERVAL 9 DAY),
(3, 5, 201, 'VC01', 'Riverside Farm', 'River Walk', 'Valleyford', 'VF1 1CC', '01234 500201', NULL, 2, 1, 0, @d - INTERVAL 5 DAY),
(4, 5, 202, 'VC02', 'Old Mill Farm', 'Mill Lane', 'Valleyford', 'VF2 4DD', NULL, NULL, NULL, NULL, 1, @d - INTERVAL 300 DAY);

INSERT INTO CW_Field (PMFieldID, UserID, FarmerID, FieldID, FieldName, RefNo, FieldBlock, Area, Updated) VALUES
(1, 4, 101, 1001, 'Long Meadow', 'MF-01', 'North', 12.5, @d), (2, 4, 101, 1002, 'Top Field', 'MF-02', 'North', 8.2, @d),
(3, 4, 102, 1003, 'Church Piece', 'CF-01', NULL, 15.0, @d), (4, 5, 201, 2001, 'River Bank', 'RF-01', 'East', 10.0, @d),
(5, 5, 201, 2002, 'Hill Ground', 'RF-02', 'East', 6.4, @d), (6, 5, 202, 2003, 'Orchard Close', NULL, NULL, 3.0, @d);

-- Croppings (PMFieldCroppingID 1-8): current (2), previous (1) and next (3) seasons.
INSERT INTO CW_FieldCropping (PMFieldCroppingID, UserID, FieldCroppingID, FieldID, CropCode, Variety, Split, CropBlock, Area, RowWidth,
  DrillDate, HarvestDate, CropRef, Notes, Updated) VALUES
(1, 4, 1, 1001, 1, 'Skyfall', NULL, 'A', 12.5, 0.125, @d - INTERVAL 80 DAY, NULL, 'W-24', 'Second wheat', @d),
(2, 4, 2, 1001, 3, 'Campus', NULL, 'A', 12.5, 0.25, @d - INTERVAL 470 DAY, @d - INTERVAL 130 DAY, 'R-23', NULL, @d),
(3, 4, 3, 1002, 2, 'KWS Orwell', NULL, NULL, 8.2, 0.125, @d - INTERVAL 75 DAY, NULL, 'B-24', NULL, @d),
(4, 4, 4, 1003, 4, 'Maris Piper', 'a', 'Block 1', 15.0, 0.9, @d - INTERVAL 240 DAY, @d - INTERVAL 60 DAY, 'P-24', 'Irrigated', @d),
(5, 5, 1, 2001, 1, 'Graham', NULL, NULL, 10.0, 0.125, @d - INTERVAL 420 DAY, @d - INTERVAL 110 DAY, NULL, NULL, @d),
(6, 5, 2, 2001, 5, 'Degas', NULL, NULL, 10.0, 0.5, @d - INTERVAL 250 DAY, @d - INTERVAL 20 DAY, NULL, NULL, @d),
(7, 5, 3, 2002, 2, 'Laureate', NULL, NULL, 6.4, 0.125, @d + INTERVAL 60 DAY, NULL, NULL, 'Spring barley', @d),
(8, 5, 4, 2003, 6, 'Iceberg', NULL, NULL, 3.0, 0.3, @d - INTERVAL 100 DAY, @d - INTERVAL 40 DAY, NULL, NULL, @d);

-- Crop/variety mapping (the sugar beet row is left for APP_NewCrops to add at startup).
INSERT INTO PM_SyncCrops (CropCode, Variety, ReplaceCrop, ReplaceVariety) VALUES
(1, 'Skyfall', NULL, NULL), (3, 'Campus', NULL, NULL), (2, 'KWS Orwell', NULL, NULL), (4, 'Maris Piper', NULL, NULL),
(1, 'Graham', NULL, NULL), (2, 'Laureate', NULL, 'Laureate (spring)'), (6, 'Iceberg', NULL, NULL);

INSERT INTO CW_Planting (UserID, FieldCroppingID, PlantingStarted, PlantingFinished, AreaPlanted, SeedRef, Variety, Producer, SeedRate, Units, TotalSeed, PCEstablishment) VALUES
(4, 1, @d - INTERVAL 80 DAY, @d - INTERVAL 79 DAY, 12.5, 'SK-22', 'Skyfall', 'Elsoms', 180, 'kg/ha', 2250, 85),
(4, 4, @d - INTERVAL 240 DAY, @d - INTERVAL 236 DAY, 15.0, 'MP-07', 'Maris Piper', 'Greenvale', 3.0, 't/ha', 45, 92);

-- Products. User 4: linked to ProCheck except Roundup Flex (auto-match links it by name); "Litres" is a pack size no unit
-- matches, Revus has none. User 5: products 2, 4 and 7 have no PM_SyncProducts row until APP_NewProducts runs;
-- auto-match then links "Roundup Flex 480" by its registration number and leaves "Decis" unmatched.
INSERT INTO CW_Products (UserID, ProductCode, Product, ProductType, RegNo, PackSize, NPercent, PPercent, KPercent) VALUES
(4, 1, 'Atlantis WG', 1, '12345', 'kg', NULL, NULL, NULL), (4, 2, 'Proline 275', 1, NULL, 'Litre', NULL, NULL, NULL),
(4, 3, 'Roundup Flex', 1, NULL, 'Litre', NULL, NULL, NULL), (4, 4, 'Bravo 500', 1, NULL, 'Litres', NULL, NULL, NULL),
(4, 5, 'Revus', 1, NULL, NULL, NULL, NULL, NULL), (4, 6, 'Moddus', 1, NULL, 'Litre', NULL, NULL, NULL),
(4, 7, 'Ammonium Nitrate 34.5%', 2, NULL, 'Tonne', 34.5, 0, 0), (4, 8, 'Muriate of Potash', 2, NULL, 'Tonne', 0, 0, 60),
(4, 9, 'Slug pellets', 4, NULL, 'kg', NULL, NULL, NULL), (4, 10, 'Skyfall seed', 3, NULL, 'kg', NULL, NULL, NULL),
(5, 1, 'Proline 275', 1, NULL, 'Litre', NULL, NULL, NULL), (5, 2, 'Decis', 1, NULL, 'Litre', NULL, NULL, NULL),
(5, 3, 'Compound 20-10-10', 2, NULL, 'Tonne', 20, 10, 10), (5, 4, 'Roundup Flex 480', 1, '15534', 'Litre', NULL, NULL, NULL),
(5, 5, 'Bravo 500', 1, NULL, 'Litre', NULL, NULL, NULL), (5, 6, 'Revus', 1, NULL, 'Litre', NULL, NULL, NULL),
(5, 7, 'Laureate seed', 3, NULL, 'Tonne', NULL, NULL, NULL);
INSERT INTO PM_SyncProducts (UserID, ProductCode, ProCheckID, UnitID) VALUES
(4, 1, 1001, 2), (4, 2, 1002, 1), (4, 3, NULL, NULL), (4, 4, 1004, NULL), (4, 5, 1005, NULL), (4, 6, 1008, 1),
(5, 1, 1002, 1), (5, 5, 1004, 1), (5, 6, 1005, NULL);

-- Agchem applications. The audit passes the first of each and warns about: rate (Proline on cropping 1), revoked approval
-- (Moddus), crop not approved (Atlantis on barley, Bravo on sugar beet), too many applications and total dose (5th/4th Bravo
-- on potatoes), harvest interval (last Revus), not matched (Roundup Flex until auto-match, Decis), off-label (Revus on lettuce).
INSERT INTO CW_RecAps (UserID, FieldCroppingID, ApDate, ApEndDate, ApArea, ProductCode, ApRate, RateUnit, WaterVolume, OpName, Updated) VALUES
(4, 1, @d - INTERVAL 60 DAY, @d - INTERVAL 60 DAY, 12.5, 1, 0.4, 'kg/ha', 200, 'J. Smith', @d),
(4, 1, @d - INTERVAL 30 DAY, @d - INTERVAL 30 DAY, 12.5, 2, 0.8, 'l/ha', 200, 'J. Smith', @d),
(4, 1, @d - INTERVAL 20 DAY, @d - INTERVAL 20 DAY, 12.5, 6, 0.2, 'l/ha', 200, 'R. Evans', @d),
(4, 2, @d - INTERVAL 400 DAY, @d - INTERVAL 400 DAY, 12.5, 2, 0.7, 'l/ha', 200, 'J. Smith', @d),
(4, 2, @d - INTERVAL 300 DAY, @d - INTERVAL 300 DAY, 12.5, 2, 0.7, 'l/ha', 200, 'J. Smith', @d),
(4, 2, @d - INTERVAL 140 DAY, @d - INTERVAL 140 DAY, 12.5, 3, 3.0, 'l/ha', 150, 'R. Evans', @d),
(4, 3, @d - INTERVAL 50 DAY, @d - INTERVAL 50 DAY, 8.2, 1, 0.4, 'kg/ha', 200, 'J. Smith', @d),
(4, 4, @d - INTERVAL 150 DAY, @d - INTERVAL 150 DAY, 15.0, 4, 2.0, 'l/ha', 250, 'P. Novak', @d),
(4, 4, @d - INTERVAL 130 DAY, @d - INTERVAL 130 DAY, 15.0, 5, 0.6, 'l/ha', 250, 'P. Novak', @d),
(4, 4, @d - INTERVAL 110 DAY, @d - INTERVAL 110 DAY, 15.0, 4, 2.0, 'l/ha', 250, 'P. Novak', @d),
(4, 4, @d - INTERVAL 90 DAY, @d - INTERVAL 90 DAY, 15.0, 4, 2.0, 'l/ha', 250, 'P. Novak', @d),
(4, 4, @d - INTERVAL 75 DAY, @d - INTERVAL 75 DAY, 15.0, 4, 1.5, 'l/ha', 250, 'P. Novak', @d),
(4, 4, @d - INTERVAL 62 DAY, @d - INTERVAL 62 DAY, 15.0, 5, 0.6, 'l/ha', 250, 'P. Novak', @d),
(5, 1, @d - INTERVAL 350 DAY, @d - INTERVAL 350 DAY, 10.0, 1, 0.72, 'l/ha', 200, 'T. Reeve', @d),
(5, 1, @d - INTERVAL 200 DAY, @d - INTERVAL 200 DAY, 10.0, 2, 0.2, 'l/ha', 200, 'T. Reeve', @d),
(5, 2, @d - INTERVAL 200 DAY, @d - INTERVAL 200 DAY, 10.0, 5, 1.0, 'l/ha', 200, 'T. Reeve', @d),
(5, 4, @d - INTERVAL 70 DAY, @d - INTERVAL 70 DAY, 3.0, 6, 0.6, 'l/ha', 300, 'T. Reeve', @d);

-- A warning accepted earlier (shown under previous warnings when cropping 1 is audited).
INSERT INTO PM_AuditWarnings (PMApplicationID, WarningID, Warning, UserID, AppName, Accepted) VALUES
(3, 3, 'Approval revoked before the application', 1, 'DMS Client', @d - INTERVAL 19 DAY);

INSERT INTO CW_FertAps (UserID, FieldCroppingID, ApDate, ApEndDate, ApArea, ProductCode, ApRate, Unit, OpName) VALUES
(4, 1, @d - INTERVAL 40 DAY, @d - INTERVAL 40 DAY, 12.5, 7, 200, 'kg/ha', 'R. Evans'),
(4, 1, @d - INTERVAL 10 DAY, @d - INTERVAL 10 DAY, 12.5, 7, 150, 'kg/ha', 'R. Evans'),
(4, 3, @d - INTERVAL 30 DAY, @d - INTERVAL 30 DAY, 8.2, 7, 180, 'kg/ha', 'R. Evans'),
(4, 4, @d - INTERVAL 245 DAY, @d - INTERVAL 245 DAY, 15.0, 8, 250, 'kg/ha', 'P. Novak'),
(4, 4, @d - INTERVAL 235 DAY, @d - INTERVAL 235 DAY, 15.0, 7, 300, 'kg/ha', 'P. Novak'),
(5, 1, @d - INTERVAL 380 DAY, @d - INTERVAL 380 DAY, 10.0, 3, 300, 'kg/ha', 'T. Reeve'),
(5, 1, @d - INTERVAL 300 DAY, @d - INTERVAL 300 DAY, 10.0, 3, 250, 'kg/ha', 'T. Reeve');

INSERT INTO CW_MiscAps (UserID, FieldCroppingID, ApDate, ApArea, ProductCode, Quantity, OpName, Notes) VALUES
(4, 1, @d - INTERVAL 78 DAY, 12.5, 9, 62.5, 'J. Smith', 'After drilling'), (4, 3, @d - INTERVAL 70 DAY, 8.2, 9, 41, 'J. Smith', NULL);

INSERT INTO CW_FieldWork (UserID, FieldCroppingID, ApDate, ApArea, OpName, CostType, MakeModel, Comments) VALUES
(4, 1, @d - INTERVAL 82 DAY, 12.5, 'R. Evans', 'Ploughing', 'Kverneland 5F', NULL),
(4, 1, @d - INTERVAL 80 DAY, 12.5, 'R. Evans', 'Drilling', 'Vaderstad Rapid 4m', 'Good seedbed'),
(4, 4, @d - INTERVAL 245 DAY, 15.0, 'P. Novak', 'Bed tilling', 'Grimme BF 400', NULL),
(5, 2, @d - INTERVAL 255 DAY, 10.0, 'T. Reeve', 'Ploughing', 'Lemken Juwel', NULL);

INSERT INTO CW_Irrigation (UserID, FieldCroppingID, ApDate, ApEndDate, WaterSource, ApArea, Method, Quantity, Unit, Notes) VALUES
(4, 4, @d - INTERVAL 150 DAY, @d - INTERVAL 149 DAY, 'Reservoir', 15.0, 'Rain gun', 25, 'mm', NULL),
(4, 4, @d - INTERVAL 120 DAY, @d - INTERVAL 119 DAY, 'Borehole', 15.0, 'Boom', 20, 'mm', 'Scab control');

INSERT INTO CW_Harvests (UserID, FieldCroppingID, HarvestStart, HarvestEnd, AreaHarvested, HarvestName, HarvestTotal, HarvestUnit) VALUES
(4, 2, @d - INTERVAL 135 DAY, @d - INTERVAL 130 DAY, 12.5, 'Combining', 45.0, 'Tonne'),
(4, 4, @d - INTERVAL 65 DAY, @d - INTERVAL 60 DAY, 15.0, 'Main crop', 720.0, 'Tonne'),
(5, 1, @d - INTERVAL 112 DAY, @d - INTERVAL 110 DAY, 10.0, 'Combining', 92.0, 'Tonne'),
(5, 2, @d - INTERVAL 25 DAY, @d - INTERVAL 20 DAY, 10.0, 'Lifting', 780.0, 'Tonne'),
(5, 4, @d - INTERVAL 45 DAY, @d - INTERVAL 40 DAY, 3.0, 'Cutting', 120.0, 'Tonne');

INSERT INTO CW_Observations (UserID, FieldCroppingID, ObsDate, PestProblem, Score, Inspection) VALUES
(4, 1, @d - INTERVAL 50 DAY, 'Blackgrass', 2, 'Patches on the headland'), (4, 1, @d - INTERVAL 25 DAY, 'Septoria tritici', 3, 'Lower leaves'),
(4, 3, @d - INTERVAL 40 DAY, 'Aphids', 2, NULL), (4, 4, @d - INTERVAL 140 DAY, 'Late blight', 1, 'Smith period warning');

-- Plans: RecType 1 agchem, 2 fertiliser, 3 seed; the open ones of the last month show in View Plans by default.
INSERT INTO CW_Recs (UserID, FieldCroppingID, RecType, FarmRecNo, RecDate, ProposedDate, Area, ProductCode, Rate, RateUnit, Advisor, Notes, Confirmed) VALUES
(4, 1, 1, 'R-101', @d - INTERVAL 65 DAY, @d - INTERVAL 60 DAY, 12.5, 1, 0.4, 'kg/ha', 'Anna Berg', 'Blackgrass', 1),
(4, 1, 1, 'R-102', @d - INTERVAL 5 DAY, @d + INTERVAL 5 DAY, 12.5, 2, 0.72, 'l/ha', 'Anna Berg', 'T2 fungicide', 0),
(4, 3, 1, 'R-103', @d - INTERVAL 3 DAY, @d + INTERVAL 7 DAY, 8.2, 6, 0.2, 'l/ha', 'Anna Berg', 'Growth regulator', 0),
(4, 1, 2, 'F-201', @d - INTERVAL 45 DAY, @d - INTERVAL 40 DAY, 12.5, 7, 200, 'kg/ha', 'Anna Berg', NULL, 1),
(4, 1, 2, 'F-202', @d - INTERVAL 2 DAY, @d + INTERVAL 20 DAY, 12.5, 7, 150, 'kg/ha', 'Anna Berg', 'Final N', 0),
(4, 1, 3, 'S-301', @d - INTERVAL 90 DAY, @d - INTERVAL 80 DAY, 12.5, 10, 180, 'kg/ha', 'Anna Berg', NULL, 1),
(5, 3, 3, 'S-302', @d - INTERVAL 10 DAY, @d + INTERVAL 60 DAY, 6.4, 7, 0.18, 't/ha', 'Tom Reeve', 'Spring barley seed', 0);

-- DataAnalyser saved searches: one global, one of the ordinary user.
INSERT INTO PM_SavedSearch (SearchID, SearchName, DictionarySourceID, UserID, GlobalSearch, Updated, ChartCaption, ChartValues, ChartType) VALUES
(1, 'Agchem use by crop', 2, 1, 1, @d - INTERVAL 7 DAY, NULL, NULL, NULL),
(2, 'My harvests', 4, 3, 0, @d - INTERVAL 3 DAY, NULL, NULL, NULL);
INSERT INTO PM_SavedSearchItems (SearchID, DataField, Selected, Criteria, Equals, Summary) VALUES
(1, 'FarmerName', 1, NULL, NULL, NULL), (1, 'Crop', 1, NULL, NULL, NULL), (1, 'ApDate', 1, NULL, NULL, NULL),
(1, 'ProductName', 1, NULL, NULL, NULL), (1, 'ApRate', 1, NULL, NULL, NULL), (1, 'RateUnit', 1, NULL, NULL, NULL),
(2, 'FieldName', 1, NULL, NULL, NULL), (2, 'Crop', 1, NULL, NULL, NULL), (2, 'HarvestEnd', 1, NULL, NULL, NULL),
(2, 'HarvestTotal', 1, NULL, NULL, NULL), (2, 'YieldHa', 1, NULL, NULL, NULL);
