-- DMS database: rows the screens are driven by (locales, configuration, crops, units, summaries, DataAnalyser search
-- dictionary) and the ProCheck reference data. No APP_Settings rows: the licence check stays in force.

INSERT INTO APP_CountryLocales (PMLocaleID, LCID, StringCode, Description) VALUES
(1, 2057, 'en-GB', 'English (United Kingdom)'), (2, 1033, 'en-US', 'English (United States)'),
(3, 1031, 'de-DE', 'German (Germany)'), (4, 1036, 'fr-FR', 'French (France)'), (5, 1043, 'nl-NL', 'Dutch (Netherlands)');

-- 21: no data sync service, so reports are e-mailed directly rather than queued in PM_Notification.
INSERT INTO APP_Config (OptionID, OptionName, OptionValue) VALUES (21, 'HasDataSyncService', '0');

INSERT INTO APP_Menu (MenuID, MenuName) VALUES (1, 'Farm Information'), (2, 'Data Analyser'), (3, 'Administration');
INSERT INTO APP_Kiosk (KioskID, KioskName) VALUES (1, 'Field recording kiosk');
INSERT INTO APP_DataSyncControl (TableName, Upload, Download) VALUES ('CW_FarmInfo', 0, 1), ('CW_Field', 0, 1), ('CW_RecAps', 1, 1);

INSERT INTO APP_Crop (CropCode, Crop, DisplayAs, Hide) VALUES
(1, 'Wheat', 'Wheat', 0), (2, 'Barley', 'Barley', 0), (3, 'Oilseed Rape', 'Oilseed Rape', 0), (4, 'Potatoes', 'Potatoes', 0),
(5, 'Sugar Beet', 'Sugar Beet', 0), (6, 'Lettuce', 'Lettuce', 0), (7, 'Field Beans', 'Beans (field)', 0), (8, 'Maize', 'Maize', 0),
(9, 'Onions', 'Onions', 0), (10, 'Grassland', 'Grass', 1);

INSERT INTO APP_Units (UnitID, UnitText, UnitType) VALUES
(1, 'Litre', 1), (2, 'kg', 1), (3, 'Tonne', 1), (4, 'Bag', 1), (5, 'Unit', 1),
(11, 'l/ha', 2), (12, 'kg/ha', 2), (13, 'ml/ha', 2), (14, 'g/ha', 2), (15, 'mm', 2), (21, 'ha', 3), (22, 'acre', 3);

-- Summaries (caption numbers of the DMS caption set): agchem use, fertiliser N/P/K, harvest and yield, irrigation.
INSERT INTO APP_FieldSummary (SummaryID, CaptionID, StoredProcedure, Selected, ListIndex) VALUES
(1, 74, 'SP_Summary_Agchem', 1, 1), (2, 75, 'SP_Summary_Fertiliser', 1, 2),
(3, 76, 'SP_Summary_Harvest', 1, 3), (4, 77, 'SP_Summary_Irrigation', 0, 4);

-- DataAnalyser search sources (CaptionName is a key of the database caption set) and their fields.
INSERT INTO APP_DictionarySource (DictionarySourceID, CaptionName, FunctionName, PositionInList) VALUES
(1, 'FieldSummary', 'FNC_DA_FieldSummary', 1), (2, 'AgchemApplications', 'FNC_DA_Applications', 2),
(3, 'FertiliserApplications', 'FNC_DA_Fertiliser', 3), (4, 'Harvests', 'FNC_DA_Harvests', 4),
(5, 'ProductSummary', 'FNC_DA_ProductSummary', 5);

SET @farms = 'SELECT FarmerName FROM CW_FarmInfo WHERE RecordStatus < 180 ORDER BY FarmerName';
SET @fields = 'SELECT DISTINCT FieldName FROM QRY_Fields ORDER BY FieldName';
SET @crops = 'SELECT Crop FROM APP_Crop WHERE Hide = 0 ORDER BY Crop';
SET @years = 'SELECT DISTINCT YEAR(DrillDate) FROM CW_FieldCropping WHERE DrillDate IS NOT NULL ORDER BY 1 DESC';
SET @rates = 'SELECT UnitText FROM APP_Units WHERE UnitType = 2 ORDER BY UnitText';
INSERT INTO APP_DictionaryItems (SourceID, FieldName, PositionInList, Major, DataType, DropDownType, DropDownSQL) VALUES
(1, 'FarmerName', 1, 1, 10, 1, @farms), (1, 'FieldName', 2, 1, 10, 1, @fields), (1, 'Crop', 3, 1, 10, 1, @crops),
(1, 'Variety', 4, 0, 10, 0, NULL), (1, 'CropYear', 5, 1, 3, 1, @years), (1, 'Area', 6, 0, 6, 0, NULL),
(1, 'DrillDate', 7, 0, 8, 0, NULL), (1, 'HarvestDate', 8, 0, 8, 0, NULL), (1, 'PrevCrop', 9, 0, 10, 1, @crops),
(1, 'PrevYieldHa', 10, 0, 6, 0, NULL), (1, 'AgchemApps', 11, 0, 3, 0, NULL), (1, 'AgchemProducts', 12, 0, 3, 0, NULL),
(1, 'FertApps', 13, 0, 3, 0, NULL), (1, 'TotalN', 14, 1, 6, 0, NULL), (1, 'TotalP', 15, 0, 6, 0, NULL),
(1, 'TotalK', 16, 0, 6, 0, NULL), (1, 'IrrigationTotal', 17, 0, 6, 0, NULL), (1, 'HarvestTotal', 18, 0, 6, 0, NULL),
(1, 'YieldHa', 19, 1, 6, 0, NULL), (1, 'FarmerCode', 20, 0, 10, 0, NULL),
(2, 'FarmerName', 1, 1, 10, 1, @farms), (2, 'FieldName', 2, 1, 10, 1, @fields), (2, 'Crop', 3, 1, 10, 1, @crops),
(2, 'CropYear', 4, 1, 3, 1, @years), (2, 'ApDate', 5, 1, 8, 0, NULL),
(2, 'ProductName', 6, 1, 10, 1, 'SELECT DISTINCT ProductName FROM QRY_RecAps_Detail ORDER BY ProductName'),
(2, 'RegNo', 7, 0, 10, 0, NULL), (2, 'ApRate', 8, 1, 6, 0, NULL), (2, 'RateUnit', 9, 0, 10, 1, @rates),
(2, 'ApArea', 10, 0, 6, 0, NULL), (2, 'Quantity', 11, 0, 6, 0, NULL), (2, 'OpName', 12, 0, 10, 0, NULL),
(2, 'OffLabel', 13, 0, 1, 0, NULL), (2, 'HI', 14, 0, 3, 0, NULL), (2, 'EHD', 15, 0, 8, 0, NULL), (2, 'Variety', 16, 0, 10, 0, NULL),
(3, 'FarmerName', 1, 1, 10, 1, @farms), (3, 'FieldName', 2, 1, 10, 1, @fields), (3, 'Crop', 3, 1, 10, 1, @crops),
(3, 'CropYear', 4, 1, 3, 1, @years), (3, 'ApDate', 5, 1, 8, 0, NULL),
(3, 'Fertiliser', 6, 1, 10, 1, 'SELECT DISTINCT Fertiliser FROM QRY_FertAps_Detail ORDER BY Fertiliser'),
(3, 'ApRate', 7, 0, 6, 0, NULL), (3, 'Unit', 8, 0, 10, 1, @rates), (3, 'ApArea', 9, 0, 6, 0, NULL),
(3, 'NPerHa', 10, 1, 6, 0, NULL), (3, 'PPerHa', 11, 0, 6, 0, NULL), (3, 'KPerHa', 12, 0, 6, 0, NULL),
(4, 'FarmerName', 1, 1, 10, 1, @farms), (4, 'FieldName', 2, 1, 10, 1, @fields), (4, 'Crop', 3, 1, 10, 1, @crops),
(4, 'Variety', 4, 0, 10, 0, NULL), (4, 'CropYear', 5, 1, 3, 1, @years), (4, 'DrillDate', 6, 0, 8, 0, NULL),
(4, 'HarvestEnd', 7, 1, 8, 0, NULL), (4, 'HarvestName', 8, 0, 10, 0, NULL), (4, 'AreaHarvested', 9, 0, 6, 0, NULL),
(4, 'HarvestTotal', 10, 1, 6, 0, NULL), (4, 'HarvestUnit', 11, 0, 10, 0, NULL), (4, 'YieldHa', 12, 1, 6, 0, NULL),
(5, 'FarmerName', 1, 1, 10, 1, @farms), (5, 'FieldName', 2, 1, 10, 1, @fields), (5, 'Crop', 3, 1, 10, 1, @crops),
(5, 'CropYear', 4, 0, 3, 1, @years), (5, 'ProductType', 5, 1, 10, 1, 'SELECT DISTINCT ProductType FROM TEMP_FieldProductSummary ORDER BY 1'),
(5, 'ProductName', 6, 1, 10, 0, NULL), (5, 'Applications', 7, 1, 3, 0, NULL), (5, 'TotalRate', 8, 0, 6, 0, NULL),
(5, 'RateUnit', 9, 0, 10, 0, NULL), (5, 'TotalQuantity', 10, 1, 6, 0, NULL);

-- ProCheck ------------------------------------------------------------------------------------------------------------------
INSERT INTO PROCHECK_Classification1 (CID1, Text) VALUES
(1, 'Herbicide'), (2, 'Fungicide'), (3, 'Insecticide'), (4, 'Molluscicide'), (5, 'Plant growth regulator');

INSERT INTO PROCHECK_ProductData (ProdID, ProductName, RegNo, Manufacturer, CID1, Active1, Active2, AIContent, Formulation, Unit,
  WHOClass, ReEntryInterval, DateRegistered) VALUES
(1001, 'Atlantis WG', '12345', 'Bayer CropScience', 1, 'mesosulfuron-methyl', 'iodosulfuron-methyl-sodium', '3.0 + 0.6 % w/w', 'Water dispersible granules', 'kg', 'III', 'Until spray has dried', '2005-03-01'),
(1002, 'Proline 275', '16532', 'Bayer CropScience', 2, 'prothioconazole', NULL, '275 g/l', 'Emulsifiable concentrate', 'l', 'III', 'Until spray has dried', '2014-06-12'),
(1003, 'Roundup Flex', '15534', 'Monsanto', 1, 'glyphosate', NULL, '480 g/l', 'Soluble concentrate', 'l', 'III', NULL, '2012-09-20'),
(1004, 'Bravo 500', '13040', 'Syngenta', 2, 'chlorothalonil', NULL, '500 g/l', 'Suspension concentrate', 'l', 'II', '24 hours', '2007-01-15'),
(1005, 'Revus', '14321', 'Syngenta', 2, 'mandipropamid', NULL, '250 g/l', 'Suspension concentrate', 'l', 'III', NULL, '2009-05-04'),
(1006, 'Decis Protech', '15930', 'Bayer CropScience', 3, 'deltamethrin', NULL, '15 g/l', 'Emulsion, oil in water', 'l', 'II', NULL, '2013-02-28'),
(1007, 'Draza Forte', '14111', 'Bayer CropScience', 4, 'methiocarb', NULL, '4 % w/w', 'Pellets', 'kg', 'II', NULL, '2008-08-08'),
(1008, 'Moddus', '13308', 'Syngenta', 5, 'trinexapac-ethyl', NULL, '250 g/l', 'Emulsifiable concentrate', 'l', 'III', NULL, '2006-10-10');

-- Approvals (1 Wheat, 2 Barley, 3 Oilseed Rape, 4 Potatoes, 6 Lettuce); Moddus on wheat was revoked 200 days ago.
INSERT INTO PROCHECK_ProductCropUse (ApprovalID, ProdID, CropCode, SOLA, Revocation) VALUES
(1, 1001, 1, 0, NULL), (2, 1002, 1, 0, NULL), (3, 1002, 3, 0, NULL), (4, 1003, 1, 0, NULL), (5, 1003, 2, 0, NULL),
(6, 1003, 3, 0, NULL), (7, 1004, 1, 0, NULL), (8, 1004, 4, 0, NULL), (9, 1005, 4, 0, NULL), (10, 1005, 6, 1, NULL),
(11, 1006, 1, 0, NULL), (12, 1006, 3, 0, NULL), (13, 1007, 1, 0, NULL),
(14, 1008, 1, 0, CURDATE() - INTERVAL 200 DAY), (15, 1008, 2, 0, NULL);

INSERT INTO PROCHECK_ProductCropRates (ApprovalID, Definition, MaximumApplication, MaximumRate, [TotalDose/Crop], DoseUnit, HarvestInterval) VALUES
(1, NULL, 1, 0.4, 0.4, 'kg/ha', NULL), (2, NULL, 2, 0.72, 1.44, 'l/ha', 35), (3, NULL, 2, 0.714, 1.428, 'l/ha', 56),
(4, 'Pre-harvest', 1, 3.0, 3.0, 'l/ha', 7), (4, 'Stubble', 2, 5.0, 10.0, 'l/ha', NULL), (5, 'Pre-harvest', 1, 3.0, 3.0, 'l/ha', 7),
(6, 'Pre-harvest', 1, 3.0, 3.0, 'l/ha', 7), (7, NULL, 2, 2.0, 4.0, 'l/ha', 35), (8, NULL, 3, 2.0, 6.0, 'l/ha', 7),
(9, NULL, 3, 0.6, 1.8, 'l/ha', 3), (10, NULL, 2, 0.6, 1.2, 'l/ha', 7), (11, NULL, 3, 0.2, 0.6, 'l/ha', 30),
(12, NULL, 3, 0.2, 0.6, 'l/ha', 30), (13, NULL, 2, 5.5, 11.0, 'kg/ha', 7), (14, NULL, 2, 0.4, 0.6, 'l/ha', NULL),
(15, NULL, 2, 0.4, 0.6, 'l/ha', NULL);

INSERT INTO PROCHECK_Protocol (AuditID, AuditName) VALUES (1, 'Retailer A cereals protocol'), (2, 'Retailer B potato protocol'), (3, 'Organic conversion');
INSERT INTO PROCHECK_ProtocolDetail (AuditID, ProdID, CropCode, MaxApplications) VALUES
(1, 1001, 1, NULL), (1, 1002, NULL, 2), (1, 1003, NULL, 1), (1, 1004, 1, 1), (1, 1008, 1, 1),
(2, 1004, 4, 2), (2, 1005, 4, NULL);
