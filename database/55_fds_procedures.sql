-- FDSClient (004) procedures. Parameter names are the client's without "@"; a parameter the client
-- does not send arrives as NULL. Inside a procedure a parameter hides a column of the same name,
-- so columns are qualified with their table.

DELIMITER //

-- The four result sets every FDS grid is built from: 0 load, 1 lookup columns, 2 after-edit
-- triggers, 3 save.
CREATE PROCEDURE SP_FDS_GridFormatting(IN GridName VARCHAR(50))
BEGIN
  SELECT g.SPName, g.DateSelector, g.HiddenCols FROM FDS_Grids g WHERE g.GridName = GridName;
  SELECT l.ColName, l.[SQL], l.ListType, l.KeyCol, l.DisplayCol, l.IndividualRowSQL, l.IndRowBoundCol
    FROM FDS_GridLookups l WHERE l.GridName = GridName ORDER BY l.ID;
  SELECT t.TriggerCol, t.[SQL], t.ColParams, t.TargetCol FROM FDS_GridTriggers t WHERE t.GridName = GridName ORDER BY t.ID;
  SELECT g.RequiredCols, g.SaveSQL AS [SQL], g.QueryType, g.ParameterMapping FROM FDS_Grids g WHERE g.GridName = GridName;
END//

-- ---------------------------------------------------------------- master lists (frmFDSLists)

CREATE PROCEDURE SP_FDS_SaveListItem(IN ListID INT, IN UserID INT, IN ItemID INT, IN ItemName VARCHAR(100),
  IN ItemCode VARCHAR(50), IN Value1 FLOAT, IN Value2 FLOAT, IN Value3 FLOAT, IN [Delete] INT)
BEGIN
  IF COALESCE(ItemID, 0) = 0 THEN
    IF COALESCE([Delete], 0) = 0 THEN
      INSERT INTO FDS_ListItems (ListID, UserID, ItemName, ItemCode, Value1, Value2, Value3, Updated)
        VALUES (ListID, UserID, ItemName, ItemCode, Value1, Value2, Value3, NOW());
    END IF;
  ELSEIF [Delete] = 1 THEN
    UPDATE FDS_ListItems SET RecordStatus = 201, Updated = NOW() WHERE FDS_ListItems.ItemID = ItemID;
  ELSE
    UPDATE FDS_ListItems SET ItemName = ItemName, ItemCode = ItemCode, Value1 = Value1, Value2 = Value2,
      Value3 = Value3, Updated = NOW() WHERE FDS_ListItems.ItemID = ItemID;
  END IF;
END//

CREATE PROCEDURE SP_FDS_ListOperators(IN UserID INT)
BEGIN SELECT i.ItemID, i.ItemName AS Operator, i.ItemCode AS Code FROM FDS_ListItems i
  WHERE i.ListID = 1 AND i.UserID = UserID AND i.RecordStatus < 201 ORDER BY i.ItemName; END//
CREATE PROCEDURE SP_FDS_ListSaveOperator(IN UserID INT, IN ItemID INT, IN ItemName VARCHAR(100), IN ItemCode VARCHAR(50), IN [Delete] INT)
BEGIN CALL SP_FDS_SaveListItem(1, UserID, ItemID, ItemName, ItemCode, NULL, NULL, NULL, [Delete]); END//

CREATE PROCEDURE SP_FDS_ListMachinery(IN UserID INT)
BEGIN SELECT i.ItemID, i.ItemName AS MakeModel, i.ItemCode AS Code FROM FDS_ListItems i
  WHERE i.ListID = 2 AND i.UserID = UserID AND i.RecordStatus < 201 ORDER BY i.ItemName; END//
CREATE PROCEDURE SP_FDS_ListSaveMachinery(IN UserID INT, IN ItemID INT, IN ItemName VARCHAR(100), IN ItemCode VARCHAR(50), IN [Delete] INT)
BEGIN CALL SP_FDS_SaveListItem(2, UserID, ItemID, ItemName, ItemCode, NULL, NULL, NULL, [Delete]); END//

CREATE PROCEDURE SP_FDS_ListWorkTypes(IN UserID INT)
BEGIN SELECT i.ItemID, i.ItemName AS WorkType, i.Value1 AS CostPerHa FROM FDS_ListItems i
  WHERE i.ListID = 3 AND i.UserID = UserID AND i.RecordStatus < 201 ORDER BY i.ItemName; END//
CREATE PROCEDURE SP_FDS_ListSaveWorkType(IN UserID INT, IN ItemID INT, IN ItemName VARCHAR(100), IN Value1 FLOAT, IN [Delete] INT)
BEGIN CALL SP_FDS_SaveListItem(3, UserID, ItemID, ItemName, NULL, Value1, NULL, NULL, [Delete]); END//

-- Fertilisers are the FDS user's CW_Products rows of ProductType 2.
CREATE PROCEDURE SP_FDS_ListFertilisers(IN UserID INT)
BEGIN SELECT p.ProductCode AS ItemID, p.Product AS Fertiliser, p.NPercent, p.PPercent, p.KPercent
  FROM CW_Products p WHERE p.UserID = UserID AND p.ProductType = 2 AND p.RecordStatus < 201 ORDER BY p.Product; END//
CREATE PROCEDURE SP_FDS_ListSaveFertiliser(IN UserID INT, IN ItemID INT, IN ItemName VARCHAR(100), IN Value1 DOUBLE,
  IN Value2 DOUBLE, IN Value3 DOUBLE, IN [Delete] INT)
BEGIN
  DECLARE nextcode INT;
  IF COALESCE(ItemID, 0) = 0 THEN
    IF COALESCE([Delete], 0) = 0 THEN
      SELECT COALESCE(MAX(p.ProductCode), 0) + 1 INTO nextcode FROM CW_Products p WHERE p.UserID = UserID;
      INSERT INTO CW_Products (UserID, ProductCode, Product, ProductType, NPercent, PPercent, KPercent, Updated)
        VALUES (UserID, nextcode, ItemName, 2, Value1, Value2, Value3, NOW());
    END IF;
  ELSE
    UPDATE CW_Products SET Product = ItemName, NPercent = Value1, PPercent = Value2, KPercent = Value3,
      RecordStatus = IF([Delete] = 1, 201, CW_Products.RecordStatus), Updated = NOW()
    WHERE CW_Products.UserID = UserID AND CW_Products.ProductCode = ItemID;
  END IF;
END//

CREATE PROCEDURE SP_FDS_ListWaterSources(IN UserID INT)
BEGIN SELECT i.ItemID, i.ItemName AS WaterSource FROM FDS_ListItems i
  WHERE i.ListID = 5 AND i.UserID = UserID AND i.RecordStatus < 201 ORDER BY i.ItemName; END//
CREATE PROCEDURE SP_FDS_ListSaveWaterSource(IN UserID INT, IN ItemID INT, IN ItemName VARCHAR(100), IN [Delete] INT)
BEGIN CALL SP_FDS_SaveListItem(5, UserID, ItemID, ItemName, NULL, NULL, NULL, NULL, [Delete]); END//

CREATE PROCEDURE SP_FDS_ListIrrigationMethods(IN UserID INT)
BEGIN SELECT i.ItemID, i.ItemName AS Method FROM FDS_ListItems i
  WHERE i.ListID = 6 AND i.UserID = UserID AND i.RecordStatus < 201 ORDER BY i.ItemName; END//
CREATE PROCEDURE SP_FDS_ListSaveIrrigationMethod(IN UserID INT, IN ItemID INT, IN ItemName VARCHAR(100), IN [Delete] INT)
BEGIN CALL SP_FDS_SaveListItem(6, UserID, ItemID, ItemName, NULL, NULL, NULL, NULL, [Delete]); END//

CREATE PROCEDURE SP_FDS_ListPests(IN UserID INT)
BEGIN SELECT i.ItemID, i.ItemName AS PestProblem, i.ItemCode AS Code FROM FDS_ListItems i
  WHERE i.ListID = 7 AND i.UserID = UserID AND i.RecordStatus < 201 ORDER BY i.ItemName; END//
CREATE PROCEDURE SP_FDS_ListSavePest(IN UserID INT, IN ItemID INT, IN ItemName VARCHAR(100), IN ItemCode VARCHAR(50), IN [Delete] INT)
BEGIN CALL SP_FDS_SaveListItem(7, UserID, ItemID, ItemName, ItemCode, NULL, NULL, NULL, [Delete]); END//

CREATE PROCEDURE SP_FDS_ListHarvestUnits(IN UserID INT)
BEGIN SELECT i.ItemID, i.ItemName AS HarvestUnit, i.Value1 AS KgPerUnit FROM FDS_ListItems i
  WHERE i.ListID = 8 AND i.UserID = UserID AND i.RecordStatus < 201 ORDER BY i.ItemName; END//
CREATE PROCEDURE SP_FDS_ListSaveHarvestUnit(IN UserID INT, IN ItemID INT, IN ItemName VARCHAR(100), IN Value1 FLOAT, IN [Delete] INT)
BEGIN CALL SP_FDS_SaveListItem(8, UserID, ItemID, ItemName, NULL, Value1, NULL, NULL, [Delete]); END//

CREATE PROCEDURE SP_FDS_ListGrades(IN UserID INT)
BEGIN SELECT i.ItemID, i.ItemName AS Grade, i.ItemCode AS Code FROM FDS_ListItems i
  WHERE i.ListID = 9 AND i.UserID = UserID AND i.RecordStatus < 201 ORDER BY i.ItemName; END//
CREATE PROCEDURE SP_FDS_ListSaveGrade(IN UserID INT, IN ItemID INT, IN ItemName VARCHAR(100), IN ItemCode VARCHAR(50), IN [Delete] INT)
BEGIN CALL SP_FDS_SaveListItem(9, UserID, ItemID, ItemName, ItemCode, NULL, NULL, NULL, [Delete]); END//

CREATE PROCEDURE SP_FDS_ListDestinations(IN UserID INT)
BEGIN SELECT i.ItemID, i.ItemName AS Destination, i.ItemCode AS Code FROM FDS_ListItems i
  WHERE i.ListID = 10 AND i.UserID = UserID AND i.RecordStatus < 201 ORDER BY i.ItemName; END//
CREATE PROCEDURE SP_FDS_ListSaveDestination(IN UserID INT, IN ItemID INT, IN ItemName VARCHAR(100), IN ItemCode VARCHAR(50), IN [Delete] INT)
BEGIN CALL SP_FDS_SaveListItem(10, UserID, ItemID, ItemName, ItemCode, NULL, NULL, NULL, [Delete]); END//

CREATE PROCEDURE SP_FDS_ListRateUnits(IN UserID INT)
BEGIN SELECT i.ItemID, i.ItemName AS RateUnit FROM FDS_ListItems i
  WHERE i.ListID = 11 AND i.UserID = UserID AND i.RecordStatus < 201 ORDER BY i.ItemName; END//
CREATE PROCEDURE SP_FDS_ListSaveRateUnit(IN UserID INT, IN ItemID INT, IN ItemName VARCHAR(100), IN [Delete] INT)
BEGIN CALL SP_FDS_SaveListItem(11, UserID, ItemID, ItemName, NULL, NULL, NULL, NULL, [Delete]); END//

CREATE PROCEDURE SP_FDS_ListFarmGroups(IN UserID INT)
BEGIN SELECT g.GroupID, g.GroupName FROM CW_FarmGroups g WHERE g.UserID = UserID AND g.RecordStatus < 201 ORDER BY g.GroupName; END//
CREATE PROCEDURE SP_FDS_ListSaveFarmGroup(IN UserID INT, IN GroupID INT, IN GroupName VARCHAR(100), IN [Delete] INT)
BEGIN
  IF COALESCE(GroupID, 0) = 0 THEN
    IF COALESCE([Delete], 0) = 0 THEN INSERT INTO CW_FarmGroups (GroupName, UserID, Updated) VALUES (GroupName, UserID, NOW()); END IF;
  ELSE
    UPDATE CW_FarmGroups SET GroupName = GroupName, RecordStatus = IF([Delete] = 1, 201, CW_FarmGroups.RecordStatus),
      Updated = NOW() WHERE CW_FarmGroups.GroupID = GroupID;
  END IF;
END//

CREATE PROCEDURE SP_FDS_ListAdvisors(IN UserID INT)
BEGIN SELECT a.AgronID, a.Agronomist FROM CW_Advisors a WHERE a.UserID = UserID AND a.RecordStatus < 201 ORDER BY a.Agronomist; END//
CREATE PROCEDURE SP_FDS_ListSaveAdvisor(IN UserID INT, IN AgronID INT, IN Agronomist VARCHAR(100), IN [Delete] INT)
BEGIN
  IF COALESCE(AgronID, 0) = 0 THEN
    IF COALESCE([Delete], 0) = 0 THEN INSERT INTO CW_Advisors (Agronomist, UserID, Updated) VALUES (Agronomist, UserID, NOW()); END IF;
  ELSE
    UPDATE CW_Advisors SET Agronomist = Agronomist, RecordStatus = IF([Delete] = 1, 201, CW_Advisors.RecordStatus),
      Updated = NOW() WHERE CW_Advisors.AgronID = AgronID;
  END IF;
END//

DELIMITER ;

-- Live croppings with their field, farm and crop: the rows FDS and DNS records point at.
CREATE VIEW FDS_Croppings AS
SELECT fc.PMFieldCroppingID, fc.UserID, fc.FieldCroppingID, f.PMFieldID, f.FieldName, fi.PMFarmerID,
  fc.CropCode, c.Crop, fc.Area
FROM CW_FieldCropping fc
  INNER JOIN CW_Field f ON f.UserID = fc.UserID AND f.FieldID = fc.FieldID
  INNER JOIN CW_FarmInfo fi ON fi.UserID = f.UserID AND fi.FarmerID = f.FarmerID
  INNER JOIN APP_Crop c ON c.CropCode = fc.CropCode
WHERE fc.RecordStatus < 201 AND f.RecordStatus < 201 AND fi.RecordStatus < 201;

DELIMITER //

-- ---------------------------------------------------------------- delivery notes (frmDNS, frmDNSView)

-- Growers for the DNS screen: those already on the note first, then every live farm.
CREATE PROCEDURE SP_DNS_GrowerCombo(IN DNSNo VARCHAR(30))
BEGIN
  SELECT fi.PMFarmerID, fi.FarmerName, COALESCE(fi.FarmerCode, '') AS FarmerCode FROM CW_FarmInfo fi
  WHERE fi.RecordStatus < 201
  ORDER BY CASE WHEN fi.PMFarmerID IN (SELECT c.PMFarmerID FROM FDS_DNSLines l INNER JOIN FDS_Croppings c
    ON c.PMFieldCroppingID = l.PMFieldCroppingID WHERE l.DNSNo = DNSNo AND l.RecordStatus < 201) THEN 0 ELSE 1 END, fi.FarmerName;
END//

CREATE PROCEDURE SP_DNS_DeliverySummary(IN DNSNo VARCHAR(30))
BEGIN
  SELECT DNSNo AS [Dispatch no], COALESCE(DATE_FORMAT(MAX(d.DispatchDate), '%d/%m/%Y'), 'New delivery note') AS [Dispatch date],
    COUNT(l.LineID) AS [Lines], COALESCE(SUM(l.Quantity), 0) AS Quantity, COALESCE(SUM(l.Pallets), 0) AS Pallets,
    COUNT(DISTINCT c.PMFarmerID) AS Growers
  FROM (SELECT 1 AS One) x
    LEFT JOIN FDS_DNS d ON d.DNSNo = DNSNo
    LEFT JOIN FDS_DNSLines l ON l.RecordID = d.RecordID AND l.RecordStatus < 201
    LEFT JOIN FDS_Croppings c ON c.PMFieldCroppingID = l.PMFieldCroppingID;
END//

-- A new dispatch number starts on today's date.
CREATE PROCEDURE SP_DNS_LookupDispatchDate(IN DNSNo VARCHAR(30))
BEGIN
  SELECT COALESCE((SELECT d.DispatchDate FROM FDS_DNS d WHERE d.DNSNo = DNSNo), CURDATE()) AS DispatchDate;
END//

-- flexDNS: the note's lines for one grower's fields.
CREATE PROCEDURE SP_DNS_PopulateGrid(IN DNSNo VARCHAR(30), IN Grower INT, IN DMSUserID INT)
BEGIN
  SELECT l.LineID, l.PMFieldCroppingID AS FieldName, l.GradeID AS Grade, l.DestinationID AS Destination,
    l.Quantity, l.Pallets, l.LoadTime, l.Notes
  FROM FDS_DNSLines l INNER JOIN FDS_Croppings c ON c.PMFieldCroppingID = l.PMFieldCroppingID
  WHERE l.DNSNo = DNSNo AND c.PMFarmerID = Grower AND l.RecordStatus < 201
  ORDER BY l.LineID;
END//

CREATE PROCEDURE SP_DNS_SaveRecordSheet(IN UserID INT, IN DNSNo VARCHAR(30), IN DispatchDate DATETIME)
BEGIN
  IF EXISTS (SELECT 1 FROM FDS_DNS d WHERE d.DNSNo = DNSNo) THEN
    UPDATE FDS_DNS SET DispatchDate = DispatchDate, UserID = UserID, Updated = NOW() WHERE FDS_DNS.DNSNo = DNSNo;
  ELSE
    INSERT INTO FDS_DNS (DNSNo, DispatchDate, UserID, Updated) VALUES (DNSNo, DispatchDate, UserID, NOW());
  END IF;
  SELECT d.RecordID FROM FDS_DNS d WHERE d.DNSNo = DNSNo;
END//

CREATE PROCEDURE SP_DNS_SaveDeliveryLine(IN LineID INT, IN FieldName INT, IN Grade INT, IN Destination INT,
  IN Quantity INT, IN Pallets INT, IN LoadTime DATETIME, IN Notes VARCHAR(255), IN [Delete] INT,
  IN DNSNo VARCHAR(30), IN RecordID INT)
BEGIN
  IF COALESCE(LineID, 0) = 0 THEN
    IF COALESCE([Delete], 0) = 0 THEN
      INSERT INTO FDS_DNSLines (RecordID, DNSNo, PMFieldCroppingID, GradeID, DestinationID, Quantity, Pallets, LoadTime, Notes, Updated)
        VALUES (RecordID, DNSNo, FieldName, Grade, Destination, Quantity, Pallets, LoadTime, Notes, NOW());
    END IF;
  ELSEIF [Delete] = 1 THEN
    UPDATE FDS_DNSLines SET RecordStatus = 201, Updated = NOW() WHERE FDS_DNSLines.LineID = LineID;
  ELSE
    UPDATE FDS_DNSLines SET PMFieldCroppingID = FieldName, GradeID = Grade, DestinationID = Destination,
      Quantity = Quantity, Pallets = Pallets, LoadTime = LoadTime, Notes = Notes, Updated = NOW()
    WHERE FDS_DNSLines.LineID = LineID;
  END IF;
END//

-- The text shown under "Saved!": totals of the note.
CREATE PROCEDURE SP_DNS_Notifications(IN RecordID INT)
BEGIN
  SELECT CONCAT(COUNT(l.LineID), ' line(s), ', COALESCE(SUM(l.Quantity), 0), ' unit(s) on ', COALESCE(SUM(l.Pallets), 0),
    ' pallet(s) from ', COUNT(DISTINCT c.PMFarmerID), ' grower(s).')
  FROM FDS_DNSLines l INNER JOIN FDS_Croppings c ON c.PMFieldCroppingID = l.PMFieldCroppingID
  WHERE l.RecordID = RecordID AND l.RecordStatus < 201;
END//

CREATE PROCEDURE SP_DNS_ViewDNSSummary(IN RecordID INT)
BEGIN
  SELECT d.DNSNo AS [Dispatch no], d.DispatchDate AS [Dispatch date], u.FullName AS [Saved by], d.Updated AS [Saved on],
    (SELECT COUNT(*) FROM FDS_DNSLines l WHERE l.RecordID = d.RecordID AND l.RecordStatus < 201) AS [Lines],
    (SELECT COALESCE(SUM(l.Quantity), 0) FROM FDS_DNSLines l WHERE l.RecordID = d.RecordID AND l.RecordStatus < 201) AS Quantity
  FROM FDS_DNS d LEFT JOIN PM_Users u ON u.UserID = d.UserID
  WHERE d.RecordID = RecordID;
END//

-- flexViewDNS: the note's lines, read only, with names in place of IDs.
CREATE PROCEDURE SP_DNS_ViewDNSLines(IN RecordID INT)
BEGIN
  SELECT l.LineID, fi.FarmerName AS Grower, c.FieldName, c.Crop, g.ItemName AS Grade, ds.ItemName AS Destination,
    l.Quantity, l.Pallets, l.LoadTime, l.Notes
  FROM FDS_DNSLines l
    INNER JOIN FDS_Croppings c ON c.PMFieldCroppingID = l.PMFieldCroppingID
    INNER JOIN CW_FarmInfo fi ON fi.PMFarmerID = c.PMFarmerID
    LEFT JOIN FDS_ListItems g ON g.ItemID = l.GradeID
    LEFT JOIN FDS_ListItems ds ON ds.ItemID = l.DestinationID
  WHERE l.RecordID = RecordID AND l.RecordStatus < 201
  ORDER BY fi.FarmerName, l.LineID;
END//

DELIMITER ;

DELIMITER //

-- ---------------------------------------------------------------- field data sheet (frmFDS)

-- FDS_Combos 2: the growers of the chosen farm group (0 = all groups).
CREATE PROCEDURE SP_FDS_GrowerCombo(IN Filter INT)
BEGIN
  SELECT fi.PMFarmerID, fi.FarmerName, COALESCE(fi.FarmerCode, '') AS FarmerCode FROM CW_FarmInfo fi
  WHERE fi.RecordStatus < 201 AND (COALESCE(Filter, 0) = 0 OR fi.FarmGroup = Filter)
  ORDER BY fi.FarmerName;
END//

CREATE PROCEDURE SP_FDS_GrowerSummaryGrid(IN GrowerID INT)
BEGIN
  SELECT fi.FarmerCode AS [Grower code], fi.FarmerName AS Grower, g.GroupName AS [Farm group], a.Agronomist AS Advisor,
    (SELECT COUNT(*) FROM FDS_Croppings c WHERE c.PMFarmerID = fi.PMFarmerID) AS Croppings,
    (SELECT GROUP_CONCAT(DISTINCT c.Crop ORDER BY c.Crop SEPARATOR ', ') FROM FDS_Croppings c WHERE c.PMFarmerID = fi.PMFarmerID) AS Crops,
    (SELECT MAX(s.RecordDate) FROM CW_FDS s WHERE s.PMFarmerID = fi.PMFarmerID) AS [Last sheet]
  FROM CW_FarmInfo fi
    LEFT JOIN CW_FarmGroups g ON g.GroupID = fi.FarmGroup
    LEFT JOIN CW_Advisors a ON a.AgronID = fi.Advisor
  WHERE fi.PMFarmerID = GrowerID;
END//

-- The grower's sheet number for the week, or the next free number.
CREATE PROCEDURE SP_FDS_LookupFDSNo(IN GrowerID INT, IN RecordDate DATETIME)
BEGIN
  SELECT COALESCE((SELECT s.FDSNo FROM CW_FDS s WHERE s.PMFarmerID = GrowerID AND s.RecordDate = DATE(RecordDate)),
    (SELECT CAST(COALESCE(MAX(CAST(s.FDSNo AS INT)), 1000) + 1 AS CHAR) FROM CW_FDS s)) AS FDSNo;
END//

-- Saves the week's header and returns its RecordID, sent with every row of the sheet.
CREATE PROCEDURE SP_FDS_SaveRecordSheet(IN UserID INT, IN Grower INT, IN RecordDate DATETIME, IN DMSUserID INT, IN FDSNo VARCHAR(20))
BEGIN
  DECLARE id INT;
  SELECT MAX(s.RecordID) INTO id FROM CW_FDS s WHERE s.PMFarmerID = Grower AND s.RecordDate = DATE(RecordDate);
  IF id IS NULL THEN
    INSERT INTO CW_FDS (UserID, PMFarmerID, RecordDate, FDSNo, DMSUserID, Updated)
      VALUES (UserID, Grower, DATE(RecordDate), FDSNo, DMSUserID, NOW());
    SET id = LAST_INSERT_ID();
  ELSE
    UPDATE CW_FDS SET FDSNo = COALESCE(FDSNo, CW_FDS.FDSNo), DMSUserID = DMSUserID, Updated = NOW() WHERE CW_FDS.RecordID = id;
  END IF;
  SELECT id AS RecordID;
END//

DELIMITER ;

DELIMITER //

-- ---------------------------------------------------------------- frmFDS tabs: load and save a week
-- The tabs are the recording tables (CW_FertAps, CW_FieldWork, ...), so FDS rows show in the DMS field history.
-- Load: the grower's rows dated in the week, for one crop or all (CropCode 0). Save: one call per grid row;
-- ID 0/NULL inserts, Delete = 1 marks the row deleted (RecordStatus 201). FieldName is the PMFieldCroppingID.

CREATE PROCEDURE SP_FDS_LoadFertiliserApplications(IN Grower INT, IN DateFrom DATETIME, IN DateTo DATETIME, IN CropCode INT)
BEGIN
  SELECT a.PMFertApID, c.PMFieldCroppingID AS FieldName, a.ApDate, a.ApArea, a.ProductCode AS Fertiliser, a.ApRate, a.Unit,
    a.OpName AS Operator
  FROM CW_FertAps a INNER JOIN FDS_Croppings c ON c.UserID = a.UserID AND c.FieldCroppingID = a.FieldCroppingID
  WHERE c.PMFarmerID = Grower AND a.ApDate BETWEEN DateFrom AND DateTo AND (COALESCE(CropCode, 0) = 0 OR c.CropCode = CropCode)
    AND a.RecordStatus < 201 ORDER BY a.ApDate, a.PMFertApID;
END//
CREATE PROCEDURE SP_FDS_SaveFertiliserApplications(IN UserID INT, IN RecordID INT, IN PMFertApID INT, IN FieldName INT,
  IN ApDate DATETIME, IN ApArea DOUBLE, IN Fertiliser INT, IN ApRate DOUBLE, IN Unit VARCHAR(20), IN Operator VARCHAR(100), IN [Delete] INT)
BEGIN
  DECLARE uid, fcid INT;
  SELECT fc.UserID, fc.FieldCroppingID INTO uid, fcid FROM CW_FieldCropping fc WHERE fc.PMFieldCroppingID = FieldName;
  IF COALESCE(PMFertApID, 0) = 0 THEN
    IF COALESCE([Delete], 0) = 0 THEN
      INSERT INTO CW_FertAps (UserID, FieldCroppingID, ApDate, ApEndDate, ApArea, ProductCode, ApRate, Unit, OpName, RecordID, Updated)
        VALUES (uid, fcid, ApDate, ApDate, ApArea, Fertiliser, ApRate, Unit, Operator, RecordID, NOW());
    END IF;
  ELSE
    UPDATE CW_FertAps a SET a.UserID = uid, a.FieldCroppingID = fcid, a.ApDate = ApDate, a.ApEndDate = ApDate, a.ApArea = ApArea,
      a.ProductCode = Fertiliser, a.ApRate = ApRate, a.Unit = Unit, a.OpName = Operator, a.RecordID = RecordID,
      a.RecordStatus = IF([Delete] = 1, 201, a.RecordStatus), a.Updated = NOW()
    WHERE a.PMFertApID = PMFertApID;
  END IF;
END//

CREATE PROCEDURE SP_FDS_LoadFieldWork(IN Grower INT, IN DateFrom DATETIME, IN DateTo DATETIME, IN CropCode INT)
BEGIN
  SELECT w.PMFieldWorkID, c.PMFieldCroppingID AS FieldName, w.ApDate, w.ApArea, w.CostType AS WorkType, w.MakeModel,
    w.OpName AS Operator, w.Comments
  FROM CW_FieldWork w INNER JOIN FDS_Croppings c ON c.UserID = w.UserID AND c.FieldCroppingID = w.FieldCroppingID
  WHERE c.PMFarmerID = Grower AND w.ApDate BETWEEN DateFrom AND DateTo AND (COALESCE(CropCode, 0) = 0 OR c.CropCode = CropCode)
    AND w.RecordStatus < 201 ORDER BY w.ApDate, w.PMFieldWorkID;
END//
CREATE PROCEDURE SP_FDS_SaveFieldWork(IN UserID INT, IN RecordID INT, IN PMFieldWorkID INT, IN FieldName INT, IN ApDate DATETIME,
  IN ApArea DOUBLE, IN WorkType VARCHAR(100), IN MakeModel VARCHAR(100), IN Operator VARCHAR(100), IN Comments VARCHAR(1000), IN [Delete] INT)
BEGIN
  DECLARE uid, fcid INT;
  SELECT fc.UserID, fc.FieldCroppingID INTO uid, fcid FROM CW_FieldCropping fc WHERE fc.PMFieldCroppingID = FieldName;
  IF COALESCE(PMFieldWorkID, 0) = 0 THEN
    IF COALESCE([Delete], 0) = 0 THEN
      INSERT INTO CW_FieldWork (UserID, FieldCroppingID, ApDate, ApArea, OpName, CostType, MakeModel, Comments, RecordID, Updated)
        VALUES (uid, fcid, ApDate, ApArea, Operator, WorkType, MakeModel, Comments, RecordID, NOW());
    END IF;
  ELSE
    UPDATE CW_FieldWork w SET w.UserID = uid, w.FieldCroppingID = fcid, w.ApDate = ApDate, w.ApArea = ApArea, w.OpName = Operator,
      w.CostType = WorkType, w.MakeModel = MakeModel, w.Comments = Comments, w.RecordID = RecordID,
      w.RecordStatus = IF([Delete] = 1, 201, w.RecordStatus), w.Updated = NOW()
    WHERE w.PMFieldWorkID = PMFieldWorkID;
  END IF;
END//

-- Irrigation: the day, and start and end times on that day (ApDate and ApEndDate of the record).
CREATE PROCEDURE SP_FDS_LoadIrrigation(IN Grower INT, IN DateFrom DATETIME, IN DateTo DATETIME, IN CropCode INT)
BEGIN
  SELECT r.PMIrrigationID, c.PMFieldCroppingID AS FieldName, TIMESTAMP(DATE(r.ApDate)) AS ApDate, r.ApDate AS StartTime,
    r.ApEndDate AS EndTime, r.ApArea, r.WaterSource, r.Method, r.Quantity, r.Notes
  FROM CW_Irrigation r INNER JOIN FDS_Croppings c ON c.UserID = r.UserID AND c.FieldCroppingID = r.FieldCroppingID
  WHERE c.PMFarmerID = Grower AND r.ApDate BETWEEN DateFrom AND DateTo AND (COALESCE(CropCode, 0) = 0 OR c.CropCode = CropCode)
    AND r.RecordStatus < 201 ORDER BY r.ApDate, r.PMIrrigationID;
END//
CREATE PROCEDURE SP_FDS_SaveIrrigation(IN UserID INT, IN RecordID INT, IN PMIrrigationID INT, IN FieldName INT, IN ApDate DATETIME,
  IN StartTime DATETIME, IN EndTime DATETIME, IN ApArea DOUBLE, IN WaterSource VARCHAR(100), IN Method VARCHAR(100),
  IN Quantity DOUBLE, IN Notes VARCHAR(1000), IN [Delete] INT)
BEGIN
  DECLARE uid, fcid INT;
  DECLARE st, en DATETIME;
  SELECT fc.UserID, fc.FieldCroppingID INTO uid, fcid FROM CW_FieldCropping fc WHERE fc.PMFieldCroppingID = FieldName;
  SET st = TIMESTAMP(DATE(ApDate), COALESCE(TIME(StartTime), '00:00')), en = TIMESTAMP(DATE(ApDate), TIME(EndTime));
  IF COALESCE(PMIrrigationID, 0) = 0 THEN
    IF COALESCE([Delete], 0) = 0 THEN
      INSERT INTO CW_Irrigation (UserID, FieldCroppingID, ApDate, ApEndDate, WaterSource, ApArea, Method, Quantity, Unit, Notes, RecordID, Updated)
        VALUES (uid, fcid, st, en, WaterSource, ApArea, Method, Quantity, 'mm', Notes, RecordID, NOW());
    END IF;
  ELSE
    UPDATE CW_Irrigation r SET r.UserID = uid, r.FieldCroppingID = fcid, r.ApDate = st, r.ApEndDate = en, r.WaterSource = WaterSource,
      r.ApArea = ApArea, r.Method = Method, r.Quantity = Quantity, r.Notes = Notes, r.RecordID = RecordID,
      r.RecordStatus = IF([Delete] = 1, 201, r.RecordStatus), r.Updated = NOW()
    WHERE r.PMIrrigationID = PMIrrigationID;
  END IF;
END//

CREATE PROCEDURE SP_FDS_LoadHarvest(IN Grower INT, IN DateFrom DATETIME, IN DateTo DATETIME, IN CropCode INT)
BEGIN
  SELECT h.PMHarvestID, c.PMFieldCroppingID AS FieldName, h.HarvestStart AS ApDate, h.AreaHarvested AS ApArea,
    h.HarvestTotal AS Quantity, h.HarvestUnit, h.HarvestName AS Grade
  FROM CW_Harvests h INNER JOIN FDS_Croppings c ON c.UserID = h.UserID AND c.FieldCroppingID = h.FieldCroppingID
  WHERE c.PMFarmerID = Grower AND h.HarvestStart BETWEEN DateFrom AND DateTo AND (COALESCE(CropCode, 0) = 0 OR c.CropCode = CropCode)
    AND h.RecordStatus < 201 ORDER BY h.HarvestStart, h.PMHarvestID;
END//
CREATE PROCEDURE SP_FDS_SaveHarvest(IN UserID INT, IN RecordID INT, IN PMHarvestID INT, IN FieldName INT, IN ApDate DATETIME,
  IN ApArea DOUBLE, IN Quantity DOUBLE, IN HarvestUnit VARCHAR(20), IN Grade VARCHAR(100), IN [Delete] INT)
BEGIN
  DECLARE uid, fcid INT;
  SELECT fc.UserID, fc.FieldCroppingID INTO uid, fcid FROM CW_FieldCropping fc WHERE fc.PMFieldCroppingID = FieldName;
  IF COALESCE(PMHarvestID, 0) = 0 THEN
    IF COALESCE([Delete], 0) = 0 THEN
      INSERT INTO CW_Harvests (UserID, FieldCroppingID, HarvestStart, HarvestEnd, AreaHarvested, HarvestName, HarvestTotal, HarvestUnit, RecordID, Updated)
        VALUES (uid, fcid, ApDate, ApDate, ApArea, Grade, Quantity, HarvestUnit, RecordID, NOW());
    END IF;
  ELSE
    UPDATE CW_Harvests h SET h.UserID = uid, h.FieldCroppingID = fcid, h.HarvestStart = ApDate, h.HarvestEnd = ApDate,
      h.AreaHarvested = ApArea, h.HarvestName = Grade, h.HarvestTotal = Quantity, h.HarvestUnit = HarvestUnit, h.RecordID = RecordID,
      h.RecordStatus = IF([Delete] = 1, 201, h.RecordStatus), h.Updated = NOW()
    WHERE h.PMHarvestID = PMHarvestID;
  END IF;
END//

CREATE PROCEDURE SP_FDS_LoadObservations(IN Grower INT, IN DateFrom DATETIME, IN DateTo DATETIME, IN CropCode INT)
BEGIN
  SELECT o.PMObservationID, c.PMFieldCroppingID AS FieldName, o.ObsDate AS ApDate, o.PestProblem, o.Score, o.Inspection AS Notes
  FROM CW_Observations o INNER JOIN FDS_Croppings c ON c.UserID = o.UserID AND c.FieldCroppingID = o.FieldCroppingID
  WHERE c.PMFarmerID = Grower AND o.ObsDate BETWEEN DateFrom AND DateTo AND (COALESCE(CropCode, 0) = 0 OR c.CropCode = CropCode)
    AND o.RecordStatus < 201 ORDER BY o.ObsDate, o.PMObservationID;
END//
CREATE PROCEDURE SP_FDS_SaveObservations(IN UserID INT, IN RecordID INT, IN PMObservationID INT, IN FieldName INT, IN ApDate DATETIME,
  IN PestProblem VARCHAR(100), IN Score INT, IN Notes VARCHAR(1000), IN [Delete] INT)
BEGIN
  DECLARE uid, fcid INT;
  SELECT fc.UserID, fc.FieldCroppingID INTO uid, fcid FROM CW_FieldCropping fc WHERE fc.PMFieldCroppingID = FieldName;
  IF COALESCE(PMObservationID, 0) = 0 THEN
    IF COALESCE([Delete], 0) = 0 THEN
      INSERT INTO CW_Observations (UserID, FieldCroppingID, ObsDate, PestProblem, Score, Inspection, RecordID, Updated)
        VALUES (uid, fcid, ApDate, PestProblem, Score, Notes, RecordID, NOW());
    END IF;
  ELSE
    UPDATE CW_Observations o SET o.UserID = uid, o.FieldCroppingID = fcid, o.ObsDate = ApDate, o.PestProblem = PestProblem,
      o.Score = Score, o.Inspection = Notes, o.RecordID = RecordID, o.RecordStatus = IF([Delete] = 1, 201, o.RecordStatus), o.Updated = NOW()
    WHERE o.PMObservationID = PMObservationID;
  END IF;
END//

DELIMITER ;

DELIMITER //

-- ---------------------------------------------------------------- farm administration (frmFarmAdmin)

CREATE PROCEDURE SP_FDS_FarmAdminTree()
BEGIN
  SELECT fi.FarmerName, fi.FarmerCode, g.GroupName AS FarmGroup, a.Agronomist AS Advisor, fi.PMFarmerID
  FROM CW_FarmInfo fi LEFT JOIN CW_FarmGroups g ON g.GroupID = fi.FarmGroup LEFT JOIN CW_Advisors a ON a.AgronID = fi.Advisor
  WHERE fi.RecordStatus < 201 ORDER BY fi.FarmerName;
END//

-- Result 0: the farm (shown one column per row); result 1: its fields, PMFieldID first, with the
-- crop of the field's latest cropping.
CREATE PROCEDURE SP_FDS_ADMIN_ViewFarmDetails(IN GrowerID INT)
BEGIN
  SELECT fi.FarmerCode, fi.FarmerName, fi.FarmGroup, fi.Advisor, fi.Hide FROM CW_FarmInfo fi WHERE fi.PMFarmerID = GrowerID;
  SELECT f.PMFieldID, f.FieldName, f.RefNo, f.FieldBlock, f.Area,
    (SELECT fc.CropCode FROM CW_FieldCropping fc WHERE fc.UserID = f.UserID AND fc.FieldID = f.FieldID AND fc.RecordStatus < 201
     ORDER BY fc.PMFieldCroppingID DESC LIMIT 1) AS Crop
  FROM CW_Field f INNER JOIN CW_FarmInfo fi ON fi.UserID = f.UserID AND fi.FarmerID = f.FarmerID
  WHERE fi.PMFarmerID = GrowerID AND f.RecordStatus < 201 ORDER BY f.FieldName;
END//

-- Saves the farm (PMFarmerID 0 = new, owned by User) and returns its PMFarmerID.
CREATE PROCEDURE SP_FDS_ADMIN_SaveFarm(IN PMFarmerID INT, IN [User] INT, IN FarmerCode VARCHAR(50), IN FarmerName VARCHAR(100),
  IN FarmGroup INT, IN Advisor INT, IN Hide INT)
BEGIN
  DECLARE id INT DEFAULT PMFarmerID;
  DECLARE nextid INT;
  IF COALESCE(id, 0) = 0 THEN
    SELECT COALESCE(MAX(fi.FarmerID), 0) + 1 INTO nextid FROM CW_FarmInfo fi WHERE fi.UserID = [User];
    INSERT INTO CW_FarmInfo (UserID, FarmerID, FarmerCode, FarmerName, FarmGroup, Advisor, Hide, RecordStatus, Updated)
      VALUES ([User], nextid, FarmerCode, FarmerName, FarmGroup, Advisor, IF(Hide, 1, 0), 0, NOW());
    SET id = LAST_INSERT_ID();
  ELSE
    UPDATE CW_FarmInfo SET FarmerCode = FarmerCode, FarmerName = FarmerName, FarmGroup = FarmGroup, Advisor = Advisor,
      Hide = IF(Hide, 1, 0), Updated = NOW() WHERE CW_FarmInfo.PMFarmerID = id;
  END IF;
  SELECT id AS PMFarmerID;
END//

-- Saves a field of the farm (PMFieldID 0 = new) and returns its PMFieldID. A crop that differs from
-- the field's latest cropping starts a new cropping.
CREATE PROCEDURE SP_FDS_ADMIN_SaveField(IN PMFarmerID INT, IN UserID INT, IN PMFieldID INT, IN FieldName VARCHAR(100),
  IN RefNo VARCHAR(30), IN FieldBlock VARCHAR(50), IN Area DOUBLE, IN Crop INT)
BEGIN
  DECLARE id INT DEFAULT PMFieldID;
  DECLARE uid, fid, fieldid, lastcrop, nextid INT;
  SELECT fi.UserID, fi.FarmerID INTO uid, fid FROM CW_FarmInfo fi WHERE fi.PMFarmerID = PMFarmerID;
  IF COALESCE(id, 0) = 0 THEN
    SELECT COALESCE(MAX(f.FieldID), 0) + 1 INTO nextid FROM CW_Field f WHERE f.UserID = uid;
    INSERT INTO CW_Field (UserID, FarmerID, FieldID, FieldName, RefNo, FieldBlock, Area, RecordStatus, Updated)
      VALUES (uid, fid, nextid, FieldName, RefNo, FieldBlock, Area, 0, NOW());
    SET id = LAST_INSERT_ID();
  ELSE
    UPDATE CW_Field SET FieldName = FieldName, RefNo = RefNo, FieldBlock = FieldBlock, Area = Area, Updated = NOW()
    WHERE CW_Field.PMFieldID = id;
  END IF;
  SELECT f.FieldID INTO fieldid FROM CW_Field f WHERE f.PMFieldID = id;
  SELECT fc.CropCode INTO lastcrop FROM CW_FieldCropping fc WHERE fc.UserID = uid AND fc.FieldID = fieldid AND fc.RecordStatus < 201
    ORDER BY fc.PMFieldCroppingID DESC LIMIT 1;
  IF Crop IS NOT NULL AND (lastcrop IS NULL OR lastcrop <> Crop) THEN
    SELECT COALESCE(MAX(fc.FieldCroppingID), 0) + 1 INTO nextid FROM CW_FieldCropping fc WHERE fc.UserID = uid;
    INSERT INTO CW_FieldCropping (UserID, FieldCroppingID, FieldID, CropCode, Area, RecordStatus)
      VALUES (uid, nextid, fieldid, Crop, Area, 0);
  END IF;
  SELECT id AS PMFieldID;
END//

DELIMITER ;

DELIMITER //

-- ---------------------------------------------------------------- sprays (frmFDS tab 1) and their audit

CREATE PROCEDURE SP_FDS_LoadChemicalApplications(IN Grower INT, IN DateFrom DATETIME, IN DateTo DATETIME, IN CropCode INT)
BEGIN
  SELECT r.PMApplicationID, c.PMFieldCroppingID AS FieldName, r.ApDate, r.ApArea, r.ProductCode AS Product, r.ApRate,
    r.RateUnit, r.WaterVolume, r.OpName AS Operator, r.Notes
  FROM CW_RecAps r INNER JOIN FDS_Croppings c ON c.UserID = r.UserID AND c.FieldCroppingID = r.FieldCroppingID
  WHERE c.PMFarmerID = Grower AND r.ApDate BETWEEN DateFrom AND DateTo AND (COALESCE(CropCode, 0) = 0 OR c.CropCode = CropCode)
    AND r.RecordStatus < 201 ORDER BY r.ApDate, r.PMApplicationID;
END//

-- New sprays start at RecordStatus 1; the audit then sets 2 (ready) or 201 (warning not accepted).
CREATE PROCEDURE SP_FDS_SaveChemicalApplications(IN UserID INT, IN RecordID INT, IN PMApplicationID INT, IN FieldName INT,
  IN ApDate DATETIME, IN ApArea DOUBLE, IN Product INT, IN ApRate DOUBLE, IN RateUnit VARCHAR(20), IN WaterVolume DOUBLE,
  IN Operator VARCHAR(100), IN Notes VARCHAR(1000), IN [Delete] INT)
BEGIN
  DECLARE uid, fcid INT;
  SELECT fc.UserID, fc.FieldCroppingID INTO uid, fcid FROM CW_FieldCropping fc WHERE fc.PMFieldCroppingID = FieldName;
  IF COALESCE(PMApplicationID, 0) = 0 THEN
    IF COALESCE([Delete], 0) = 0 THEN
      INSERT INTO CW_RecAps (UserID, FieldCroppingID, ApDate, ApEndDate, ApArea, ProductCode, ApRate, RateUnit, WaterVolume, OpName, Notes, RecordID, RecordStatus, Updated)
        VALUES (uid, fcid, ApDate, ApDate, ApArea, Product, ApRate, RateUnit, WaterVolume, Operator, Notes, RecordID, 1, NOW());
    END IF;
  ELSE
    UPDATE CW_RecAps r SET r.UserID = uid, r.FieldCroppingID = fcid, r.ApDate = ApDate, r.ApEndDate = ApDate, r.ApArea = ApArea,
      r.ProductCode = Product, r.ApRate = ApRate, r.RateUnit = RateUnit, r.WaterVolume = WaterVolume, r.OpName = Operator,
      r.Notes = Notes, r.RecordID = RecordID, r.RecordStatus = IF([Delete] = 1, 201, r.RecordStatus), r.Updated = NOW()
    WHERE r.PMApplicationID = PMApplicationID;
  END IF;
END//

-- Sets the status of the sprays the user's last save listed in TEMP_ReportSelection.
CREATE PROCEDURE SP_FDS_UpdateTempChemicalApplications(IN NewRecordStatus INT, IN UserID INT)
BEGIN
  UPDATE CW_RecAps SET RecordStatus = NewRecordStatus, Updated = NOW()
  WHERE CW_RecAps.PMApplicationID IN (SELECT t.SelectedID FROM TEMP_ReportSelection t WHERE t.UserID = UserID);
END//

DELIMITER ;
