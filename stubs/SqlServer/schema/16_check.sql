-- Check tab: checking an inventory item in, physical counts against a job, missing
-- items, count sessions and their items. MariaDB dialect; parameters are p_<T-SQL name>.
USE eDock;

-- Inventory (02_main.sql holds only LotNo): the columns the check reads and writes.
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS RollNo VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS GradeID VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Description VARCHAR(100) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS UnitType VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Units INT NOT NULL DEFAULT 0;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS NetWt DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WtUOM VARCHAR(5) NOT NULL DEFAULT 'LBS';
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS BuySellNo VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS RcvDt DATETIME NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WarehouseCpID VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WarehouseLocation VARCHAR(50) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Comment VARCHAR(255) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS BasisWt DECIMAL(18,4) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS BasisWtUOM VARCHAR(10) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Diameter DECIMAL(18,4) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS DiameterUOM VARCHAR(10) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS RollWd DECIMAL(18,4) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS RollWdUOM VARCHAR(10) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS CoreSize DECIMAL(18,4) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS CoreSizeUOM VARCHAR(10) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Caliper DECIMAL(18,4) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS CaliperUOM VARCHAR(10) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS LinearLen DECIMAL(18,4) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS LengthUOM VARCHAR(10) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS SheetSize VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS SheetSizeUOM VARCHAR(10) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS NoOfSheets INT NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS MWeight DECIMAL(18,4) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Color VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS InvClass VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Finish VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS `Condition` VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WksDetailID INT NULL;
-- Set by a check: the item was seen (IsChecked) and is on hand (IsReceived), when and by whom.
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS IsChecked BIT NOT NULL DEFAULT 0;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS IsReceived BIT NOT NULL DEFAULT 1;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS CheckedDt DATETIME NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS CheckedBy VARCHAR(30) NULL;

-- One row per item counted in a physical job (HasCount reads LotNo, JobID), with the count session
-- it was counted in and the weight and units it added to that session.
CREATE TABLE IF NOT EXISTS Inventory_PhysicalJobCount (
  JobID VARCHAR(20) NOT NULL,
  LotNo VARCHAR(30) NOT NULL,
  RollNo VARCHAR(50),
  SessionID VARCHAR(30),
  SessionWeight DECIMAL(18,4) NOT NULL DEFAULT 0,
  SessionQuantity DECIMAL(18,4) NOT NULL DEFAULT 0,
  WarehouseCPID VARCHAR(20),
  WarehouseLocation VARCHAR(50),
  UserID VARCHAR(30),
  CountDt DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  PRIMARY KEY (JobID, LotNo),
  KEY (SessionID)
);

-- Items found in a physical count with a serial number that is not in inventory.
CREATE TABLE IF NOT EXISTS Inventory_PhysicalJobMissing (
  SerialNo VARCHAR(50) NOT NULL,
  JobID VARCHAR(20) NOT NULL,
  GradeID VARCHAR(20),
  InvDesc VARCHAR(100),
  UnitType VARCHAR(20),
  Units INT NOT NULL DEFAULT 0,
  Weight DECIMAL(18,4) NOT NULL DEFAULT 0,
  Quantity DECIMAL(18,4) NOT NULL DEFAULT 0,
  Attributes VARCHAR(255),
  Location VARCHAR(50),
  SessionID VARCHAR(30),
  WarehouseCPID VARCHAR(20),
  UserID VARCHAR(30),
  CreatedDt DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  PRIMARY KEY (SerialNo, JobID),
  KEY (SessionID)
);

DELIMITER //

-- An item by serial (roll) number and/or item id. [0] is a status text or, when found, the item id
-- followed by the 45 columns Check.Search reads by ordinal. A serial not in inventory but entered as
-- a missing item gives 'Exists in PJC' with [1] 'true' when it was entered for p_JobID, else 'false'.
CREATE OR REPLACE PROCEDURE q_eDock_GetCheck(p_RollNo VARCHAR(50), p_ItemId VARCHAR(30), p_JobID VARCHAR(20))
BEGIN
  DECLARE v_roll VARCHAR(50) DEFAULT TRIM(IFNULL(p_RollNo, ''));
  DECLARE v_item VARCHAR(30) DEFAULT TRIM(IFNULL(p_ItemId, ''));
  DECLARE v_job VARCHAR(20) DEFAULT TRIM(IFNULL(p_JobID, ''));
  DECLARE v_byRoll VARCHAR(30) DEFAULT NULL;
  DECLARE v_byItem VARCHAR(30) DEFAULT NULL;
  IF v_roll <> '' THEN
    SELECT MIN(LotNo) INTO v_byRoll FROM Inventory WHERE RollNo = v_roll;
  END IF;
  IF v_item <> '' THEN
    SELECT MIN(LotNo) INTO v_byItem FROM Inventory WHERE LotNo = v_item;
  END IF;

  IF v_roll = '' AND v_item = '' THEN
    SELECT 'No Search Terms Entered' AS Status, 'false' AS InPJC;
  ELSEIF v_roll <> '' AND v_item <> '' AND NOT (v_byRoll <=> v_byItem) THEN
    SELECT 'Different Results' AS Status, 'false' AS InPJC;
  ELSEIF v_byRoll IS NULL AND v_byItem IS NULL THEN
    IF v_roll <> '' AND EXISTS (SELECT 1 FROM Inventory_PhysicalJobMissing WHERE SerialNo = v_roll) THEN
      SELECT 'Exists in PJC' AS Status,
             IF(EXISTS (SELECT 1 FROM Inventory_PhysicalJobMissing WHERE SerialNo = v_roll AND JobID = v_job), 'true', 'false') AS InPJC;
    ELSE
      SELECT 'No Results Found' AS Status, 'false' AS InPJC;
    END IF;
  ELSE
    SELECT i.LotNo, i.GradeID, IFNULL(i.Description, g.Description) AS Description, i.UnitType AS UnitTypeName,
           i.RollNo AS SerialNo, IFNULL(i.Units, 0) AS Units, i.UnitType, i.WarehouseLocation, i.BuySellNo,
           CAST(IFNULL(i.NetWt, 0) AS DOUBLE) AS NetWt, IFNULL(i.WtUOM, 'LBS') AS WtUOM, i.Comment,
           CAST(i.CoreSize AS DOUBLE) AS CoreSize, CAST(i.BasisWt AS DOUBLE) AS BasisWt, i.InvClass, i.`Condition`,
           i.Finish, i.Color, IFNULL(i.Description, g.Description) AS InvoiceDesc,
           DATE_FORMAT(i.RcvDt, '%m/%d/%Y') AS DateReceived, i.NoOfSheets AS SheetCount,
           CAST(i.MWeight AS DOUBLE) AS MWeight, c.JobID, i.RollNo AS ReelNo, 'False' AS HasMergeOpen,
           CAST(i.BasisWt AS DOUBLE) AS BasisWtNum, i.BasisWtUOM, CAST(i.Caliper AS DOUBLE) AS Caliper,
           CAST(i.Diameter AS DOUBLE) AS Diameter, i.DiameterUOM, CAST(i.RollWd AS DOUBLE) AS RollWd, i.RollWdUOM,
           CAST(i.CoreSize AS DOUBLE) AS RollCoreSize, i.CoreSizeUOM, CAST(i.LinearLen AS DOUBLE) AS LinearLen,
           i.LengthUOM, i.SheetSize, i.SheetSizeUOM, i.CaliperUOM, i.WarehouseCpID,
           IFNULL(c.JobID, '') AS ExistingBatch, CAST(IFNULL(i.MWeight, 0) AS DOUBLE) AS MWeightNum,
           IFNULL(i.NoOfSheets, 0) AS NoOfSheets, IFNULL(i.WksDetailID, 0) AS WKSDetailID, c.SessionID
    FROM Inventory i
    LEFT JOIN Grade g ON g.GradeID = i.GradeID
    LEFT JOIN Inventory_PhysicalJobCount c ON c.LotNo = i.LotNo
      AND c.JobID = (SELECT x.JobID FROM Inventory_PhysicalJobCount x WHERE x.LotNo = i.LotNo
                     AND (v_job = '' OR x.JobID = v_job) ORDER BY x.CountDt DESC LIMIT 1)
    WHERE (v_roll = '' OR i.RollNo = v_roll) AND (v_item = '' OR i.LotNo = v_item)
    ORDER BY i.LotNo;
  END IF;
END//

-- Saves a checked item's fields (blank numbers are kept as NULL), marks it checked, and with a job
-- records the count against it in the session given; a weight change goes to its worksheet line.
CREATE OR REPLACE PROCEDURE q_eDock_SaveCheck(p_LotNo VARCHAR(30), p_SerialNo VARCHAR(50), p_GradeId VARCHAR(20),
  p_InvDesc VARCHAR(100), p_BasisWt VARCHAR(30), p_BasisWtUOM VARCHAR(10), p_Diameter VARCHAR(30), p_DiameterUOM VARCHAR(10),
  p_RollWd VARCHAR(30), p_RollWdUOM VARCHAR(10), p_Caliper VARCHAR(30), p_SheetCount DOUBLE, p_SheetSize VARCHAR(30),
  p_SheetSizeUOM VARCHAR(10), p_WarehouseLocation VARCHAR(50), p_UnitType VARCHAR(20), p_Units DOUBLE, p_RollNo VARCHAR(50),
  p_Condition VARCHAR(30), p_Comment VARCHAR(255), p_NetWt DOUBLE, p_UserID VARCHAR(30), p_WarehouseCPID VARCHAR(20),
  p_JobID VARCHAR(20), p_IsChecked INT, p_SessionID VARCHAR(30), p_SessionWeight DOUBLE, p_SessionQuantity DOUBLE,
  p_MWeight DOUBLE, p_WKSDetailID INT, p_Color VARCHAR(30), p_Len VARCHAR(30), p_LenUOM VARCHAR(10), p_CoreSize VARCHAR(30),
  p_CoreSizeUOM VARCHAR(10), p_Finish VARCHAR(30), p_Class VARCHAR(20), p_IsRoll VARCHAR(1), p_IsReceived BIT)
BEGIN
  DECLARE v_ticket VARCHAR(20) DEFAULT NULL;
  UPDATE Inventory SET
    RollNo = IFNULL(p_RollNo, p_SerialNo), GradeID = p_GradeId, Description = p_InvDesc,
    BasisWt = NULLIF(TRIM(p_BasisWt), ''), BasisWtUOM = p_BasisWtUOM, Diameter = NULLIF(TRIM(p_Diameter), ''),
    DiameterUOM = p_DiameterUOM, RollWd = NULLIF(TRIM(p_RollWd), ''), RollWdUOM = p_RollWdUOM,
    Caliper = NULLIF(TRIM(p_Caliper), ''), NoOfSheets = p_SheetCount, SheetSize = p_SheetSize, SheetSizeUOM = p_SheetSizeUOM,
    WarehouseLocation = p_WarehouseLocation, UnitType = p_UnitType, Units = p_Units, `Condition` = p_Condition,
    Comment = p_Comment, NetWt = p_NetWt, MWeight = p_MWeight, Color = p_Color, LinearLen = NULLIF(TRIM(p_Len), ''),
    LengthUOM = p_LenUOM, CoreSize = NULLIF(TRIM(p_CoreSize), ''), CoreSizeUOM = p_CoreSizeUOM, Finish = p_Finish,
    InvClass = p_Class, IsChecked = IF(IFNULL(p_IsChecked, 1) = 0, 0, 1), IsReceived = IFNULL(p_IsReceived, 1),
    CheckedDt = NOW(), CheckedBy = p_UserID
  WHERE LotNo = p_LotNo;

  IF IFNULL(p_JobID, '') <> '' THEN
    INSERT INTO Inventory_PhysicalJobCount (JobID, LotNo, RollNo, SessionID, SessionWeight, SessionQuantity,
      WarehouseCPID, WarehouseLocation, UserID, CountDt)
    VALUES (p_JobID, p_LotNo, IFNULL(p_RollNo, p_SerialNo), NULLIF(p_SessionID, ''), IFNULL(p_SessionWeight, 0),
      IFNULL(p_SessionQuantity, 0), p_WarehouseCPID, p_WarehouseLocation, p_UserID, NOW())
    ON DUPLICATE KEY UPDATE RollNo = VALUES(RollNo), SessionID = VALUES(SessionID), SessionWeight = VALUES(SessionWeight),
      SessionQuantity = VALUES(SessionQuantity), WarehouseCPID = VALUES(WarehouseCPID),
      WarehouseLocation = VALUES(WarehouseLocation), UserID = VALUES(UserID), CountDt = VALUES(CountDt);
  END IF;

  IF IFNULL(p_WKSDetailID, 0) > 0 THEN
    SELECT BuySellNo INTO v_ticket FROM WksDetail WHERE DetailID = p_WKSDetailID;
    IF v_ticket IS NOT NULL THEN
      UPDATE WksDetail SET PWeight = p_NetWt WHERE DetailID = p_WKSDetailID AND NOT (PWeight <=> p_NetWt);
      CALL q_UpdateBuySellBuckets(v_ticket);
    END IF;
  END IF;
END//

-- Moves an item to the current warehouse (from the one Search read), and its count in the job.
CREATE OR REPLACE PROCEDURE q_eDock_SaveWarehouse(p_SerialNo VARCHAR(50), p_LotNo VARCHAR(30),
  p_CurrentWarehouseCPID VARCHAR(20), p_PreviousWarehouseCPID VARCHAR(20), p_JobID VARCHAR(20))
BEGIN
  UPDATE Inventory SET WarehouseCpID = p_CurrentWarehouseCPID
  WHERE LotNo = p_LotNo AND (IFNULL(p_PreviousWarehouseCPID, '') = '' OR IFNULL(WarehouseCpID, '') = p_PreviousWarehouseCPID);
  UPDATE Inventory_PhysicalJobCount SET WarehouseCPID = p_CurrentWarehouseCPID
  WHERE LotNo = p_LotNo AND JobID = IFNULL(p_JobID, '');
END//

-- [0] 0 when the item (by id or serial) has not been counted in any open physical job, else how
-- many such counts there are.
CREATE OR REPLACE PROCEDURE q_eDock_CheckPhysicalBatch(p_ItemId VARCHAR(30), p_RollNo VARCHAR(50))
BEGIN
  SELECT COUNT(*) AS Counted
  FROM Inventory_PhysicalJobCount c JOIN Inventory_PhysicalJob j ON j.JobID = c.JobID AND j.Status = 'OPEN'
  WHERE (IFNULL(p_ItemId, '') <> '' AND c.LotNo = p_ItemId) OR (IFNULL(p_RollNo, '') <> '' AND c.RollNo = p_RollNo);
END//

-- A session's id with its total weight and quantity (counted items and missing items). Given an item,
-- the session it was last counted in (in p_JobID when given) comes first; an unknown session id
-- comes back with zero totals, and no row at all when neither is known.
CREATE OR REPLACE PROCEDURE q_eDock_GetSession(p_SessionID VARCHAR(30), p_ItemId VARCHAR(30), p_JobID VARCHAR(20))
BEGIN
  DECLARE v_sess VARCHAR(30) DEFAULT NULL;
  IF IFNULL(p_ItemId, '') <> '' THEN
    SELECT SessionID INTO v_sess FROM Inventory_PhysicalJobCount
    WHERE LotNo = p_ItemId AND IFNULL(SessionID, '') <> '' AND (IFNULL(p_JobID, '') = '' OR JobID = p_JobID)
    ORDER BY CountDt DESC LIMIT 1;
  END IF;
  IF v_sess IS NULL THEN
    SET v_sess = NULLIF(TRIM(IFNULL(p_SessionID, '')), '');
  END IF;
  IF v_sess IS NOT NULL THEN
    SELECT v_sess AS SessionID, CAST(IFNULL(SUM(t.Wt), 0) AS DOUBLE) AS SessionWeight,
           CAST(IFNULL(SUM(t.Qty), 0) AS DOUBLE) AS SessionQuantity
    FROM (SELECT SessionWeight AS Wt, SessionQuantity AS Qty FROM Inventory_PhysicalJobCount WHERE SessionID = v_sess
          UNION ALL
          SELECT Weight, Quantity FROM Inventory_PhysicalJobMissing WHERE SessionID = v_sess) t;
  END IF;
END//

-- The items of a session: item id, serial no, location, product, weight, units, packaging, specs.
CREATE OR REPLACE PROCEDURE q_eDock_GetSessionList(p_sID VARCHAR(30))
BEGIN
  SELECT c.LotNo, c.RollNo AS SerialNo, c.WarehouseLocation AS Location, IFNULL(i.Description, g.Description) AS Product,
         CAST(c.SessionWeight AS DOUBLE) AS Weight, CAST(c.SessionQuantity AS DOUBLE) AS Units,
         IFNULL(u.UnitType, i.UnitType) AS Packaging, i.Comment AS Specs, c.CountDt AS SortDt
  FROM Inventory_PhysicalJobCount c
  LEFT JOIN Inventory i ON i.LotNo = c.LotNo
  LEFT JOIN Grade g ON g.GradeID = i.GradeID
  LEFT JOIN UnitType u ON u.TypeID = i.UnitType
  WHERE c.SessionID = p_sID
  UNION ALL
  SELECT '' AS LotNo, m.SerialNo, m.Location, IFNULL(m.InvDesc, g.Description), CAST(m.Weight AS DOUBLE),
         CAST(m.Quantity AS DOUBLE), IFNULL(u.UnitType, m.UnitType), m.Attributes, m.CreatedDt
  FROM Inventory_PhysicalJobMissing m
  LEFT JOIN Grade g ON g.GradeID = m.GradeID
  LEFT JOIN UnitType u ON u.TypeID = m.UnitType
  WHERE m.SessionID = p_sID
  ORDER BY SortDt, SerialNo;
END//

-- A missing item of a job: grade, unit type, units, weight, attributes, session, location.
CREATE OR REPLACE PROCEDURE q_eDock_GetMissingItem(p_SerialNo VARCHAR(50), p_JobID VARCHAR(20))
BEGIN
  SELECT GradeID, UnitType, Units, CAST(Weight AS DOUBLE) AS Weight, Attributes, SessionID, Location
  FROM Inventory_PhysicalJobMissing WHERE SerialNo = p_SerialNo AND JobID = IFNULL(p_JobID, '');
END//

-- Adds a missing item to a job, or saves the changes to one already there.
CREATE OR REPLACE PROCEDURE q_eDock_SaveMissingItem(p_SerialNo VARCHAR(50), p_GradeId VARCHAR(20), p_InvDesc VARCHAR(100),
  p_UnitType VARCHAR(20), p_Units DOUBLE, p_UserID VARCHAR(30), p_WarehouseCPID VARCHAR(20), p_JobID VARCHAR(20),
  p_SessionID VARCHAR(30), p_Weight DOUBLE, p_Quantity DOUBLE, p_Attributes VARCHAR(255), p_Location VARCHAR(50))
BEGIN
  INSERT INTO Inventory_PhysicalJobMissing (SerialNo, JobID, GradeID, InvDesc, UnitType, Units, Weight, Quantity,
    Attributes, Location, SessionID, WarehouseCPID, UserID, CreatedDt)
  VALUES (p_SerialNo, IFNULL(p_JobID, ''), p_GradeId, p_InvDesc, NULLIF(p_UnitType, ''), IFNULL(p_Units, 0), IFNULL(p_Weight, 0),
    IFNULL(p_Quantity, 0), p_Attributes, p_Location, NULLIF(p_SessionID, ''), p_WarehouseCPID, p_UserID, NOW())
  ON DUPLICATE KEY UPDATE GradeID = VALUES(GradeID), InvDesc = VALUES(InvDesc), UnitType = VALUES(UnitType),
    Units = VALUES(Units), Weight = VALUES(Weight), Quantity = VALUES(Quantity), Attributes = VALUES(Attributes),
    Location = VALUES(Location), SessionID = VALUES(SessionID), WarehouseCPID = VALUES(WarehouseCPID), UserID = VALUES(UserID);
END//

-- The code sends only the serial number: the missing item goes from every job it was entered in.
CREATE OR REPLACE PROCEDURE q_eDock_DeleteMissingItem(p_SerialNo VARCHAR(50))
BEGIN
  DELETE FROM Inventory_PhysicalJobMissing WHERE SerialNo = p_SerialNo;
END//

DELIMITER ;

-- Seed: two rolls and a bale of inventory in WH01 (R16-0001, R16-0002, R16-0003), an open physical
-- job J16-0001 at location AISLE-16, and count session S16-0001 holding R16-0003 and a missing item.
INSERT IGNORE INTO Inventory (LotNo, RollNo, GradeID, Description, UnitType, Units, NetWt, WtUOM, RcvDt,
  WarehouseCpID, WarehouseLocation, Comment, BasisWt, BasisWtUOM, Diameter, DiameterUOM, RollWd, RollWdUOM,
  CoreSize, CoreSizeUOM, Caliper, LinearLen, LengthUOM, Color, InvClass, Finish, `Condition`, WksDetailID) VALUES
  ('16001', 'R16-0001', 'ONP', 'Old Newsprint', 'ROLL', 1, 1850, 'LBS', '2026-12-01 08:00:00', 'WH01', 'A-16-01',
   'Seed roll one', 42, 'LB', 40, 'IN', 60, 'IN', 3, 'IN', 4, 2100, 'FT', 'White', 'A', 'Matte', 'New', 0),
  ('16002', 'R16-0002', 'ONP', 'Old Newsprint', 'ROLL', 1, 1725, 'LBS', '2026-12-01 08:00:00', 'WH01', 'A-16-02',
   'Seed roll two', 42, 'LB', 38, 'IN', 60, 'IN', 3, 'IN', 4, 1950, 'FT', 'White', 'A', 'Matte', 'New', 0),
  ('16003', 'R16-0003', 'OCC', 'Old Corrugated Containers', 'BALE', 2, 2400, 'LBS', '2026-12-02 09:30:00', 'WH01', 'AISLE-16',
   'Seed bale', NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0);
INSERT IGNORE INTO Inventory_PhysicalJob (JobID, Date, WarehouseLocation, Status, WarehouseCPID)
  VALUES ('J16-0001', '2026-12-14 07:00:00', 'AISLE-16', 'OPEN', 'WH01');
INSERT IGNORE INTO Inventory_PhysicalJobCount (JobID, LotNo, RollNo, SessionID, SessionWeight, SessionQuantity,
  WarehouseCPID, WarehouseLocation, UserID, CountDt)
  VALUES ('J16-0001', '16003', 'R16-0003', 'S16-0001', 2400, 2, 'WH01', 'AISLE-16', 'admin', '2026-12-14 07:30:00');
INSERT IGNORE INTO Inventory_PhysicalJobMissing (SerialNo, JobID, GradeID, InvDesc, UnitType, Units, Weight, Quantity,
  Attributes, Location, SessionID, WarehouseCPID, UserID, CreatedDt)
  VALUES ('M16-0001', 'J16-0001', 'MIX', 'Mixed Paper', 'BALE', 1, 950, 1, 'Torn wrap', 'AISLE-16', 'S16-0001', 'WH01',
   'admin', '2026-12-14 07:45:00');
