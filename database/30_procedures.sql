-- DMS database: procedures (parameter names as the program passes them, without @) and triggers.
-- Columns are always qualified because a parameter shadows a column of the same name.
DELIMITER //

-- Farm list panel: the farms selected for the user in TEMP_Farms (rebuilt at login, edited in Filter Data).
CREATE PROCEDURE QRY_FarmList(IN UserID INT)
BEGIN
  SELECT fi.FarmerCode, fi.FarmerName, FNC_AdvisorName(fi.Advisor) AS Advisor, FNC_FarmGroupName(fi.FarmGroup) AS FarmGroup,
    fi.PMFarmerID
  FROM CW_FarmInfo fi
  WHERE fi.RecordStatus < 180
    AND fi.PMFarmerID IN (SELECT t.PMFarmerID FROM TEMP_Farms t WHERE t.UserID = UserID AND t.Selected = 1)
  ORDER BY fi.FarmerName;
END//

-- Farm detail sheet: one row; NULL columns are left out by the screen.
CREATE PROCEDURE QRY_FarmDetails(IN PMFarmerID INT)
BEGIN
  SELECT fi.FarmerCode, fi.FarmerName, fi.Address, fi.Town, fi.Postcode, fi.Phone, fi.EMail,
    FNC_AdvisorName(fi.Advisor) AS Advisor, FNC_FarmGroupName(fi.FarmGroup) AS FarmGroup, u.FullName AS RecordedBy,
    (SELECT COUNT(*) FROM QRY_Fields f WHERE f.PMFarmerID = fi.PMFarmerID) AS Fields,
    (SELECT ROUND(SUM(f.Area), 2) FROM QRY_Fields f WHERE f.PMFarmerID = fi.PMFarmerID) AS TotalArea,
    fi.Updated AS LastUpdate
  FROM CW_FarmInfo fi LEFT JOIN PM_Users u ON u.UserID = fi.UserID
  WHERE fi.PMFarmerID = PMFarmerID;
END//

-- Plans of a farm between two dates: agchem, fertiliser and seed recommendations (first column a date).
CREATE PROCEDURE QRY_Recs_Farmer(IN CWUserID BIGINT, IN CWFarmerID BIGINT, IN DateFrom DATETIME, IN DateTo DATETIME)
BEGIN
  SELECT rc.RecDate, rc.FarmRecNo, f.FieldName, fc.PMCrop AS Crop, vp.ProductName, rc.Rate, rc.RateUnit, rc.Area,
    rc.ProposedDate, rc.Advisor, CASE WHEN rc.Confirmed = 1 THEN 'Applied' ELSE 'Open' END AS Status
  FROM CW_Recs rc
    INNER JOIN QRY_FieldCropping fc ON fc.UserID = rc.UserID AND fc.FieldCroppingID = rc.FieldCroppingID
    INNER JOIN QRY_Fields f ON f.PMFieldID = fc.PMFieldID
    INNER JOIN VW_Products vp ON vp.UserID = rc.UserID AND vp.ProductCode = rc.ProductCode
  WHERE rc.RecType = 1 AND rc.RecordStatus < 201 AND rc.UserID = CWUserID AND f.FarmerID = CWFarmerID
    AND rc.RecDate BETWEEN DateFrom AND DateTo
  ORDER BY rc.RecDate, f.FieldName;
END//

CREATE PROCEDURE QRY_FertRecs_Farmer(IN CWUserID BIGINT, IN CWFarmerID BIGINT, IN DateFrom DATETIME, IN DateTo DATETIME)
BEGIN
  SELECT rc.RecDate, rc.FarmRecNo, f.FieldName, fc.PMCrop AS Crop, vp.ProductName AS Fertiliser, rc.Rate, rc.RateUnit,
    rc.Area, ROUND(rc.Rate * vp.NPercent / 100, 1) AS NPerHa, rc.ProposedDate, rc.Advisor
  FROM CW_Recs rc
    INNER JOIN QRY_FieldCropping fc ON fc.UserID = rc.UserID AND fc.FieldCroppingID = rc.FieldCroppingID
    INNER JOIN QRY_Fields f ON f.PMFieldID = fc.PMFieldID
    INNER JOIN VW_Products vp ON vp.UserID = rc.UserID AND vp.ProductCode = rc.ProductCode
  WHERE rc.RecType = 2 AND rc.RecordStatus < 201 AND rc.UserID = CWUserID AND f.FarmerID = CWFarmerID
    AND rc.RecDate BETWEEN DateFrom AND DateTo
  ORDER BY rc.RecDate, f.FieldName;
END//

CREATE PROCEDURE QRY_SeedRecs_Farmer(IN CWUserID BIGINT, IN CWFarmerID BIGINT, IN DateFrom DATETIME, IN DateTo DATETIME)
BEGIN
  SELECT rc.RecDate, rc.FarmRecNo, f.FieldName, fc.PMCrop AS Crop, vp.ProductName AS Seed, rc.Rate AS SeedRate, rc.RateUnit,
    rc.Area, rc.ProposedDate, rc.Advisor, rc.Notes
  FROM CW_Recs rc
    INNER JOIN QRY_FieldCropping fc ON fc.UserID = rc.UserID AND fc.FieldCroppingID = rc.FieldCroppingID
    INNER JOIN QRY_Fields f ON f.PMFieldID = fc.PMFieldID
    INNER JOIN VW_Products vp ON vp.UserID = rc.UserID AND vp.ProductCode = rc.ProductCode
  WHERE rc.RecType = 3 AND rc.RecordStatus < 201 AND rc.UserID = CWUserID AND f.FarmerID = CWFarmerID
    AND rc.RecDate BETWEEN DateFrom AND DateTo
  ORDER BY rc.RecDate, f.FieldName;
END//

-- Field reports over the croppings in TEMP_ReportSelection (SelectedID = PMFieldCroppingID).
-- Application analysis: per cropping, each product used with its number of applications and totals.
CREATE PROCEDURE RPT_ApplicationAnalysis(IN UserID INT)
BEGIN
  SELECT fi.FarmerName, f.FieldName, fc.PMCrop AS Crop, fc.PMVariety AS Variety, fc.Area AS CropArea, a.ProductType,
    a.ProductName, COUNT(*) AS Applications, MIN(a.ApDate) AS FirstDate, MAX(a.ApDate) AS LastDate,
    ROUND(SUM(a.Rate), 3) AS TotalRate, MAX(a.Unit) AS RateUnit, ROUND(SUM(a.Rate * a.ApArea), 2) AS TotalQuantity
  FROM (SELECT PMFieldCroppingID, 'Agchem' AS ProductType, ProductName, ApDate, ApRate AS Rate, RateUnit AS Unit, ApArea FROM QRY_RecAps_Detail
        UNION ALL SELECT PMFieldCroppingID, 'Fertiliser', Fertiliser, ApDate, ApRate, Unit, ApArea FROM QRY_FertAps_Detail
        UNION ALL SELECT PMFieldCroppingID, 'Other', ProductName, ApDate, Quantity / NULLIF(ApArea, 0), PackSize, ApArea FROM QRY_MiscApps) a
    INNER JOIN QRY_FieldCropping fc ON fc.PMFieldCroppingID = a.PMFieldCroppingID
    INNER JOIN QRY_Fields f ON f.PMFieldID = fc.PMFieldID
    INNER JOIN CW_FarmInfo fi ON fi.PMFarmerID = fc.PMFarmerID
  WHERE fc.PMFieldCroppingID IN (SELECT t.SelectedID FROM TEMP_ReportSelection t WHERE t.UserID = UserID)
  GROUP BY fi.FarmerName, f.FieldName, fc.PMFieldCroppingID, fc.PMCrop, fc.PMVariety, fc.Area, a.ProductType, a.ProductName
  ORDER BY fi.FarmerName, f.FieldName, fc.PMFieldCroppingID, a.ProductType, a.ProductName;
END//

-- Field history: every recorded event of the croppings in date order.
CREATE PROCEDURE RPT_FieldHistory(IN UserID INT)
BEGIN
  SELECT fi.FarmerName, f.FieldName, fc.PMCrop AS Crop, fc.PMVariety AS Variety, fc.DrillDate, fc.HarvestDate,
    e.EventDate, e.EventType, e.Description, e.Rate, e.Unit, e.Area, e.OpName
  FROM (SELECT c.PMFieldCroppingID, c.DrillDate AS EventDate, 'Drilling' AS EventType,
          CONCAT_WS(' ', c.PMCrop, c.PMVariety) AS Description, NULL AS Rate, NULL AS Unit, c.Area, NULL AS OpName
        FROM QRY_FieldCropping c WHERE c.DrillDate IS NOT NULL
        UNION ALL SELECT PMFieldCroppingID, ApDate, 'Agchem', ProductName, ApRate, RateUnit, ApArea, OpName FROM QRY_RecAps_Detail
        UNION ALL SELECT PMFieldCroppingID, ApDate, 'Fertiliser', Fertiliser, ApRate, Unit, ApArea, OpName FROM QRY_FertAps_Detail
        UNION ALL SELECT PMFieldCroppingID, ApDate, 'Other product', ProductName, Quantity, PackSize, ApArea, OpName FROM QRY_MiscApps
        UNION ALL SELECT PMFieldCroppingID, ApDate, 'Field work', CostType, NULL, NULL, ApArea, OpName FROM QRY_FieldWork
        UNION ALL SELECT PMFieldCroppingID, ApDate, 'Irrigation', CONCAT_WS(', ', Method, WaterSource), Quantity, Unit, ApArea, NULL FROM QRY_IrrigationApps
        UNION ALL SELECT PMFieldCroppingID, ObsDate, 'Observation', CONCAT(PestProblem, ' (score ', COALESCE(Score, '-'), ')'), NULL, NULL, NULL, NULL FROM QRY_ObservationDetail
        UNION ALL SELECT c.PMFieldCroppingID, h.HarvestEnd, 'Harvest', h.HarvestName, h.HarvestTotal, h.HarvestUnit, h.AreaHarvested, NULL
          FROM FNC_Harvests_All h INNER JOIN CW_FieldCropping c ON c.UserID = h.UserID AND c.FieldCroppingID = h.FieldCroppingID) e
    INNER JOIN QRY_FieldCropping fc ON fc.PMFieldCroppingID = e.PMFieldCroppingID
    INNER JOIN QRY_Fields f ON f.PMFieldID = fc.PMFieldID
    INNER JOIN CW_FarmInfo fi ON fi.PMFarmerID = fc.PMFarmerID
  WHERE fc.PMFieldCroppingID IN (SELECT t.SelectedID FROM TEMP_ReportSelection t WHERE t.UserID = UserID)
  ORDER BY fi.FarmerName, f.FieldName, fc.DrillDate, e.EventDate, e.EventType;
END//

-- ProCheck audit of the applications in TEMP_ReportSelection (SelectedID = PMApplicationID): the warnings not yet accepted.
CREATE PROCEDURE QRY_AuditApplications(IN UserID INT)
BEGIN
  SELECT a.ApDate, fi.FarmerName, f.FieldName, fc.PMCrop AS Crop, a.ProductName, a.RegNo, a.ApRate, a.RateUnit, w.Warning,
    a.PMApplicationID
  FROM VW_AuditWarnings w
    INNER JOIN QRY_RecAps_Detail a ON a.PMApplicationID = w.PMApplicationID
    INNER JOIN QRY_FieldCropping fc ON fc.PMFieldCroppingID = a.PMFieldCroppingID
    INNER JOIN QRY_Fields f ON f.PMFieldID = fc.PMFieldID
    INNER JOIN CW_FarmInfo fi ON fi.PMFarmerID = fc.PMFarmerID
  WHERE w.PMApplicationID IN (SELECT t.SelectedID FROM TEMP_ReportSelection t WHERE t.UserID = UserID)
    AND NOT EXISTS (SELECT 1 FROM PM_AuditWarnings p WHERE p.PMApplicationID = w.PMApplicationID AND p.WarningID = w.WarningID)
  ORDER BY fi.FarmerName, f.FieldName, a.ApDate, w.WarningID;
END//

-- Warnings accepted earlier for the applications in TEMP_ReportSelection.
CREATE PROCEDURE QRY_Audit_PreviousWarnings(IN UserID INT)
BEGIN
  SELECT p.Accepted, u.FullName AS AcceptedBy, p.AppName, a.ApDate, f.FieldName, fc.PMCrop AS Crop, a.ProductName, p.Warning
  FROM PM_AuditWarnings p
    INNER JOIN QRY_RecAps_Detail a ON a.PMApplicationID = p.PMApplicationID
    INNER JOIN QRY_FieldCropping fc ON fc.PMFieldCroppingID = a.PMFieldCroppingID
    INNER JOIN QRY_Fields f ON f.PMFieldID = fc.PMFieldID
    LEFT JOIN PM_Users u ON u.UserID = p.UserID
  WHERE p.PMApplicationID IN (SELECT t.SelectedID FROM TEMP_ReportSelection t WHERE t.UserID = UserID)
  ORDER BY p.Accepted DESC;
END//

-- Records the warnings the user accepted for the applications in TEMP_ReportSelection (FDS save).
CREATE PROCEDURE APP_AuditWarnings(IN UserID INT, IN AppName VARCHAR(100))
BEGIN
  INSERT INTO PM_AuditWarnings (PMApplicationID, WarningID, Warning, UserID, AppName, Accepted)
  SELECT w.PMApplicationID, w.WarningID, w.Warning, UserID, AppName, NOW()
  FROM VW_AuditWarnings w
  WHERE w.PMApplicationID IN (SELECT t.SelectedID FROM TEMP_ReportSelection t WHERE t.UserID = UserID)
    AND NOT EXISTS (SELECT 1 FROM PM_AuditWarnings p WHERE p.PMApplicationID = w.PMApplicationID AND p.WarningID = w.WarningID);
END//

-- Protocol audit (see VW_ProtocolAudit): MinLevel is a cropping's lowest score under a protocol (NULL: no applications).
CREATE PROCEDURE QRY_AuditProtocolDetail(IN UserID INT, IN PMFieldCroppingID INT, IN AuditID INT)
BEGIN
  SELECT v.ApDate, v.ProductName, v.RegNo, v.ApRate, v.RateUnit, v.Result
  FROM VW_ProtocolAudit v WHERE v.PMFieldCroppingID = PMFieldCroppingID AND v.AuditID = AuditID
  ORDER BY v.ApDate;
END//

CREATE PROCEDURE QRY_AuditProtocolSummary(IN UserID INT)
BEGIN
  SELECT x.PMFieldCroppingID, p.AuditID, fi.FarmerName, f.FieldName, fc.PMCrop AS Crop, fc.DrillDate, p.AuditName,
    (SELECT COUNT(*) FROM QRY_RecAps_Detail a WHERE a.PMFieldCroppingID = x.PMFieldCroppingID) AS Applications,
    (SELECT MIN(v.Level) FROM VW_ProtocolAudit v WHERE v.PMFieldCroppingID = x.PMFieldCroppingID AND v.AuditID = p.AuditID) AS MinLevel
  FROM (SELECT DISTINCT e.PMFieldCroppingID FROM TEMP_FieldCroppingExtra e WHERE e.UserID = UserID) x
    INNER JOIN QRY_FieldCropping fc ON fc.PMFieldCroppingID = x.PMFieldCroppingID
    INNER JOIN QRY_Fields f ON f.PMFieldID = fc.PMFieldID
    INNER JOIN CW_FarmInfo fi ON fi.PMFarmerID = fc.PMFarmerID
    INNER JOIN PROCHECK_Protocol p ON p.AuditID IN (SELECT s.SelectedID FROM TEMP_Selected s WHERE s.UserID = UserID)
  ORDER BY fi.FarmerName, f.FieldName, p.AuditName;
END//

-- Pick lists.
CREATE PROCEDURE QRY_PROCHECK_Products()
BEGIN
  SELECT v.ProdID, v.DisplayAs FROM QRY_PROCHECK_Products_Visible v ORDER BY v.DisplayAs;
END//

CREATE PROCEDURE QRY_Crops()
BEGIN
  SELECT c.CropCode, COALESCE(c.DisplayAs, c.Crop) AS DisplayAs FROM APP_Crop c WHERE c.Hide = 0 ORDER BY 2;
END//

-- At startup: products and crop/variety pairs imported since the last start get their mapping rows.
CREATE PROCEDURE APP_NewProducts()
BEGIN
  INSERT INTO PM_SyncProducts (UserID, ProductCode)
  SELECT p.UserID, p.ProductCode FROM CW_Products p
  WHERE p.ProductType = 1 AND p.RecordStatus < 201
    AND NOT EXISTS (SELECT 1 FROM PM_SyncProducts s WHERE s.UserID = p.UserID AND s.ProductCode = p.ProductCode);
END//

CREATE PROCEDURE APP_NewCrops()
BEGIN
  INSERT INTO PM_SyncCrops (CropCode, Variety)
  SELECT DISTINCT fc.CropCode, COALESCE(fc.Variety, '') FROM CW_FieldCropping fc
  WHERE fc.CropCode IS NOT NULL AND fc.RecordStatus < 201
    AND NOT EXISTS (SELECT 1 FROM PM_SyncCrops s WHERE s.CropCode = fc.CropCode AND s.Variety = COALESCE(fc.Variety, ''));
END//

-- Links unlinked products to ProCheck: first by registration number, then by product name.
CREATE PROCEDURE UP_AutoMatchProducts()
BEGIN
  UPDATE PM_SyncProducts s INNER JOIN CW_Products p ON p.UserID = s.UserID AND p.ProductCode = s.ProductCode
  SET s.ProCheckID = (SELECT MAX(pd.ProdID) FROM PROCHECK_ProductData pd WHERE pd.RegNo = p.RegNo AND pd.RecordStatus < 3)
  WHERE s.ProCheckID IS NULL AND p.RegNo IS NOT NULL;
  UPDATE PM_SyncProducts s INNER JOIN CW_Products p ON p.UserID = s.UserID AND p.ProductCode = s.ProductCode
  SET s.ProCheckID = (SELECT MAX(pd.ProdID) FROM PROCHECK_ProductData pd WHERE pd.ProductName = TRIM(p.Product) AND pd.RecordStatus < 3)
  WHERE s.ProCheckID IS NULL;
END//

-- Links unlinked pack sizes to units: by the unit's name, then as the same pack size was linked before.
CREATE PROCEDURE UP_AutoMatchUnits()
BEGIN
  UPDATE PM_SyncProducts s INNER JOIN CW_Products p ON p.UserID = s.UserID AND p.ProductCode = s.ProductCode
  SET s.UnitID = (SELECT MIN(u.UnitID) FROM APP_Units u WHERE u.UnitType = 1 AND u.UnitText = TRIM(p.PackSize))
  WHERE s.UnitID IS NULL AND p.PackSize IS NOT NULL;
  CREATE TEMPORARY TABLE TMP_KnownPacks AS
    SELECT p2.PackSize, MIN(s2.UnitID) AS UnitID FROM PM_SyncProducts s2
      INNER JOIN CW_Products p2 ON p2.UserID = s2.UserID AND p2.ProductCode = s2.ProductCode
    WHERE s2.UnitID IS NOT NULL AND p2.PackSize IS NOT NULL GROUP BY p2.PackSize;
  UPDATE PM_SyncProducts s INNER JOIN CW_Products p ON p.UserID = s.UserID AND p.ProductCode = s.ProductCode
    INNER JOIN TMP_KnownPacks k ON k.PackSize = p.PackSize
  SET s.UnitID = k.UnitID WHERE s.UnitID IS NULL;
  DROP TEMPORARY TABLE TMP_KnownPacks;
END//

-- Copies the user captions into the DMS database when captions are edited in another database.
CREATE PROCEDURE SP_SyncDMSUserCaptions()
BEGIN
  IF DATABASE() <> 'DMSData' THEN
    DELETE FROM DMSData.PM_UserCaptions;
    INSERT INTO DMSData.PM_UserCaptions SELECT * FROM PM_UserCaptions;
  END IF;
END//

-- Summarise recorded data: the user's croppings are in TEMP_FieldCroppingExtra; each summary adds its figures and,
-- when Required = 1, drops the croppings that have none, with the product rows that earlier summaries wrote for them.
CREATE PROCEDURE SP_Format_APP_PreviousCrops(IN UserID INT)
BEGIN
  UPDATE TEMP_FieldCroppingExtra x INNER JOIN CW_FieldCropping cur ON cur.PMFieldCroppingID = x.PMFieldCroppingID
  SET x.PrevCropCode = (SELECT q.PMCropCode FROM CW_FieldCropping p INNER JOIN QRY_FieldCropping q ON q.PMFieldCroppingID = p.PMFieldCroppingID
                        WHERE p.UserID = cur.UserID AND p.FieldID = cur.FieldID AND p.DrillDate < cur.DrillDate
                        ORDER BY p.DrillDate DESC LIMIT 1)
  WHERE x.UserID = UserID;
  UPDATE TEMP_FieldCroppingExtra x INNER JOIN APP_Crop c ON c.CropCode = x.PrevCropCode SET x.PrevCrop = c.Crop
  WHERE x.UserID = UserID;
END//

CREATE PROCEDURE SP_Format_UpdatePreviousCropData(IN UserID INT)
BEGIN
  UPDATE TEMP_FieldCroppingExtra x INNER JOIN CW_FieldCropping cur ON cur.PMFieldCroppingID = x.PMFieldCroppingID
  SET x.PrevYieldHa = (SELECT ROUND(SUM(h.HarvestTotal) / NULLIF(SUM(h.AreaHarvested), 0), 2)
                       FROM FNC_Harvests_All h INNER JOIN CW_FieldCropping p ON p.UserID = h.UserID AND p.FieldCroppingID = h.FieldCroppingID
                       WHERE p.PMFieldCroppingID = (SELECT p2.PMFieldCroppingID FROM CW_FieldCropping p2 WHERE p2.UserID = cur.UserID
                         AND p2.FieldID = cur.FieldID AND p2.DrillDate < cur.DrillDate AND p2.RecordStatus < 201
                         ORDER BY p2.DrillDate DESC LIMIT 1))
  WHERE x.UserID = UserID;
END//

CREATE PROCEDURE SP_Summary_Agchem(IN UserID INT, IN Required INT)
BEGIN
  UPDATE TEMP_FieldCroppingExtra x
  SET x.AgchemApps = (SELECT COUNT(*) FROM QRY_RecAps_Detail a WHERE a.PMFieldCroppingID = x.PMFieldCroppingID),
      x.AgchemProducts = (SELECT COUNT(DISTINCT a.ProductName) FROM QRY_RecAps_Detail a WHERE a.PMFieldCroppingID = x.PMFieldCroppingID)
  WHERE x.UserID = UserID;
  IF Required = 1 THEN DELETE FROM TEMP_FieldCroppingExtra WHERE TEMP_FieldCroppingExtra.UserID = UserID AND AgchemApps = 0; END IF;
  INSERT INTO TEMP_FieldProductSummary (UserID, PMFieldCroppingID, ProductType, ProductName, Applications, TotalRate, RateUnit, TotalQuantity)
  SELECT UserID, a.PMFieldCroppingID, 'Agchem', a.ProductName, COUNT(*), SUM(a.ApRate), MAX(a.RateUnit), SUM(a.ApRate * a.ApArea)
  FROM QRY_RecAps_Detail a
  WHERE a.PMFieldCroppingID IN (SELECT x.PMFieldCroppingID FROM TEMP_FieldCroppingExtra x WHERE x.UserID = UserID)
  GROUP BY a.PMFieldCroppingID, a.ProductName;
END//

CREATE PROCEDURE SP_Summary_Fertiliser(IN UserID INT, IN Required INT)
BEGIN
  UPDATE TEMP_FieldCroppingExtra x
  SET x.FertApps = (SELECT COUNT(*) FROM QRY_FertAps_Detail a WHERE a.PMFieldCroppingID = x.PMFieldCroppingID),
      x.TotalN = (SELECT SUM(a.NPerHa) FROM QRY_FertAps_Detail a WHERE a.PMFieldCroppingID = x.PMFieldCroppingID),
      x.TotalP = (SELECT SUM(a.PPerHa) FROM QRY_FertAps_Detail a WHERE a.PMFieldCroppingID = x.PMFieldCroppingID),
      x.TotalK = (SELECT SUM(a.KPerHa) FROM QRY_FertAps_Detail a WHERE a.PMFieldCroppingID = x.PMFieldCroppingID)
  WHERE x.UserID = UserID;
  IF Required = 1 THEN DELETE FROM TEMP_FieldCroppingExtra WHERE TEMP_FieldCroppingExtra.UserID = UserID AND FertApps = 0;
    DELETE FROM TEMP_FieldProductSummary WHERE TEMP_FieldProductSummary.UserID = UserID
      AND PMFieldCroppingID NOT IN (SELECT x.PMFieldCroppingID FROM TEMP_FieldCroppingExtra x WHERE x.UserID = UserID);
  END IF;
  INSERT INTO TEMP_FieldProductSummary (UserID, PMFieldCroppingID, ProductType, ProductName, Applications, TotalRate, RateUnit, TotalQuantity)
  SELECT UserID, a.PMFieldCroppingID, 'Fertiliser', a.Fertiliser, COUNT(*), SUM(a.ApRate), MAX(a.Unit), SUM(a.ApRate * a.ApArea)
  FROM QRY_FertAps_Detail a
  WHERE a.PMFieldCroppingID IN (SELECT x.PMFieldCroppingID FROM TEMP_FieldCroppingExtra x WHERE x.UserID = UserID)
  GROUP BY a.PMFieldCroppingID, a.Fertiliser;
END//

CREATE PROCEDURE SP_Summary_Irrigation(IN UserID INT, IN Required INT)
BEGIN
  UPDATE TEMP_FieldCroppingExtra x
  SET x.IrrigationApps = (SELECT COUNT(*) FROM QRY_IrrigationApps i WHERE i.PMFieldCroppingID = x.PMFieldCroppingID),
      x.IrrigationTotal = (SELECT SUM(i.Quantity) FROM QRY_IrrigationApps i WHERE i.PMFieldCroppingID = x.PMFieldCroppingID)
  WHERE x.UserID = UserID;
  IF Required = 1 THEN DELETE FROM TEMP_FieldCroppingExtra WHERE TEMP_FieldCroppingExtra.UserID = UserID AND IrrigationApps = 0;
    DELETE FROM TEMP_FieldProductSummary WHERE TEMP_FieldProductSummary.UserID = UserID
      AND PMFieldCroppingID NOT IN (SELECT x.PMFieldCroppingID FROM TEMP_FieldCroppingExtra x WHERE x.UserID = UserID);
  END IF;
END//

CREATE PROCEDURE SP_Summary_Harvest(IN UserID INT, IN Required INT)
BEGIN
  UPDATE TEMP_FieldCroppingExtra x INNER JOIN CW_FieldCropping fc ON fc.PMFieldCroppingID = x.PMFieldCroppingID
  SET x.HarvestTotal = (SELECT SUM(h.HarvestTotal) FROM FNC_Harvests_All h WHERE h.UserID = fc.UserID AND h.FieldCroppingID = fc.FieldCroppingID),
      x.YieldHa = (SELECT ROUND(SUM(h.HarvestTotal) / NULLIF(SUM(h.AreaHarvested), 0), 2) FROM FNC_Harvests_All h
                   WHERE h.UserID = fc.UserID AND h.FieldCroppingID = fc.FieldCroppingID),
      x.HarvestUnit = (SELECT MAX(h.HarvestUnit) FROM FNC_Harvests_All h WHERE h.UserID = fc.UserID AND h.FieldCroppingID = fc.FieldCroppingID)
  WHERE x.UserID = UserID;
  IF Required = 1 THEN DELETE FROM TEMP_FieldCroppingExtra WHERE TEMP_FieldCroppingExtra.UserID = UserID AND HarvestTotal IS NULL;
    DELETE FROM TEMP_FieldProductSummary WHERE TEMP_FieldProductSummary.UserID = UserID
      AND PMFieldCroppingID NOT IN (SELECT x.PMFieldCroppingID FROM TEMP_FieldCroppingExtra x WHERE x.UserID = UserID);
  END IF;
END//

-- DataAnalyser saved searches: all (administrators), or the user's own and the global ones.
CREATE PROCEDURE QRY_SavedSearch()
BEGIN
  SELECT s.SearchID, s.SearchName, d.CaptionName, COALESCE(u.UserName, u.FullName, '') AS UserName, s.Updated
  FROM PM_SavedSearch s INNER JOIN APP_DictionarySource d ON d.DictionarySourceID = s.DictionarySourceID
    LEFT JOIN PM_Users u ON u.UserID = s.UserID
  ORDER BY s.SearchName;
END//

CREATE PROCEDURE QRY_SavedSearch_User(IN UserID INT)
BEGIN
  SELECT s.SearchID, s.SearchName, d.CaptionName, COALESCE(u.UserName, u.FullName, '') AS UserName, s.Updated
  FROM PM_SavedSearch s INNER JOIN APP_DictionarySource d ON d.DictionarySourceID = s.DictionarySourceID
    LEFT JOIN PM_Users u ON u.UserID = s.UserID
  WHERE s.UserID = UserID OR s.GlobalSearch = 1
  ORDER BY s.SearchName;
END//

-- Data sync: a table's version (8 bytes, big-endian), taken from its latest Updated value, else from when the table
-- last changed; it grows whenever rows are written.
CREATE PROCEDURE QRY_DataSync_GetTableVersion(IN TableName VARCHAR(255), OUT TableVersion VARBINARY(8))
BEGIN
  DECLARE v DATETIME(6) DEFAULT NULL;
  IF EXISTS (SELECT 1 FROM information_schema.COLUMNS c WHERE c.TABLE_SCHEMA = DATABASE() AND c.TABLE_NAME = TableName
             AND c.COLUMN_NAME = 'Updated') THEN
    SET @version_sql = CONCAT('SELECT MAX(Updated) INTO @version_value FROM `', REPLACE(TableName, '`', ''), '`');
    PREPARE st FROM @version_sql; EXECUTE st; DEALLOCATE PREPARE st;
    SET v = @version_value;
  END IF;
  IF v IS NULL THEN
    SELECT COALESCE(t.UPDATE_TIME, t.CREATE_TIME) INTO v FROM information_schema.TABLES t
    WHERE t.TABLE_SCHEMA = DATABASE() AND t.TABLE_NAME = TableName;
  END IF;
  SET TableVersion = IF(v IS NULL, NULL, UNHEX(LPAD(HEX(FLOOR(UNIX_TIMESTAMP(v) * 1000000)), 16, '0')));
END//

-- Deleting a data group or a saved search deletes its rows.
CREATE TRIGGER TR_PM_DataGroup_Delete AFTER DELETE ON PM_DataGroup FOR EACH ROW
  DELETE FROM PM_DataGroupDetails WHERE DataGroupID = OLD.DataGroupID//
CREATE TRIGGER TR_PM_SavedSearch_Delete AFTER DELETE ON PM_SavedSearch FOR EACH ROW
  DELETE FROM PM_SavedSearchItems WHERE SearchID = OLD.SearchID//

DELIMITER ;
