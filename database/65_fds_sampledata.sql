-- FDSClient (004) sample data: master lists, farm groups and advisors, FDS growers with fields and
-- croppings, a few weeks of field data sheets (sprays among them, some of which the audit warns
-- about) and delivery notes. Dates are relative to the load date so the current weeks have data.

-- The sample administrator may delete saved FDS and DNS rows.
UPDATE PM_Users SET FDSDeletePermission = 1 WHERE Administrator = 1;

INSERT INTO CW_FarmGroups (GroupName, UserID) VALUES ('East growers', 1), ('West growers', 1), ('Organic', 1);
INSERT INTO CW_Advisors (Agronomist, UserID) VALUES ('Anna Berg', 1), ('Tom Reeve', 1);

INSERT INTO FDS_ListItems (ListID, ItemName, ItemCode, Value1, Value2, Value3) VALUES
(1, 'J. Smith', 'JS', NULL, NULL, NULL), (1, 'P. Novak', 'PN', NULL, NULL, NULL), (1, 'R. Evans', 'RE', NULL, NULL, NULL),
(2, 'Tractor 120hp + sprayer 24m', 'TS24', NULL, NULL, NULL), (2, 'Tractor 90hp + rotavator', 'TR90', NULL, NULL, NULL),
(2, 'Fertiliser spinner', 'FS', NULL, NULL, NULL),
(3, 'Ploughing', NULL, 85, NULL, NULL), (3, 'Rotavating', NULL, 60, NULL, NULL), (3, 'Hoeing', NULL, 35, NULL, NULL),
(3, 'Rolling', NULL, 20, NULL, NULL),
(4, 'Ammonium nitrate 34.5%', NULL, 34.5, 0, 0), (4, 'NPK 20-10-10', NULL, 20, 10, 10), (4, 'Muriate of potash', NULL, 0, 0, 60),
(5, 'Borehole', NULL, NULL, NULL, NULL), (5, 'Reservoir', NULL, NULL, NULL, NULL), (5, 'River abstraction', NULL, NULL, NULL, NULL),
(6, 'Rain gun', NULL, NULL, NULL, NULL), (6, 'Boom', NULL, NULL, NULL, NULL), (6, 'Drip', NULL, NULL, NULL, NULL),
(7, 'Aphids', 'APH', NULL, NULL, NULL), (7, 'Downy mildew', 'DM', NULL, NULL, NULL), (7, 'Slugs', 'SLG', NULL, NULL, NULL),
(7, 'Blackgrass', 'BG', NULL, NULL, NULL),
(8, 'Tonnes', NULL, 1000, NULL, NULL), (8, 'Crates (300 kg)', NULL, 300, NULL, NULL), (8, 'Trays (10 kg)', NULL, 10, NULL, NULL),
(9, 'Class I', 'C1', NULL, NULL, NULL), (9, 'Class II', 'C2', NULL, NULL, NULL), (9, 'Processing', 'PR', NULL, NULL, NULL),
(10, 'Packhouse North', 'PHN', NULL, NULL, NULL), (10, 'Central market', 'CM', NULL, NULL, NULL),
(11, 'l/ha', NULL, NULL, NULL, NULL), (11, 'kg/ha', NULL, NULL, NULL, NULL), (11, 'ml/ha', NULL, NULL, NULL, NULL);

-- FDS growers (owned by user 1, the FDS master user), their fields and current croppings.
INSERT INTO CW_FarmInfo (UserID, FarmerID, FarmerCode, FarmerName, FarmGroup, Advisor, Hide, RecordStatus, Updated) VALUES
(1, 901, 'FDS01', 'Brook Farm', 1, 1, 0, 0, NOW()), (1, 902, 'FDS02', 'Hill Top Farm', 2, 2, 0, 0, NOW()),
(1, 903, 'FDS03', 'Green Lane Organics', 3, 1, 0, 0, NOW());
SET @f1 = (SELECT PMFarmerID FROM CW_FarmInfo WHERE UserID = 1 AND FarmerID = 901);
SET @f2 = (SELECT PMFarmerID FROM CW_FarmInfo WHERE UserID = 1 AND FarmerID = 902);

INSERT INTO CW_Field (UserID, FarmerID, FieldID, FieldName, RefNo, FieldBlock, Area, RecordStatus, Updated) VALUES
(1, 901, 9001, 'Long Field', 'BF-01', 'North', 12.5, 0, NOW()), (1, 901, 9002, 'River Meadow', 'BF-02', 'North', 8.2, 0, NOW()),
(1, 901, 9003, 'Top Piece', 'BF-03', 'South', 15, 0, NOW()), (1, 902, 9004, 'North Slope', 'HT-01', NULL, 10, 0, NOW()),
(1, 902, 9005, 'Barn Field', 'HT-02', NULL, 6.5, 0, NOW()), (1, 903, 9006, 'Orchard Plot', 'GL-01', NULL, 3.2, 0, NOW());

INSERT INTO CW_FieldCropping (UserID, FieldCroppingID, FieldID, CropCode, Area, DrillDate, RecordStatus)
SELECT 1, 9000 + f.n, 9000 + f.n, c.CropCode, f.Area, DATE_SUB(CURDATE(), INTERVAL 60 DAY), 0
FROM (SELECT 1 AS n, 'Potatoes' AS Crop, 12.5 AS Area UNION ALL SELECT 2, 'Lettuce', 8.2 UNION ALL SELECT 3, 'Wheat', 15
  UNION ALL SELECT 4, 'Wheat', 10 UNION ALL SELECT 5, 'Potatoes', 6.5 UNION ALL SELECT 6, 'Lettuce', 3.2) f
  INNER JOIN APP_Crop c ON c.Crop = f.Crop;
SET @c1 = (SELECT PMFieldCroppingID FROM CW_FieldCropping WHERE UserID = 1 AND FieldCroppingID = 9001);
SET @c2 = (SELECT PMFieldCroppingID FROM CW_FieldCropping WHERE UserID = 1 AND FieldCroppingID = 9002);
SET @c3 = (SELECT PMFieldCroppingID FROM CW_FieldCropping WHERE UserID = 1 AND FieldCroppingID = 9003);
SET @c4 = (SELECT PMFieldCroppingID FROM CW_FieldCropping WHERE UserID = 1 AND FieldCroppingID = 9004);
SET @c5 = (SELECT PMFieldCroppingID FROM CW_FieldCropping WHERE UserID = 1 AND FieldCroppingID = 9005);

-- Field data sheets: Brook Farm for the last three weeks, Hill Top Farm for last week.
SET @mon = DATE_SUB(CURDATE(), INTERVAL WEEKDAY(CURDATE()) DAY);
INSERT INTO CW_FDS (UserID, PMFarmerID, RecordDate, FDSNo, DMSUserID, Updated) VALUES
(1, @f1, DATE_SUB(@mon, INTERVAL 14 DAY), '1001', 1, NOW()), (1, @f1, DATE_SUB(@mon, INTERVAL 7 DAY), '1002', 1, NOW()),
(1, @f2, DATE_SUB(@mon, INTERVAL 7 DAY), '1003', 1, NOW()), (1, @f1, @mon, '1004', 1, NOW());
SET @s1 = (SELECT RecordID FROM CW_FDS WHERE FDSNo = '1001');
SET @s2 = (SELECT RecordID FROM CW_FDS WHERE FDSNo = '1002');
SET @s3 = (SELECT RecordID FROM CW_FDS WHERE FDSNo = '1003');
SET @s4 = (SELECT RecordID FROM CW_FDS WHERE FDSNo = '1004');

-- List item IDs follow the insert order above: operators 1-3, machinery 4-6, work types 7-10,
-- fertilisers 11-13, water sources 14-16, methods 17-19, pests 20-23, harvest units 24-26,
-- grades 27-29, destinations 30-31.
INSERT INTO FDS_FertiliserApps (RecordID, UserID, PMFieldCroppingID, ApDate, ApArea, FertiliserID, ApRate, OperatorID, Notes, Updated) VALUES
(@s1, 1, @c1, DATE_SUB(@mon, INTERVAL 13 DAY), 12.5, 12, 250, 1, 'Base dressing', NOW()),
(@s1, 1, @c3, DATE_SUB(@mon, INTERVAL 12 DAY), 15, 11, 150, 2, NULL, NOW()),
(@s2, 1, @c2, DATE_SUB(@mon, INTERVAL 6 DAY), 8.2, 12, 180, 1, NULL, NOW()),
(@s3, 1, @c4, DATE_SUB(@mon, INTERVAL 5 DAY), 10, 11, 120, 3, NULL, NOW());
INSERT INTO FDS_FieldWork (RecordID, UserID, PMFieldCroppingID, ApDate, ApArea, WorkTypeID, MachineID, OperatorID, Hours, Comments, Updated) VALUES
(@s1, 1, @c1, DATE_SUB(@mon, INTERVAL 14 DAY), 12.5, 8, 5, 2, 6.5, NULL, NOW()),
(@s2, 1, @c2, DATE_SUB(@mon, INTERVAL 4 DAY), 8.2, 9, 5, 3, 4, 'Between rows', NOW()),
(@s4, 1, @c3, @mon, 15, 10, 5, 2, 3, NULL, NOW());
INSERT INTO FDS_Irrigation (RecordID, UserID, PMFieldCroppingID, ApDate, StartTime, Hours, WaterSourceID, MethodID, Quantity, Notes, Updated) VALUES
(@s2, 1, @c1, DATE_SUB(@mon, INTERVAL 5 DAY), DATE_ADD(DATE_SUB(@mon, INTERVAL 5 DAY), INTERVAL 6 HOUR), 8, 15, 17, 25, NULL, NOW()),
(@s2, 1, @c2, DATE_SUB(@mon, INTERVAL 3 DAY), DATE_ADD(DATE_SUB(@mon, INTERVAL 3 DAY), INTERVAL 20 HOUR), 6, 14, 19, 12, 'Night run', NOW());
INSERT INTO FDS_Harvest (RecordID, UserID, PMFieldCroppingID, ApDate, ApArea, Quantity, HarvestUnitID, GradeID, Notes, Updated) VALUES
(@s2, 1, @c2, DATE_SUB(@mon, INTERVAL 2 DAY), 2.5, 420, 26, 27, NULL, NOW()),
(@s4, 1, @c2, @mon, 2, 350, 26, 28, 'Tip burn on some heads', NOW());
INSERT INTO FDS_Observations (RecordID, UserID, PMFieldCroppingID, ApDate, PestID, Score, Notes, Updated) VALUES
(@s1, 1, @c1, DATE_SUB(@mon, INTERVAL 12 DAY), 20, 1, NULL, NOW()),
(@s2, 1, @c1, DATE_SUB(@mon, INTERVAL 5 DAY), 20, 3, 'Rising', NOW()),
(@s2, 1, @c2, DATE_SUB(@mon, INTERVAL 5 DAY), 21, 2, NULL, NOW()),
(@s3, 1, @c4, DATE_SUB(@mon, INTERVAL 4 DAY), 23, 2, 'Headland patches', NOW());

-- Delivery notes: last week's lettuce and this week's first load.
INSERT INTO FDS_DNS (DNSNo, DispatchDate, UserID, Updated) VALUES
('D1001', DATE_SUB(@mon, INTERVAL 2 DAY), 1, NOW()), ('D1002', @mon, 1, NOW());
INSERT INTO FDS_DNSLines (RecordID, DNSNo, PMFieldCroppingID, GradeID, DestinationID, Quantity, Pallets, LoadTime, Notes, Updated)
SELECT d.RecordID, d.DNSNo, l.c, l.g, l.dest, l.q, l.p, DATE_ADD(d.DispatchDate, INTERVAL l.h HOUR), NULL, NOW()
FROM FDS_DNS d INNER JOIN (SELECT 'D1001' AS n, @c2 AS c, 27 AS g, 30 AS dest, 380 AS q, 4 AS p, 7 AS h
  UNION ALL SELECT 'D1001', @c2, 28, 31, 40, 1, 7 UNION ALL SELECT 'D1002', @c2, 27, 30, 300, 3, 8
  UNION ALL SELECT 'D1002', @c5, 29, 31, 12, 2, 9) l ON l.n = d.DNSNo;
