-- DMS database: scalar functions and views. A table-valued function X(args) is a view X whose rows carry the
-- arguments as columns Arg1, Arg2, ... (none for FNC_Harvests_All); the SQL Server stand-in turns "X(a) alias" into
-- "(SELECT * FROM X WHERE Arg1 = a) alias".
DELIMITER //

-- ISO 8601 week number, year and the Monday that starts an ISO week.
CREATE FUNCTION FNC_ISOWeek(d DATETIME) RETURNS INT DETERMINISTIC RETURN WEEK(d, 3)//
CREATE FUNCTION FNC_ISOYear(d DATETIME) RETURNS INT DETERMINISTIC RETURN YEARWEEK(d, 3) DIV 100//
CREATE FUNCTION FNC_ISOWeekStart(w INT, y INT) RETURNS DATETIME DETERMINISTIC
RETURN CAST(STR_TO_DATE(CONCAT(y, ' ', LPAD(w, 2, '0'), ' Monday'), '%x %v %W') AS DATETIME)//

-- Names of a farm's advisor and farm group (CW_Advisors and CW_FarmGroups are created by the FDS scripts).
CREATE FUNCTION FNC_AdvisorName(id INT) RETURNS VARCHAR(100) READS SQL DATA
RETURN (SELECT a.Agronomist FROM CW_Advisors a WHERE a.AgronID = id)//
CREATE FUNCTION FNC_FarmGroupName(id INT) RETURNS VARCHAR(100) READS SQL DATA
RETURN (SELECT g.GroupName FROM CW_FarmGroups g WHERE g.GroupID = id)//
DELIMITER ;

-- PMClassLib's own login reads PM_User: the same users, with the Rijndael password and a user level (1 = administrator).
CREATE VIEW PM_User AS
SELECT UserID, UserName, PMPassword AS Password, LeftCompany, ParentUserID,
  CASE WHEN Administrator = 1 THEN 1 ELSE 2 END AS UserLevel, PMLocaleID, FullName, EMail
FROM PM_Users;

CREATE VIEW QRY_FarmInfo AS
SELECT PMFarmerID, FarmerCode, FarmerName, FNC_AdvisorName(Advisor) AS Advisor, Hide, UserID, FarmerID
FROM CW_FarmInfo WHERE RecordStatus < 180;

CREATE VIEW QRY_Fields AS
SELECT f.PMFieldID, fi.PMFarmerID, f.FieldName, f.FieldBlock, f.Area, f.AreaUnit, f.RefNo, f.UserID, f.FarmerID, f.FieldID
FROM CW_Field f INNER JOIN CW_FarmInfo fi ON fi.UserID = f.UserID AND fi.FarmerID = f.FarmerID
WHERE f.RecordStatus < 201;

-- Croppings with the crop/variety as mapped in Crop Administration (PM_SyncCrops).
-- Season: 3 next (drilled later than today), 2 current (drilled within the last year), 1 previous.
CREATE VIEW QRY_FieldCropping AS
SELECT fc.PMFieldCroppingID, f.PMFieldID, fi.PMFarmerID, c.Crop AS PMCrop, c.CropCode AS PMCropCode,
  COALESCE(sc.ReplaceVariety, fc.Variety) AS PMVariety, fc.Split, fc.CropBlock, fc.Area, fc.RowWidth,
  fc.DrillDate, fc.HarvestDate, fc.CropRef, fc.Notes,
  CASE WHEN fc.DrillDate > NOW() THEN 3 WHEN fc.DrillDate IS NULL OR fc.DrillDate >= NOW() - INTERVAL 1 YEAR THEN 2 ELSE 1 END AS Season,
  fc.UserID, fc.FieldCroppingID
FROM CW_FieldCropping fc
  INNER JOIN CW_Field f ON f.UserID = fc.UserID AND f.FieldID = fc.FieldID AND f.RecordStatus < 201
  INNER JOIN CW_FarmInfo fi ON fi.UserID = f.UserID AND fi.FarmerID = f.FarmerID
  LEFT JOIN PM_SyncCrops sc ON sc.CropCode = fc.CropCode AND sc.Variety = COALESCE(fc.Variety, '')
  LEFT JOIN APP_Crop c ON c.CropCode = COALESCE(sc.ReplaceCrop, fc.CropCode)
WHERE fc.RecordStatus < 201;

CREATE VIEW QRY_UsedCrops AS SELECT DISTINCT PMCrop FROM QRY_FieldCropping WHERE PMCrop IS NOT NULL;

-- A recording user's product with its ProCheck name, registration number and pack unit where linked.
CREATE VIEW VW_Products AS
SELECT p.UserID, p.ProductCode, p.ProductType, COALESCE(pd.ProductName, p.Product) AS ProductName, pd.RegNo,
  COALESCE(u.UnitText, p.PackSize) AS PackSize, sp.ProCheckID, p.NPercent, p.PPercent, p.KPercent
FROM CW_Products p
  LEFT JOIN PM_SyncProducts sp ON sp.UserID = p.UserID AND sp.ProductCode = p.ProductCode
  LEFT JOIN PROCHECK_ProductData pd ON pd.ProdID = sp.ProCheckID
  LEFT JOIN APP_Units u ON u.UnitID = sp.UnitID;

-- A product's live approval on a crop with its standard (first) rate row.
CREATE VIEW VW_ApprovalRates AS
SELECT cu.ApprovalID, cu.ProdID, cu.CropCode, cu.SOLA, cu.Revocation, r.Definition, r.MaximumApplication, r.MaximumRate,
  r.[TotalDose/Crop] AS TotalDose, r.DoseUnit, r.HarvestInterval
FROM PROCHECK_ProductCropUse cu
  LEFT JOIN PROCHECK_ProductCropRates r ON r.ApprovalID = cu.ApprovalID AND r.RecordStatus < 3
    AND r.RateID = (SELECT MIN(r2.RateID) FROM PROCHECK_ProductCropRates r2 WHERE r2.ApprovalID = cu.ApprovalID AND r2.RecordStatus < 3)
WHERE cu.RecordStatus < 3;

-- Agchem applications: HI = harvest interval (days), EHD = earliest harvest date.
CREATE VIEW QRY_RecAps_Detail AS
SELECT fc.PMFieldCroppingID, r.PMApplicationID, r.ApDate, r.ApEndDate, r.ApArea, r.OpName, vp.ProductName, vp.RegNo,
  r.ApRate, vp.PackSize, r.RateUnit, ar.SOLA AS OffLabel, ar.HarvestInterval AS HI,
  COALESCE(r.ApEndDate, r.ApDate) + INTERVAL ar.HarvestInterval DAY AS EHD, vp.ProCheckID, r.UserID
FROM CW_RecAps r
  INNER JOIN QRY_FieldCropping fc ON fc.UserID = r.UserID AND fc.FieldCroppingID = r.FieldCroppingID
  INNER JOIN VW_Products vp ON vp.UserID = r.UserID AND vp.ProductCode = r.ProductCode
  LEFT JOIN VW_ApprovalRates ar ON ar.ProdID = vp.ProCheckID AND ar.CropCode = fc.PMCropCode
WHERE r.RecordStatus < 201;

-- Agchem recommendations not yet carried out.
CREATE VIEW QRY_Recs_Unconfirmed AS
SELECT fc.PMFieldCroppingID, rc.FarmRecNo, rc.RecDate, rc.ProposedDate, rc.Area, vp.ProductName, rc.Rate, vp.PackSize,
  rc.RateUnit, ar.HarvestInterval AS HI, COALESCE(rc.ProposedDate, rc.RecDate) + INTERVAL ar.HarvestInterval DAY AS ProposedEHD
FROM CW_Recs rc
  INNER JOIN QRY_FieldCropping fc ON fc.UserID = rc.UserID AND fc.FieldCroppingID = rc.FieldCroppingID
  INNER JOIN VW_Products vp ON vp.UserID = rc.UserID AND vp.ProductCode = rc.ProductCode
  LEFT JOIN VW_ApprovalRates ar ON ar.ProdID = vp.ProCheckID AND ar.CropCode = fc.PMCropCode
WHERE rc.RecType = 1 AND rc.Confirmed = 0 AND rc.RecordStatus < 201;

CREATE VIEW QRY_FertAps_Detail AS
SELECT fc.PMFieldCroppingID, a.ApDate, a.ApEndDate, a.ApArea, a.OpName, vp.ProductName AS Fertiliser, a.ApRate, a.Unit,
  ROUND(a.ApRate * vp.NPercent / 100, 1) AS NPerHa, ROUND(a.ApRate * vp.PPercent / 100, 1) AS PPerHa,
  ROUND(a.ApRate * vp.KPercent / 100, 1) AS KPerHa
FROM CW_FertAps a
  INNER JOIN QRY_FieldCropping fc ON fc.UserID = a.UserID AND fc.FieldCroppingID = a.FieldCroppingID
  INNER JOIN VW_Products vp ON vp.UserID = a.UserID AND vp.ProductCode = a.ProductCode
WHERE a.RecordStatus < 201;

CREATE VIEW QRY_FieldWork AS
SELECT fc.PMFieldCroppingID, w.ApDate, w.ApArea, w.OpName, w.CostType, w.MakeModel, w.Comments
FROM CW_FieldWork w INNER JOIN QRY_FieldCropping fc ON fc.UserID = w.UserID AND fc.FieldCroppingID = w.FieldCroppingID
WHERE w.RecordStatus < 201;

CREATE VIEW QRY_MiscApps AS
SELECT fc.PMFieldCroppingID, m.ApDate, vp.ProductName, m.ApArea, m.Quantity, vp.PackSize, m.OpName, m.Notes
FROM CW_MiscAps m
  INNER JOIN QRY_FieldCropping fc ON fc.UserID = m.UserID AND fc.FieldCroppingID = m.FieldCroppingID
  INNER JOIN VW_Products vp ON vp.UserID = m.UserID AND vp.ProductCode = m.ProductCode
WHERE m.RecordStatus < 201;

CREATE VIEW QRY_IrrigationApps AS
SELECT fc.PMFieldCroppingID, i.ApDate, i.ApEndDate, i.WaterSource, i.ApArea, i.Method, i.Quantity, i.Unit, i.Notes
FROM CW_Irrigation i INNER JOIN QRY_FieldCropping fc ON fc.UserID = i.UserID AND fc.FieldCroppingID = i.FieldCroppingID
WHERE i.RecordStatus < 201;

CREATE VIEW QRY_ObservationDetail AS
SELECT fc.PMFieldCroppingID, o.ObsDate, o.PestProblem, o.Score, o.Inspection
FROM CW_Observations o INNER JOIN QRY_FieldCropping fc ON fc.UserID = o.UserID AND fc.FieldCroppingID = o.FieldCroppingID
WHERE o.RecordStatus < 201;

CREATE VIEW QRY_CropEstablishment AS
SELECT fc.PMFieldCroppingID, p.PlantingStarted, p.PlantingFinished, p.AreaPlanted, p.SeedRef, p.Variety, p.Producer,
  p.SeedRate, p.Units, p.TotalSeed, p.PCEstablishment
FROM CW_Planting p INNER JOIN QRY_FieldCropping fc ON fc.UserID = p.UserID AND fc.FieldCroppingID = p.FieldCroppingID
WHERE p.RecordStatus < 201;

-- Table-valued function FNC_Harvests_All(): every harvest, keyed like CW_FieldCropping.
CREATE VIEW FNC_Harvests_All AS
SELECT UserID, FieldCroppingID, HarvestStart, HarvestEnd, AreaHarvested, HarvestName, HarvestTotal,
  HarvestTotal / NULLIF(AreaHarvested, 0) AS YieldHa, HarvestUnit
FROM CW_Harvests WHERE RecordStatus < 201;

-- ProCheck products that recorded applications or recommendations use, with the last date used.
CREATE VIEW QRY_UsedProducts AS
SELECT sp.ProCheckID, MAX(x.ApDate) AS LastRec
FROM (SELECT UserID, ProductCode, ApDate FROM CW_RecAps WHERE RecordStatus < 201
      UNION ALL SELECT UserID, ProductCode, RecDate FROM CW_Recs WHERE RecordStatus < 201) x
  INNER JOIN PM_SyncProducts sp ON sp.UserID = x.UserID AND sp.ProductCode = x.ProductCode
WHERE sp.ProCheckID IS NOT NULL
GROUP BY sp.ProCheckID;

CREATE VIEW QRY_PROCHECK_Products_Visible AS
SELECT pd.ProdID, pd.ProductName, pd.RegNo, pd.Manufacturer, c.Text AS Classification, pd.Formulation,
  CONCAT(pd.ProductName, ' (', COALESCE(pd.RegNo, '-'), ')') AS DisplayAs
FROM PROCHECK_ProductData pd LEFT JOIN PROCHECK_Classification1 c ON c.CID1 = pd.CID1
WHERE pd.Hide = 0 AND pd.RecordStatus < 3;

-- Updatable views for Agchem Product Administration (the UPDATE lands in PM_SyncProducts).
CREATE ALGORITHM = MERGE VIEW VW_UpdateSyncProducts AS
SELECT sp.UserID, sp.ProductCode, sp.ProCheckID, p.Product AS CWProduct
FROM PM_SyncProducts sp INNER JOIN CW_Products p ON p.UserID = sp.UserID AND p.ProductCode = sp.ProductCode;
CREATE ALGORITHM = MERGE VIEW VW_UpdateSyncUnits AS
SELECT sp.UserID, sp.ProductCode, sp.UnitID, p.PackSize AS CWUnit
FROM PM_SyncProducts sp INNER JOIN CW_Products p ON p.UserID = sp.UserID AND p.ProductCode = sp.ProductCode;

-- Pick lists of PMClassLib: stock codes (products), suppliers (manufacturers), customers (farms).
CREATE VIEW VW_StockCode AS SELECT PMProductID AS StockCodeID, Product AS DisplayText, ProductType AS StockTypeID FROM CW_Products WHERE RecordStatus < 180;
CREATE VIEW VW_Supplier AS
SELECT MIN(ProdID) AS SupplierID, Manufacturer AS DisplayText, 0 AS Hide, 1 AS SupplierTypeID
FROM PROCHECK_ProductData WHERE Manufacturer IS NOT NULL GROUP BY Manufacturer;
CREATE VIEW VW_Customer AS SELECT PMFarmerID AS CustomerID, FarmerName AS DisplayText, NULL AS ParentCustomerID, FarmerName AS CustomerName FROM CW_FarmInfo WHERE RecordStatus < 180;

-- Every agchem application with what the ProCheck audit finds wrong with it (one row per warning).
-- WarningID: 1 not matched to ProCheck, 2 not approved on the crop, 3 approval revoked, 4 rate above maximum,
-- 5 more applications than allowed, 6 total dose above maximum, 7 harvest interval not kept, 8 off-label use.
CREATE VIEW VW_AuditWarnings AS
SELECT a.PMApplicationID, w.WarningID,
  CASE w.WarningID WHEN 1 THEN 'Product not matched to a ProCheck product' WHEN 2 THEN 'Product not approved on this crop'
    WHEN 3 THEN 'Approval revoked before the application' WHEN 4 THEN 'Rate above the maximum individual dose'
    WHEN 5 THEN 'More applications than allowed on the crop' WHEN 6 THEN 'Total dose above the maximum for the crop'
    WHEN 7 THEN 'Harvest interval not kept' ELSE 'Off-label use (SOLA)' END AS Warning
FROM (SELECT r.PMApplicationID, r.ApDate, COALESCE(r.ApEndDate, r.ApDate) AS ApEnd, r.ApRate, r.ApArea, fc.HarvestDate,
        vp.ProCheckID, ar.ApprovalID, ar.SOLA, ar.Revocation, ar.MaximumRate, ar.MaximumApplication, ar.TotalDose, ar.HarvestInterval,
        (SELECT COUNT(*) FROM CW_RecAps r2 INNER JOIN PM_SyncProducts s2 ON s2.UserID = r2.UserID AND s2.ProductCode = r2.ProductCode
          WHERE r2.UserID = r.UserID AND r2.FieldCroppingID = r.FieldCroppingID AND s2.ProCheckID = vp.ProCheckID
            AND r2.RecordStatus < 201 AND r2.ApDate <= r.ApDate) AS ApNo,
        (SELECT SUM(r2.ApRate) FROM CW_RecAps r2 INNER JOIN PM_SyncProducts s2 ON s2.UserID = r2.UserID AND s2.ProductCode = r2.ProductCode
          WHERE r2.UserID = r.UserID AND r2.FieldCroppingID = r.FieldCroppingID AND s2.ProCheckID = vp.ProCheckID
            AND r2.RecordStatus < 201 AND r2.ApDate <= r.ApDate) AS DoseSoFar
      FROM CW_RecAps r
        INNER JOIN QRY_FieldCropping fc ON fc.UserID = r.UserID AND fc.FieldCroppingID = r.FieldCroppingID
        INNER JOIN VW_Products vp ON vp.UserID = r.UserID AND vp.ProductCode = r.ProductCode
        LEFT JOIN VW_ApprovalRates ar ON ar.ProdID = vp.ProCheckID AND ar.CropCode = fc.PMCropCode
      WHERE r.RecordStatus < 201) a
  INNER JOIN (SELECT 1 AS WarningID UNION ALL SELECT 2 UNION ALL SELECT 3 UNION ALL SELECT 4 UNION ALL SELECT 5
              UNION ALL SELECT 6 UNION ALL SELECT 7 UNION ALL SELECT 8) w
    ON CASE w.WarningID
         WHEN 1 THEN a.ProCheckID IS NULL
         WHEN 2 THEN a.ProCheckID IS NOT NULL AND a.ApprovalID IS NULL
         WHEN 3 THEN a.Revocation < a.ApDate
         WHEN 4 THEN a.ApRate > a.MaximumRate
         WHEN 5 THEN a.ApNo > a.MaximumApplication
         WHEN 6 THEN a.DoseSoFar > a.TotalDose
         WHEN 7 THEN a.HarvestDate < a.ApEnd + INTERVAL a.HarvestInterval DAY
         ELSE a.SOLA = 1 END;

-- Protocol audit: under each protocol an application scores 1 when the protocol allows its product on the crop within
-- the protocol's limit on applications, else 0.
-- Materialised (TEMPTABLE): merged into the MIN() of QRY_AuditProtocolSummary, its COUNT() subquery made MariaDB fail
-- with "Invalid use of group function" when the procedure was run again on the same session.
CREATE ALGORITHM=TEMPTABLE VIEW VW_ProtocolAudit AS
SELECT a.PMFieldCroppingID, p.AuditID, a.PMApplicationID, a.ApDate, a.ProductName, a.RegNo, a.ApRate, a.RateUnit,
  CASE WHEN d.AuditID IS NULL THEN 'Product not allowed by the protocol'
       WHEN a.ApNo > d.MaxApplications THEN 'More applications than the protocol allows' ELSE 'OK' END AS Result,
  CASE WHEN d.AuditID IS NULL OR a.ApNo > d.MaxApplications THEN 0 ELSE 1 END AS Level
FROM (SELECT r.PMFieldCroppingID, r.PMApplicationID, r.ApDate, r.ProductName, r.RegNo, r.ApRate, r.RateUnit, r.ProCheckID, fc.PMCropCode,
        (SELECT COUNT(*) FROM QRY_RecAps_Detail r2 WHERE r2.PMFieldCroppingID = r.PMFieldCroppingID
           AND r2.ProCheckID = r.ProCheckID AND r2.ApDate <= r.ApDate) AS ApNo
      FROM QRY_RecAps_Detail r INNER JOIN QRY_FieldCropping fc ON fc.PMFieldCroppingID = r.PMFieldCroppingID) a
  CROSS JOIN PROCHECK_Protocol p
  LEFT JOIN PROCHECK_ProtocolDetail d ON d.AuditID = p.AuditID AND d.ProdID = a.ProCheckID AND d.RecordStatus < 3
    AND (d.CropCode IS NULL OR d.CropCode = a.PMCropCode)
WHERE p.RecordStatus < 3;

-- DataAnalyser sources: table-valued functions of the user id (Arg1) over the farms selected in Filter Data.
CREATE VIEW VW_UserCroppings AS
SELECT t.UserID AS Arg1, fi.FarmerCode, fi.FarmerName, fl.FieldName, fc.PMFieldCroppingID, fc.PMCrop AS Crop,
  fc.PMVariety AS Variety, fc.Area, fc.DrillDate, fc.HarvestDate, YEAR(fc.DrillDate) AS CropYear
FROM (SELECT DISTINCT UserID, PMFarmerID FROM TEMP_Farms WHERE Selected = 1) t
  INNER JOIN CW_FarmInfo fi ON fi.PMFarmerID = t.PMFarmerID
  INNER JOIN QRY_FieldCropping fc ON fc.PMFarmerID = t.PMFarmerID
  INNER JOIN QRY_Fields fl ON fl.PMFieldID = fc.PMFieldID;

CREATE VIEW FNC_DA_Applications AS
SELECT c.Arg1, c.FarmerCode, c.FarmerName, c.FieldName, c.Crop, c.Variety, c.CropYear, a.ApDate, a.ProductName, a.RegNo,
  a.ApRate, a.RateUnit, a.ApArea, a.ApRate * a.ApArea AS Quantity, a.OpName, a.OffLabel, a.HI, a.EHD
FROM VW_UserCroppings c INNER JOIN QRY_RecAps_Detail a ON a.PMFieldCroppingID = c.PMFieldCroppingID;

CREATE VIEW FNC_DA_Fertiliser AS
SELECT c.Arg1, c.FarmerCode, c.FarmerName, c.FieldName, c.Crop, c.Variety, c.CropYear, a.ApDate, a.Fertiliser, a.ApRate,
  a.Unit, a.ApArea, a.NPerHa, a.PPerHa, a.KPerHa
FROM VW_UserCroppings c INNER JOIN QRY_FertAps_Detail a ON a.PMFieldCroppingID = c.PMFieldCroppingID;

CREATE VIEW FNC_DA_Harvests AS
SELECT c.Arg1, c.FarmerCode, c.FarmerName, c.FieldName, c.Crop, c.Variety, c.CropYear, c.DrillDate, h.HarvestStart,
  h.HarvestEnd, h.HarvestName, h.AreaHarvested, h.HarvestTotal, h.HarvestUnit, ROUND(h.YieldHa, 2) AS YieldHa
FROM VW_UserCroppings c
  INNER JOIN CW_FieldCropping fc ON fc.PMFieldCroppingID = c.PMFieldCroppingID
  INNER JOIN FNC_Harvests_All h ON h.UserID = fc.UserID AND h.FieldCroppingID = fc.FieldCroppingID;

-- The croppings of the user's last summary (Summarise recorded data) with the figures it added.
CREATE VIEW FNC_DA_FieldSummary AS
SELECT x.UserID AS Arg1, fi.FarmerCode, fi.FarmerName, fl.FieldName, fc.PMCrop AS Crop, fc.PMVariety AS Variety,
  YEAR(fc.DrillDate) AS CropYear, fc.Area, fc.DrillDate, fc.HarvestDate, x.PrevCrop, x.PrevYieldHa, x.AgchemApps,
  x.AgchemProducts, x.FertApps, x.TotalN, x.TotalP, x.TotalK, x.IrrigationApps, x.IrrigationTotal, x.HarvestTotal,
  x.YieldHa, x.HarvestUnit
FROM TEMP_FieldCroppingExtra x
  INNER JOIN QRY_FieldCropping fc ON fc.PMFieldCroppingID = x.PMFieldCroppingID
  INNER JOIN QRY_Fields fl ON fl.PMFieldID = fc.PMFieldID
  INNER JOIN CW_FarmInfo fi ON fi.PMFarmerID = fc.PMFarmerID;

CREATE VIEW FNC_DA_ProductSummary AS
SELECT s.UserID AS Arg1, fi.FarmerName, fl.FieldName, fc.PMCrop AS Crop, YEAR(fc.DrillDate) AS CropYear, s.ProductType,
  s.ProductName, s.Applications, s.TotalRate, s.RateUnit, s.TotalQuantity
FROM TEMP_FieldProductSummary s
  INNER JOIN QRY_FieldCropping fc ON fc.PMFieldCroppingID = s.PMFieldCroppingID
  INNER JOIN QRY_Fields fl ON fl.PMFieldID = fc.PMFieldID
  INNER JOIN CW_FarmInfo fi ON fi.PMFarmerID = fc.PMFarmerID;
