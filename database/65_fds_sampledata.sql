-- FDSClient (004) sample data: master lists, farm groups and advisors, three FDS growers (owned by user 1, the
-- FDS master user) with fields, croppings and products, a few weeks of field data sheets (sprays among them,
-- some of which the ProCheck audit warns about) and delivery notes. Dates are relative to the load date.

-- The sample administrator may delete saved FDS and DNS rows.
UPDATE PM_Users SET FDSDeletePermission = 1 WHERE Administrator = 1;

INSERT INTO CW_FarmGroups (GroupName, UserID) VALUES ('East growers', 1), ('West growers', 1), ('Organic', 1);
INSERT INTO CW_Advisors (Agronomist, UserID) VALUES ('Anna Berg', 1), ('Tom Reeve', 1);

INSERT INTO FDS_ListItems (ListID, ItemName, ItemCode, Value1) VALUES
(1, 'J. Smith', 'JS', NULL), (1, 'P. Novak', 'PN', NULL), (1, 'R. Evans', 'RE', NULL),
(2, 'Tractor 120hp + sprayer 24m', 'TS24', NULL), (2, 'Tractor 90hp + rotavator', 'TR90', NULL), (2, 'Fertiliser spinner', 'FS', NULL),
(3, 'Ploughing', NULL, 85), (3, 'Rotavating', NULL, 60), (3, 'Hoeing', NULL, 35), (3, 'Rolling', NULL, 20),
(5, 'Borehole', NULL, NULL), (5, 'Reservoir', NULL, NULL), (5, 'River abstraction', NULL, NULL),
(6, 'Rain gun', NULL, NULL), (6, 'Boom', NULL, NULL), (6, 'Drip', NULL, NULL),
(7, 'Aphids', 'APH', NULL), (7, 'Downy mildew', 'DM', NULL), (7, 'Slugs', 'SLG', NULL), (7, 'Blackgrass', 'BG', NULL),
(8, 't', NULL, 1000), (8, 'Crates (300 kg)', NULL, 300), (8, 'Trays (10 kg)', NULL, 10),
(9, 'Class I', 'C1', NULL), (9, 'Class II', 'C2', NULL), (9, 'Processing', 'PR', NULL),
(10, 'Packhouse North', 'PHN', NULL), (10, 'Central market', 'CM', NULL),
(11, 'l/ha', NULL, NULL), (11, 'kg/ha', NULL, NULL), (11, 'ml/ha', NULL, NULL);

-- Growers, fields and current croppings (FarmerID, FieldID and FieldCroppingID are user 1's own numbers).
INSERT INTO CW_FarmInfo (UserID, FarmerID, FarmerCode, FarmerName, FarmGroup, Advisor, Hide, RecordStatus, Updated) VALUES
(1, 901, 'FDS01', 'Brook Farm', 1, 1, 0, 0, NOW()), (1, 902, 'FDS02', 'Hill Top Farm', 2, 2, 0, 0, NOW()),
(1, 903, 'FDS03', 'Green Lane Organics', 3, 1, 0, 0, NOW());
SET @f1 = (SELECT PMFarmerID FROM CW_FarmInfo WHERE UserID = 1 AND FarmerID = 901);
SET @f2 = (SELECT PMFarmerID FROM CW_FarmInfo WHERE UserID = 1 AND FarmerID = 902);

INSERT INTO CW_Field (UserID, FarmerID, FieldID, FieldName, RefNo, FieldBlock, Area, RecordStatus, Updated) VALUES
(1, 901, 9001, 'Long Field', 'BF-01', 'North', 12.5, 0, NOW()), (1, 901, 9002, 'River Meadow', 'BF-02', 'North', 8.2, 0, NOW()),
(1, 901, 9003, 'Top Piece', 'BF-03', 'South', 15, 0, NOW()), (1, 902, 9004, 'North Slope', 'HT-01', NULL, 10, 0, NOW()),
(1, 902, 9005, 'Barn Field', 'HT-02', NULL, 6.5, 0, NOW()), (1, 903, 9006, 'Orchard Plot', 'GL-01', NULL, 3.2, 0, NOW());

INSERT INTO CW_FieldCropping (UserID, FieldCroppingID, FieldID, CropCode, Variety, Area, DrillDate, RecordStatus) VALUES
(1, 9001, 9001, 4, 'Maris Piper', 12.5, CURDATE() - INTERVAL 60 DAY, 0), (1, 9002, 9002, 6, 'Iceberg', 8.2, CURDATE() - INTERVAL 50 DAY, 0),
(1, 9003, 9003, 1, 'Skyfall', 15, CURDATE() - INTERVAL 90 DAY, 0), (1, 9004, 9004, 1, 'Graham', 10, CURDATE() - INTERVAL 85 DAY, 0),
(1, 9005, 9005, 4, 'Maris Piper', 6.5, CURDATE() - INTERVAL 55 DAY, 0), (1, 9006, 9006, 6, 'Little Gem', 3.2, CURDATE() - INTERVAL 40 DAY, 0);

-- User 1's products: agchem linked to ProCheck (Decis is not linked), and fertilisers.
INSERT INTO CW_Products (UserID, ProductCode, Product, ProductType, PackSize, NPercent, PPercent, KPercent) VALUES
(1, 1, 'Bravo 500', 1, 'Litre', NULL, NULL, NULL), (1, 2, 'Revus', 1, 'Litre', NULL, NULL, NULL),
(1, 3, 'Proline 275', 1, 'Litre', NULL, NULL, NULL), (1, 4, 'Decis', 1, 'Litre', NULL, NULL, NULL),
(1, 5, 'Ammonium Nitrate 34.5%', 2, 'Tonne', 34.5, 0, 0), (1, 6, 'Compound 20-10-10', 2, 'Tonne', 20, 10, 10);
INSERT INTO PM_SyncProducts (UserID, ProductCode, ProCheckID, UnitID) VALUES (1, 1, 1004, 1), (1, 2, 1005, 1), (1, 3, 1002, 1);

-- Field data sheets: Brook Farm for the last three weeks and this week, Hill Top Farm for last week.
SET @mon = CURDATE() - INTERVAL WEEKDAY(CURDATE()) DAY;
INSERT INTO CW_FDS (UserID, PMFarmerID, RecordDate, FDSNo, DMSUserID, Updated) VALUES
(1, @f1, @mon - INTERVAL 14 DAY, '1001', 1, NOW()), (1, @f1, @mon - INTERVAL 7 DAY, '1002', 1, NOW()),
(1, @f2, @mon - INTERVAL 7 DAY, '1003', 1, NOW()), (1, @f1, @mon, '1004', 1, NOW());
SET @s1 = (SELECT RecordID FROM CW_FDS WHERE FDSNo = '1001');
SET @s2 = (SELECT RecordID FROM CW_FDS WHERE FDSNo = '1002');
SET @s3 = (SELECT RecordID FROM CW_FDS WHERE FDSNo = '1003');
SET @s4 = (SELECT RecordID FROM CW_FDS WHERE FDSNo = '1004');

-- Sprays (status 2: audited). The audit passes Bravo and Revus on potatoes and warns about Revus on lettuce
-- (off-label), Proline on wheat at 0.9 l/ha (above 0.72), Proline on potatoes (not approved) and Decis (not matched).
INSERT INTO CW_RecAps (UserID, FieldCroppingID, ApDate, ApEndDate, ApArea, ProductCode, ApRate, RateUnit, WaterVolume, OpName, RecordID, RecordStatus, Updated) VALUES
(1, 9001, @mon - INTERVAL 13 DAY, @mon - INTERVAL 13 DAY, 12.5, 1, 2.0, 'l/ha', 200, 'J. Smith', @s1, 2, NOW()),
(1, 9003, @mon - INTERVAL 12 DAY, @mon - INTERVAL 12 DAY, 15, 3, 0.9, 'l/ha', 200, 'J. Smith', @s1, 2, NOW()),
(1, 9001, @mon - INTERVAL 6 DAY, @mon - INTERVAL 6 DAY, 12.5, 2, 0.6, 'l/ha', 250, 'P. Novak', @s2, 2, NOW()),
(1, 9002, @mon - INTERVAL 5 DAY, @mon - INTERVAL 5 DAY, 8.2, 2, 0.6, 'l/ha', 250, 'P. Novak', @s2, 2, NOW()),
(1, 9005, @mon - INTERVAL 4 DAY, @mon - INTERVAL 4 DAY, 6.5, 3, 0.7, 'l/ha', 200, 'R. Evans', @s3, 2, NOW()),
(1, 9004, @mon - INTERVAL 4 DAY, @mon - INTERVAL 4 DAY, 10, 4, 0.2, 'l/ha', 200, 'R. Evans', @s3, 2, NOW());
INSERT INTO CW_FertAps (UserID, FieldCroppingID, ApDate, ApEndDate, ApArea, ProductCode, ApRate, Unit, OpName, RecordID, Updated) VALUES
(1, 9001, @mon - INTERVAL 14 DAY, @mon - INTERVAL 14 DAY, 12.5, 6, 250, 'kg/ha', 'J. Smith', @s1, NOW()),
(1, 9003, @mon - INTERVAL 12 DAY, @mon - INTERVAL 12 DAY, 15, 5, 150, 'kg/ha', 'R. Evans', @s1, NOW()),
(1, 9002, @mon - INTERVAL 6 DAY, @mon - INTERVAL 6 DAY, 8.2, 6, 180, 'kg/ha', 'J. Smith', @s2, NOW()),
(1, 9004, @mon - INTERVAL 5 DAY, @mon - INTERVAL 5 DAY, 10, 5, 120, 'kg/ha', 'R. Evans', @s3, NOW());
INSERT INTO CW_FieldWork (UserID, FieldCroppingID, ApDate, ApArea, OpName, CostType, MakeModel, Comments, RecordID, Updated) VALUES
(1, 9001, @mon - INTERVAL 14 DAY, 12.5, 'P. Novak', 'Rotavating', 'Tractor 90hp + rotavator', NULL, @s1, NOW()),
(1, 9002, @mon - INTERVAL 4 DAY, 8.2, 'R. Evans', 'Hoeing', 'Tractor 90hp + rotavator', 'Between rows', @s2, NOW()),
(1, 9003, @mon, 15, 'P. Novak', 'Rolling', 'Tractor 90hp + rotavator', 'Light roll', @s4, NOW());
INSERT INTO CW_Irrigation (UserID, FieldCroppingID, ApDate, ApEndDate, WaterSource, ApArea, Method, Quantity, Unit, Notes, RecordID, Updated) VALUES
(1, 9001, @mon - INTERVAL 5 DAY + INTERVAL 6 HOUR, @mon - INTERVAL 5 DAY + INTERVAL 14 HOUR, 'Reservoir', 12.5, 'Rain gun', 25, 'mm', NULL, @s2, NOW()),
(1, 9002, @mon - INTERVAL 3 DAY + INTERVAL 20 HOUR, @mon - INTERVAL 3 DAY + INTERVAL 23 HOUR, 'Borehole', 8.2, 'Drip', 12, 'mm', 'Night run', @s2, NOW());
INSERT INTO CW_Harvests (UserID, FieldCroppingID, HarvestStart, HarvestEnd, AreaHarvested, HarvestName, HarvestTotal, HarvestUnit, RecordID, Updated) VALUES
(1, 9002, @mon - INTERVAL 2 DAY, @mon - INTERVAL 2 DAY, 2.5, 'Class I', 420, 'Trays (10 kg)', @s2, NOW()),
(1, 9002, @mon, @mon, 2, 'Class II', 350, 'Trays (10 kg)', @s4, NOW());
INSERT INTO CW_Observations (UserID, FieldCroppingID, ObsDate, PestProblem, Score, Inspection, RecordID, Updated) VALUES
(1, 9001, @mon - INTERVAL 12 DAY, 'Aphids', 1, NULL, @s1, NOW()), (1, 9001, @mon - INTERVAL 5 DAY, 'Aphids', 3, 'Rising', @s2, NOW()),
(1, 9002, @mon - INTERVAL 5 DAY, 'Downy mildew', 2, NULL, @s2, NOW()), (1, 9004, @mon - INTERVAL 4 DAY, 'Blackgrass', 2, 'Headland patches', @s3, NOW());

-- Delivery notes: last week's lettuce and this week's first load.
INSERT INTO FDS_DNS (DNSNo, DispatchDate, UserID, Updated) VALUES ('D1001', @mon - INTERVAL 2 DAY, 1, NOW()), ('D1002', @mon, 1, NOW());
INSERT INTO FDS_DNSLines (RecordID, DNSNo, PMFieldCroppingID, GradeID, DestinationID, Quantity, Pallets, LoadTime, Updated)
SELECT d.RecordID, d.DNSNo, c.PMFieldCroppingID, g.ItemID, ds.ItemID, l.q, l.p, d.DispatchDate + INTERVAL l.h HOUR, NOW()
FROM (SELECT 'D1001' AS n, 9002 AS fc, 'Class I' AS g, 'Packhouse North' AS ds, 380 AS q, 4 AS p, 7 AS h
  UNION ALL SELECT 'D1001', 9002, 'Class II', 'Central market', 40, 1, 7 UNION ALL SELECT 'D1002', 9002, 'Class I', 'Packhouse North', 300, 3, 8
  UNION ALL SELECT 'D1002', 9005, 'Processing', 'Central market', 12, 2, 9) l
  INNER JOIN FDS_DNS d ON d.DNSNo = l.n
  INNER JOIN CW_FieldCropping c ON c.UserID = 1 AND c.FieldCroppingID = l.fc
  INNER JOIN FDS_ListItems g ON g.ListID = 9 AND g.ItemName = l.g
  INNER JOIN FDS_ListItems ds ON ds.ListID = 10 AND ds.ItemName = l.ds;
