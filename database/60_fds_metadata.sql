-- FDSClient (004) screen metadata: captions, combos and grid formatting. SQL held here is sent by
-- the client as parameterised text, so it stays plain SQL. Multi-line values are CR/LF separated,
-- written as \r\n escapes, so this script reads backslash escapes.
SET SESSION sql_mode = REPLACE(@@sql_mode, 'NO_BACKSLASH_ESCAPES', '');

-- Captions, visibility and hotkeys (key codes: F1 = 112 ... F12 = 123). frmFarmAdmin's controls sit
-- in SplitContainer panels that a ";" path cannot reach, so it keeps its designer captions.
INSERT INTO FDS_ControlCaptions (FormName, ControlName, DisplayText, Hotkey, Visible) VALUES
('frmFDS', 'frameFilter', 'Farm group:', NULL, 1),
('frmFDS', 'frameGrower', 'Grower:', NULL, 1),
('frmFDS', 'frameGrower;cboGrower', NULL, 123, 1),
('frmFDS', 'frameCrop', 'Crop:', NULL, 1),
('frmFDS', 'frameWeekNo', 'Week commencing:', NULL, 1),
('frmFDS', 'frameFDSNo', 'FDS number:', NULL, 1),
('frmFDS', 'btnSave', 'Save', NULL, 1),
('frmFDS', 'btnExit', 'Close', NULL, 1),
('frmFDS', 'Tabsheet;TabPage1', 'Sprays (F1)', 112, 1),
('frmFDS', 'Tabsheet;TabPage2', 'Fertiliser (F2)', 113, 1),
('frmFDS', 'Tabsheet;TabPage3', 'Field work (F3)', 114, 1),
('frmFDS', 'Tabsheet;TabPage4', 'Irrigation (F4)', 115, 1),
('frmFDS', 'Tabsheet;TabPage5', 'Harvest (F5)', 116, 1),
('frmFDS', 'Tabsheet;TabPage6', 'Scouting (F6)', 117, 1),
('frmFDS', 'Tabsheet;TabPage7', NULL, NULL, 0),
('frmFDS', 'Tabsheet;TabPage8', NULL, NULL, 0),
('frmFDSLists', 'btnSave', 'Save', NULL, 1),
('frmFDSLists', 'btnExit', 'Close', NULL, 1),
('frmFDSLists', 'Tabsheet;TabPage1', 'Operators', 112, 1),
('frmFDSLists', 'Tabsheet;TabPage2', 'Machinery', 113, 1),
('frmFDSLists', 'Tabsheet;TabPage3', 'Work types', 114, 1),
('frmFDSLists', 'Tabsheet;TabPage4', 'Fertilisers', 115, 1),
('frmFDSLists', 'Tabsheet;TabPage5', 'Water sources', 116, 1),
('frmFDSLists', 'Tabsheet;TabPage6', 'Irrigation methods', 117, 1),
('frmFDSLists', 'Tabsheet;TabPage7', 'Pests and diseases', 118, 1),
('frmFDSLists', 'Tabsheet;TabPage8', 'Harvest units', 119, 1),
('frmFDSLists', 'Tabsheet;TabPage9', 'Grades', 120, 1),
('frmFDSLists', 'Tabsheet;TabPage10', 'Destinations', 121, 1),
('frmFDSLists', 'Tabsheet;TabPage11', 'Rate units', 122, 1),
('frmFDSLists', 'Tabsheet;TabPage12', 'Farm groups', 123, 1),
('frmFDSLists', 'Tabsheet;TabPage13', 'Advisors', NULL, 1),
('frmDNS', 'frameDispatchNo', 'Dispatch no:', NULL, 1),
('frmDNS', 'frameDispatchDate', 'Dispatch date:', NULL, 1),
('frmDNS', 'frameGrower', 'Grower:', NULL, 1),
('frmDNS', 'btnSave', 'Save', NULL, 1),
('frmDNS', 'btnExit', 'Close', NULL, 1),
('frmDNSView', 'frameSelect', 'Delivery note:', NULL, 1),
('frmDNSView', 'btnExit', 'Close', NULL, 1);

-- Combos: frmFDS reads IDs 1-3 (filter, grower, crop); frmDNS and frmDNSView by form and control.
INSERT INTO FDS_Combos (ID, FormName, ControlName, ShowAll, Command, CommandType, NoOfCols, ColWidths, Visible) VALUES
(1, 'frmFDS', 'frameFilter;cboFilter', 1,
 'SELECT GroupID, GroupName FROM CW_FarmGroups WHERE (UserID = 1) AND (RecordStatus < 201) ORDER BY GroupName', 0, 1, NULL, 1),
(2, 'frmFDS', 'frameGrower;cboGrower', 0, 'SP_FDS_GrowerCombo', 1, 2, '200;80', 1),
(3, 'frmFDS', 'frameCrop;cboCrop', 1,
 'SELECT DISTINCT APP_Crop.CropCode, APP_Crop.Crop FROM APP_Crop INNER JOIN CW_FieldCropping ON CW_FieldCropping.CropCode = APP_Crop.CropCode WHERE (CW_FieldCropping.RecordStatus < 201) ORDER BY APP_Crop.Crop', 0, 1, NULL, 1),
(4, 'frmDNS', 'frameGrower;cboGrower', 0, 'SP_DNS_GrowerCombo', 1, 2, '200;80', 1),
(5, 'frmDNSView', 'frameSelect;cboSelect', 0,
 'SELECT FDS_DNS.RecordID, FDS_DNS.DNSNo, FDS_DNS.DispatchDate FROM FDS_DNS ORDER BY FDS_DNS.DispatchDate DESC, FDS_DNS.DNSNo', 0, 2, '120;120', 1);

-- Grids: load procedure, day/time columns ("Col;2" day of the week, "Col;3" time), hidden grid
-- columns (0 = record selector), required columns, save procedure and its parameter mapping (one "@Param;Column" line
-- each, each line ending in CR LF).
INSERT INTO FDS_Grids (GridName, SPName, DateSelector, HiddenCols, RequiredCols, SaveSQL, QueryType, ParameterMapping) VALUES
('flexFDS1', 'SP_FDS_LoadChemicalApplications', 'ApDate;2', '1', 'FieldName;ApDate;Product;ApRate', 'SP_FDS_SaveChemicalApplications', 1,
 '@PMApplicationID;PMApplicationID\r\n@FieldName;FieldName\r\n@ApDate;ApDate\r\n@ApArea;ApArea\r\n@Product;Product\r\n@ApRate;ApRate\r\n@RateUnit;RateUnit\r\n@WaterVolume;WaterVolume\r\n@Operator;Operator\r\n@Notes;Notes\r\n'),
('flexFDS2', 'SP_FDS_LoadFertiliserApplications', 'ApDate;2', '1', 'FieldName;ApDate;Fertiliser;ApRate', 'SP_FDS_SaveFertiliserApplications', 1,
 '@PMFertApID;PMFertApID\r\n@FieldName;FieldName\r\n@ApDate;ApDate\r\n@ApArea;ApArea\r\n@Fertiliser;Fertiliser\r\n@ApRate;ApRate\r\n@Unit;Unit\r\n@Operator;Operator\r\n'),
('flexFDS3', 'SP_FDS_LoadFieldWork', 'ApDate;2', '1', 'FieldName;ApDate;WorkType', 'SP_FDS_SaveFieldWork', 1,
 '@PMFieldWorkID;PMFieldWorkID\r\n@FieldName;FieldName\r\n@ApDate;ApDate\r\n@ApArea;ApArea\r\n@WorkType;WorkType\r\n@MakeModel;MakeModel\r\n@Operator;Operator\r\n@Comments;Comments\r\n'),
('flexFDS4', 'SP_FDS_LoadIrrigation', 'ApDate;2\r\nStartTime;3\r\nEndTime;3', '1', 'FieldName;ApDate;Quantity', 'SP_FDS_SaveIrrigation', 1,
 '@PMIrrigationID;PMIrrigationID\r\n@FieldName;FieldName\r\n@ApDate;ApDate\r\n@StartTime;StartTime\r\n@EndTime;EndTime\r\n@ApArea;ApArea\r\n@WaterSource;WaterSource\r\n@Method;Method\r\n@Quantity;Quantity\r\n@Notes;Notes\r\n'),
('flexFDS5', 'SP_FDS_LoadHarvest', 'ApDate;2', '1', 'FieldName;ApDate;Quantity;HarvestUnit', 'SP_FDS_SaveHarvest', 1,
 '@PMHarvestID;PMHarvestID\r\n@FieldName;FieldName\r\n@ApDate;ApDate\r\n@ApArea;ApArea\r\n@Quantity;Quantity\r\n@HarvestUnit;HarvestUnit\r\n@Grade;Grade\r\n'),
('flexFDS6', 'SP_FDS_LoadObservations', 'ApDate;2', '1', 'FieldName;ApDate;PestProblem', 'SP_FDS_SaveObservations', 1,
 '@PMObservationID;PMObservationID\r\n@FieldName;FieldName\r\n@ApDate;ApDate\r\n@PestProblem;PestProblem\r\n@Score;Score\r\n@Notes;Notes\r\n'),
('flexFDSList1', 'SP_FDS_ListOperators', NULL, '1', 'Operator', 'SP_FDS_ListSaveOperator', 1, '@ItemID;ItemID\r\n@ItemName;Operator\r\n@ItemCode;Code\r\n'),
('flexFDSList2', 'SP_FDS_ListMachinery', NULL, '1', 'MakeModel', 'SP_FDS_ListSaveMachinery', 1, '@ItemID;ItemID\r\n@ItemName;MakeModel\r\n@ItemCode;Code\r\n'),
('flexFDSList3', 'SP_FDS_ListWorkTypes', NULL, '1', 'WorkType', 'SP_FDS_ListSaveWorkType', 1, '@ItemID;ItemID\r\n@ItemName;WorkType\r\n@Value1;CostPerHa\r\n'),
('flexFDSList4', 'SP_FDS_ListFertilisers', NULL, '1', 'Fertiliser', 'SP_FDS_ListSaveFertiliser', 1,
 '@ItemID;ItemID\r\n@ItemName;Fertiliser\r\n@Value1;NPercent\r\n@Value2;PPercent\r\n@Value3;KPercent\r\n'),
('flexFDSList5', 'SP_FDS_ListWaterSources', NULL, '1', 'WaterSource', 'SP_FDS_ListSaveWaterSource', 1, '@ItemID;ItemID\r\n@ItemName;WaterSource\r\n'),
('flexFDSList6', 'SP_FDS_ListIrrigationMethods', NULL, '1', 'Method', 'SP_FDS_ListSaveIrrigationMethod', 1, '@ItemID;ItemID\r\n@ItemName;Method\r\n'),
('flexFDSList7', 'SP_FDS_ListPests', NULL, '1', 'PestProblem', 'SP_FDS_ListSavePest', 1, '@ItemID;ItemID\r\n@ItemName;PestProblem\r\n@ItemCode;Code\r\n'),
('flexFDSList8', 'SP_FDS_ListHarvestUnits', NULL, '1', 'HarvestUnit', 'SP_FDS_ListSaveHarvestUnit', 1, '@ItemID;ItemID\r\n@ItemName;HarvestUnit\r\n@Value1;KgPerUnit\r\n'),
('flexFDSList9', 'SP_FDS_ListGrades', NULL, '1', 'Grade', 'SP_FDS_ListSaveGrade', 1, '@ItemID;ItemID\r\n@ItemName;Grade\r\n@ItemCode;Code\r\n'),
('flexFDSList10', 'SP_FDS_ListDestinations', NULL, '1', 'Destination', 'SP_FDS_ListSaveDestination', 1, '@ItemID;ItemID\r\n@ItemName;Destination\r\n@ItemCode;Code\r\n'),
('flexFDSList11', 'SP_FDS_ListRateUnits', NULL, '1', 'RateUnit', 'SP_FDS_ListSaveRateUnit', 1, '@ItemID;ItemID\r\n@ItemName;RateUnit\r\n'),
('flexFDSList12', 'SP_FDS_ListFarmGroups', NULL, '1', 'GroupName', 'SP_FDS_ListSaveFarmGroup', 1, '@GroupID;GroupID\r\n@GroupName;GroupName\r\n'),
('flexFDSList13', 'SP_FDS_ListAdvisors', NULL, '1', 'Agronomist', 'SP_FDS_ListSaveAdvisor', 1, '@AgronID;AgronID\r\n@Agronomist;Agronomist\r\n'),
('flexDNS', 'SP_DNS_PopulateGrid', 'LoadTime;3', '1', 'FieldName;Quantity', 'SP_DNS_SaveDeliveryLine', 1,
 '@LineID;LineID\r\n@FieldName;FieldName\r\n@Grade;Grade\r\n@Destination;Destination\r\n@Quantity;Quantity\r\n@Pallets;Pallets\r\n@LoadTime;LoadTime\r\n@Notes;Notes\r\n'),
('flexViewDNS', 'SP_DNS_ViewDNSLines', NULL, '1', NULL, NULL, 1, NULL),
('flexFarmDetails', NULL, NULL, '', 'FarmerCode;FarmerName', 'SP_FDS_ADMIN_SaveFarm', 1,
 '@FarmerCode;FarmerCode\r\n@FarmerName;FarmerName\r\n@FarmGroup;FarmGroup\r\n@Advisor;Advisor\r\n@Hide;Hide\r\n'),
('flexBlocks', NULL, NULL, '', 'FieldName;Area', 'SP_FDS_ADMIN_SaveField', 1,
 '@FieldName;FieldName\r\n@RefNo;RefNo\r\n@FieldBlock;FieldBlock\r\n@Area;Area\r\n@Crop;Crop\r\n');

-- Lookup columns. ListType 1: multi-column list keyed by KeyCol; 2: KeyCol -> DisplayCol;
-- 3: editable list of DisplayCol. IndividualRowSQL rebuilds the list per row from the
-- IndRowBoundCol cell (@P0).
INSERT INTO FDS_GridLookups (GridName, ColName, [SQL], ListType, KeyCol, DisplayCol, IndividualRowSQL, IndRowBoundCol) VALUES
('flexFDS1', 'FieldName', 'SELECT PMFieldCroppingID, FieldName, Crop FROM FDS_Croppings WHERE (PMFarmerID = @GrowerCombo) AND (@CropCode = 0 OR CropCode = @CropCode) ORDER BY FieldName', 1, 'PMFieldCroppingID', 'FieldName', NULL, NULL),
('flexFDS1', 'Product', 'SELECT ProductCode, Product FROM CW_Products WHERE (UserID = @User) AND (ProductType = 1) AND (RecordStatus < 180) ORDER BY Product', 2, 'ProductCode', 'Product',
 'SELECT p.ProductCode, CASE WHEN EXISTS (SELECT 1 FROM PM_SyncProducts s INNER JOIN PROCHECK_ProductCropUse u ON u.ProdID = s.ProCheckID WHERE s.UserID = p.UserID AND s.ProductCode = p.ProductCode AND u.CropCode = c.CropCode AND u.RecordStatus < 3) THEN p.Product ELSE CONCAT(p.Product, '' (not approved on this crop)'') END AS Product FROM CW_Products p INNER JOIN FDS_Croppings c ON c.UserID = p.UserID WHERE (c.PMFieldCroppingID = @P0) AND (p.ProductType = 1) AND (p.RecordStatus < 180) ORDER BY p.Product', 'FieldName'),
('flexFDS1', 'RateUnit', 'SELECT ItemName FROM FDS_ListItems WHERE (ListID = 11) AND (UserID = 1) AND (RecordStatus < 201) ORDER BY ItemName', 3, 'ItemName', 'ItemName', NULL, NULL),
('flexFDS1', 'Operator', 'SELECT ItemName FROM FDS_ListItems WHERE (ListID = 1) AND (UserID = 1) AND (RecordStatus < 201) ORDER BY ItemName', 3, 'ItemName', 'ItemName', NULL, NULL),
('flexFDS2', 'FieldName', 'SELECT PMFieldCroppingID, FieldName, Crop FROM FDS_Croppings WHERE (PMFarmerID = @GrowerCombo) AND (@CropCode = 0 OR CropCode = @CropCode) ORDER BY FieldName', 1, 'PMFieldCroppingID', 'FieldName', NULL, NULL),
('flexFDS2', 'Fertiliser', 'SELECT ProductCode, Product FROM CW_Products WHERE (UserID = @User) AND (ProductType = 2) AND (RecordStatus < 180) ORDER BY Product', 2, 'ProductCode', 'Product', NULL, NULL),
('flexFDS2', 'Unit', 'SELECT ItemName FROM FDS_ListItems WHERE (ListID = 11) AND (UserID = 1) AND (RecordStatus < 201) ORDER BY ItemName', 3, 'ItemName', 'ItemName', NULL, NULL),
('flexFDS2', 'Operator', 'SELECT ItemName FROM FDS_ListItems WHERE (ListID = 1) AND (UserID = 1) AND (RecordStatus < 201) ORDER BY ItemName', 3, 'ItemName', 'ItemName', NULL, NULL),
('flexFDS3', 'FieldName', 'SELECT PMFieldCroppingID, FieldName, Crop FROM FDS_Croppings WHERE (PMFarmerID = @GrowerCombo) AND (@CropCode = 0 OR CropCode = @CropCode) ORDER BY FieldName', 1, 'PMFieldCroppingID', 'FieldName', NULL, NULL),
('flexFDS3', 'WorkType', 'SELECT ItemName FROM FDS_ListItems WHERE (ListID = 3) AND (UserID = 1) AND (RecordStatus < 201) ORDER BY ItemName', 3, 'ItemName', 'ItemName', NULL, NULL),
('flexFDS3', 'MakeModel', 'SELECT ItemName FROM FDS_ListItems WHERE (ListID = 2) AND (UserID = 1) AND (RecordStatus < 201) ORDER BY ItemName', 3, 'ItemName', 'ItemName', NULL, NULL),
('flexFDS3', 'Operator', 'SELECT ItemName FROM FDS_ListItems WHERE (ListID = 1) AND (UserID = 1) AND (RecordStatus < 201) ORDER BY ItemName', 3, 'ItemName', 'ItemName', NULL, NULL),
('flexFDS4', 'FieldName', 'SELECT PMFieldCroppingID, FieldName, Crop FROM FDS_Croppings WHERE (PMFarmerID = @GrowerCombo) AND (@CropCode = 0 OR CropCode = @CropCode) ORDER BY FieldName', 1, 'PMFieldCroppingID', 'FieldName', NULL, NULL),
('flexFDS4', 'WaterSource', 'SELECT ItemName FROM FDS_ListItems WHERE (ListID = 5) AND (UserID = 1) AND (RecordStatus < 201) ORDER BY ItemName', 3, 'ItemName', 'ItemName', NULL, NULL),
('flexFDS4', 'Method', 'SELECT ItemName FROM FDS_ListItems WHERE (ListID = 6) AND (UserID = 1) AND (RecordStatus < 201) ORDER BY ItemName', 3, 'ItemName', 'ItemName', NULL, NULL),
('flexFDS5', 'FieldName', 'SELECT PMFieldCroppingID, FieldName, Crop FROM FDS_Croppings WHERE (PMFarmerID = @GrowerCombo) AND (@CropCode = 0 OR CropCode = @CropCode) ORDER BY FieldName', 1, 'PMFieldCroppingID', 'FieldName', NULL, NULL),
('flexFDS5', 'HarvestUnit', 'SELECT ItemName FROM FDS_ListItems WHERE (ListID = 8) AND (UserID = 1) AND (RecordStatus < 201) ORDER BY ItemName', 3, 'ItemName', 'ItemName', NULL, NULL),
('flexFDS5', 'Grade', 'SELECT ItemName FROM FDS_ListItems WHERE (ListID = 9) AND (UserID = 1) AND (RecordStatus < 201) ORDER BY ItemName', 3, 'ItemName', 'ItemName', NULL, NULL),
('flexFDS6', 'FieldName', 'SELECT PMFieldCroppingID, FieldName, Crop FROM FDS_Croppings WHERE (PMFarmerID = @GrowerCombo) AND (@CropCode = 0 OR CropCode = @CropCode) ORDER BY FieldName', 1, 'PMFieldCroppingID', 'FieldName', NULL, NULL),
('flexFDS6', 'PestProblem', 'SELECT ItemName FROM FDS_ListItems WHERE (ListID = 7) AND (UserID = 1) AND (RecordStatus < 201) ORDER BY ItemName', 3, 'ItemName', 'ItemName', NULL, NULL),
('flexDNS', 'FieldName', 'SELECT PMFieldCroppingID, FieldName, Crop FROM FDS_Croppings WHERE (PMFarmerID = @Grower) ORDER BY FieldName', 1, 'PMFieldCroppingID', 'FieldName', NULL, NULL),
('flexDNS', 'Grade', 'SELECT ItemID, ItemName FROM FDS_ListItems WHERE (ListID = 9) AND (UserID = 1) AND (RecordStatus < 201) ORDER BY ItemName', 2, 'ItemID', 'ItemName', NULL, NULL),
('flexDNS', 'Destination', 'SELECT ItemID, ItemName FROM FDS_ListItems WHERE (ListID = 10) AND (UserID = 1) AND (RecordStatus < 201) ORDER BY ItemName', 2, 'ItemID', 'ItemName', NULL, NULL),
('flexBlocks', 'FieldBlock', 'SELECT DISTINCT CW_Field.FieldBlock FROM CW_Field INNER JOIN CW_FarmInfo ON CW_FarmInfo.UserID = CW_Field.UserID AND CW_FarmInfo.FarmerID = CW_Field.FarmerID WHERE (CW_FarmInfo.PMFarmerID = @GrowerID) AND (CW_Field.FieldBlock IS NOT NULL) ORDER BY CW_Field.FieldBlock', 3, 'FieldBlock', 'FieldBlock', NULL, NULL),
('flexBlocks', 'Crop', 'SELECT CropCode, Crop FROM APP_Crop ORDER BY Crop', 2, 'CropCode', 'Crop', NULL, NULL);

-- After-edit triggers: the scalar result of SQL (with @P0.. from ColParams) goes into TargetCol.
INSERT INTO FDS_GridTriggers (GridName, TriggerCol, [SQL], ColParams, TargetCol) VALUES
('flexFDS1', 'FieldName', 'SELECT Area FROM FDS_Croppings WHERE (PMFieldCroppingID = @P0)', 'FieldName', 'ApArea'),
('flexFDS1', 'Product', 'SELECT r.DoseUnit FROM VW_Products p INNER JOIN FDS_Croppings c ON c.PMFieldCroppingID = @P1 INNER JOIN VW_ApprovalRates r ON r.ProdID = p.ProCheckID AND r.CropCode = c.CropCode WHERE (p.UserID = @User) AND (p.ProductCode = @P0)', 'Product;FieldName', 'RateUnit'),
('flexFDS2', 'FieldName', 'SELECT Area FROM FDS_Croppings WHERE (PMFieldCroppingID = @P0)', 'FieldName', 'ApArea'),
('flexFDS3', 'FieldName', 'SELECT Area FROM FDS_Croppings WHERE (PMFieldCroppingID = @P0)', 'FieldName', 'ApArea'),
('flexFDS4', 'FieldName', 'SELECT Area FROM FDS_Croppings WHERE (PMFieldCroppingID = @P0)', 'FieldName', 'ApArea'),
('flexFDS5', 'FieldName', 'SELECT Area FROM FDS_Croppings WHERE (PMFieldCroppingID = @P0)', 'FieldName', 'ApArea'),
('flexFDS6', 'PestProblem', 'SELECT o.Score FROM CW_Observations o INNER JOIN FDS_Croppings c ON c.UserID = o.UserID AND c.FieldCroppingID = o.FieldCroppingID WHERE (c.PMFieldCroppingID = @P0) AND (o.PestProblem = @P1) AND (o.ObsDate < @DateFrom) AND (o.RecordStatus < 201) ORDER BY o.ObsDate DESC', 'FieldName;PestProblem', 'Score');
