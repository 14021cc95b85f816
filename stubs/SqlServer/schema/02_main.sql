-- Main eDock database of the SQL Server stand-in (MariaDB dialect): the tables and procedures that
-- start-up, login, SetUp and logout use, written from what eDock's callers send and read.
-- Procedure parameters are named p_<T-SQL name> (p_UserID for @UserID); the stand-in maps eDock's
-- @names onto them and passes NULL for parameters not sent.
USE eDock;

-- Users, permissions and security groups (UserPermissions / GROUPPERMISSIONS are read by ordinal:
-- 1 = Permission, 2 = Value).
CREATE TABLE IF NOT EXISTS UserDef (
  UserID VARCHAR(30) NOT NULL PRIMARY KEY,
  UserNm VARCHAR(60) NOT NULL,
  Password VARCHAR(60) NOT NULL DEFAULT '',
  Active BOOLEAN NOT NULL DEFAULT 1,
  DefDept VARCHAR(10) NOT NULL DEFAULT '',
  DeptLocked BOOLEAN NOT NULL DEFAULT 0,
  DefaultTradeType VARCHAR(20) NOT NULL DEFAULT '',
  DefaultWhseID VARCHAR(20) NOT NULL DEFAULT '',
  SecurityGroupID INT NOT NULL DEFAULT 0
);
CREATE TABLE IF NOT EXISTS UserPermissions (
  UserID VARCHAR(30) NOT NULL,
  Permission VARCHAR(30) NOT NULL,
  Value VARCHAR(50) NOT NULL DEFAULT '',
  PRIMARY KEY (UserID, Permission)
);
CREATE TABLE IF NOT EXISTS GroupPermissions (
  GroupID INT NOT NULL,
  Permission VARCHAR(30) NOT NULL,
  Value VARCHAR(50) NOT NULL DEFAULT '',
  PRIMARY KEY (GroupID, Permission)
);

-- System settings: option codes (q_GetSystemOptions RS0) and the system row (currency, closing flag).
CREATE TABLE IF NOT EXISTS SystemOptions (
  OptionCd VARCHAR(50) NOT NULL PRIMARY KEY,
  OptionValue VARCHAR(100) NOT NULL DEFAULT ''
);
CREATE TABLE IF NOT EXISTS SystemInfo (
  ID CHAR(2) NOT NULL PRIMARY KEY,
  CurrCode CHAR(3) NOT NULL DEFAULT 'USD',
  DoClosing BOOLEAN NOT NULL DEFAULT 0,
  OpenPeriodDt DATETIME NOT NULL DEFAULT '2000-01-01' -- first day of the open accounting period
);
-- Counters of q_GetNextSystemIDXP (TableNm DocID, PlasticLotNo, Dispatch, ReceivingWrk).
CREATE TABLE IF NOT EXISTS SystemID (
  TableNm VARCHAR(30) NOT NULL PRIMARY KEY,
  LastID INT NOT NULL DEFAULT 0
);
-- Audit trail written by LogEvent.
CREATE TABLE IF NOT EXISTS EventLog (
  EventID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  EventDt DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  UserID VARCHAR(30), NTUserName VARCHAR(60), Object VARCHAR(30), ObjectKey VARCHAR(30),
  EventType VARCHAR(30), Comment VARCHAR(1000), ObjStatus VARCHAR(20), Flag INT
);
-- Companies / departments (COID); CompanyNm is also checked for customer-specific names.
CREATE TABLE IF NOT EXISTS CompanyInfo (
  COID VARCHAR(10) NOT NULL PRIMARY KEY,
  CompanyNm VARCHAR(100) NOT NULL,
  CompanyDesc VARCHAR(100) NOT NULL
);

-- Counterparties (customers, suppliers, carriers, warehouses) and their addresses. A warehouse is a
-- counterparty plus an Address row with CpID '(INV)', Type = warehouse name, WarehouseID = its CpID.
CREATE TABLE IF NOT EXISTS Counterparty (
  CpID VARCHAR(20) NOT NULL PRIMARY KEY,
  CompanyNm VARCHAR(100) NOT NULL,
  Role CHAR(1) NOT NULL DEFAULT 'C',
  ActiveStatus CHAR(1) NOT NULL DEFAULT 'A',
  GLAcct VARCHAR(30), -- a carrier's freight GL account (q_eDock_CheckCarrierGL)
  COID VARCHAR(10),
  UserDefined1 VARCHAR(50) NOT NULL DEFAULT '' -- read as text with no NULL guard (Receiving.PrintLabel)
);
CREATE TABLE IF NOT EXISTS Address (
  CpID VARCHAR(20) NOT NULL,
  Type VARCHAR(100) NOT NULL,
  WarehouseID VARCHAR(20),
  WarehouseGroup VARCHAR(50),
  Address1 VARCHAR(100), City VARCHAR(50), State VARCHAR(20), Zip VARCHAR(20),
  PRIMARY KEY (CpID, Type)
);

-- Lists loaded at SetUp.
CREATE TABLE IF NOT EXISTS Grade (
  GradeID VARCHAR(20) NOT NULL PRIMARY KEY,
  Description VARCHAR(100) NOT NULL
);
CREATE TABLE IF NOT EXISTS UnitType (
  TypeID VARCHAR(20) NOT NULL PRIMARY KEY,
  UnitType VARCHAR(50) NOT NULL,
  TareWtUOM VARCHAR(5) NOT NULL DEFAULT 'LBS',
  TareWt DECIMAL(18,4) NOT NULL DEFAULT 0,
  PropertySet VARCHAR(20) NOT NULL DEFAULT ''
);
CREATE TABLE IF NOT EXISTS UnitTypeWarehouse (
  TypeID VARCHAR(20) NOT NULL,
  WarehouseID VARCHAR(20) NOT NULL,
  TareWt DECIMAL(18,4) NOT NULL DEFAULT 0,
  PRIMARY KEY (TypeID, WarehouseID)
);
CREATE TABLE IF NOT EXISTS ConvertingEquipment (EquipmentNm VARCHAR(50) NOT NULL PRIMARY KEY);
CREATE TABLE IF NOT EXISTS Colors (Color VARCHAR(30) NOT NULL PRIMARY KEY);
CREATE TABLE IF NOT EXISTS InvClass (InvClass VARCHAR(20) NOT NULL PRIMARY KEY, Description VARCHAR(100));
CREATE TABLE IF NOT EXISTS TradeType (TradeType VARCHAR(20) NOT NULL PRIMARY KEY, Description VARCHAR(100));
CREATE TABLE IF NOT EXISTS Drivers (DriverNm VARCHAR(50) NOT NULL PRIMARY KEY);
CREATE TABLE IF NOT EXISTS EquipmentType (EqType VARCHAR(30) NOT NULL PRIMARY KEY);
CREATE TABLE IF NOT EXISTS SheetSize (SheetSize VARCHAR(30) NOT NULL PRIMARY KEY);
CREATE TABLE IF NOT EXISTS `Condition` (`Condition` VARCHAR(30) NOT NULL PRIMARY KEY);
CREATE TABLE IF NOT EXISTS Finish (Finish VARCHAR(30) NOT NULL PRIMARY KEY);
CREATE TABLE IF NOT EXISTS Grain (Grain VARCHAR(30) NOT NULL PRIMARY KEY);
CREATE TABLE IF NOT EXISTS Trucks (TruckNo VARCHAR(20) NOT NULL PRIMARY KEY, WarehouseCpID VARCHAR(20));
CREATE TABLE IF NOT EXISTS Inventory_PhysicalJob (
  JobID VARCHAR(20) NOT NULL PRIMARY KEY,
  Date DATETIME NOT NULL,
  WarehouseLocation VARCHAR(50),
  Status VARCHAR(10) NOT NULL DEFAULT 'OPEN',
  WarehouseCPID VARCHAR(20)
);

-- Scales (q_GetScaleList; q_insertScaleSetting / q_UpdateScaleSetting write the same columns).
CREATE TABLE IF NOT EXISTS ScaleSetting (
  ScaleID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ScaleNm VARCHAR(100) NOT NULL, ScaleType VARCHAR(20), BaudRate VARCHAR(10), Parity VARCHAR(10),
  StopBits INT, DataBits INT, IPAddress VARCHAR(50), IPPort VARCHAR(10), StartChar VARCHAR(10),
  EndChar VARCHAR(10), ComPort VARCHAR(10), StringLength INT NOT NULL DEFAULT 0, WarehouseNm VARCHAR(100)
);

-- Pessimistic locks on tickets (ObjectNm BUYSELL / SCALETICKET); Object is the application.
CREATE TABLE IF NOT EXISTS SystemLocking (
  Object VARCHAR(20) NOT NULL DEFAULT 'EDOCK',
  ObjectNm VARCHAR(20) NOT NULL,
  ObjectID VARCHAR(30) NOT NULL,
  UserID VARCHAR(30) NOT NULL,
  LockDt DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  PRIMARY KEY (ObjectNm, ObjectID)
);

-- Worksheets (tickets), as far as the open-ticket list needs them. WksStatus 'W' = work in progress;
-- ShippingOK: 'S' scaled, 'A' started, 'R' completed, 'G' graded, '(' open.
CREATE TABLE IF NOT EXISTS BuySell (
  BuySellNo VARCHAR(20) NOT NULL PRIMARY KEY,
  OrderType VARCHAR(10) NOT NULL DEFAULT 'RECEIVING',
  OrderNo VARCHAR(30), CreateDt DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  CpID VARCHAR(20), ShipFromID VARCHAR(20), WarehouseID VARCHAR(20), COID VARCHAR(10),
  RefPONo VARCHAR(30), RefEquipNo VARCHAR(30), Comment VARCHAR(255), Notes VARCHAR(1000),
  WksStatus CHAR(1) NOT NULL DEFAULT 'W', ShippingOK CHAR(1) NOT NULL DEFAULT '(',
  EditStamp INT NOT NULL DEFAULT 1 -- the load stamp; each save checks it (q_GetTimeStamp) and moves it on
);

-- Shared by the per-tab files (schema/NN_*.sql): each of them adds the columns it uses with
-- ALTER TABLE ... ADD COLUMN IF NOT EXISTS. BuySell also gets NetWt here (q_UpdateBuySellBuckets).
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS NetWt DECIMAL(18,4) NOT NULL DEFAULT 0;
-- Worksheet lines: PWeight on receiving (purchase) lines, SWeight on shipping (sale) lines.
CREATE TABLE IF NOT EXISTS WksDetail (
  DetailID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  BuySellNo VARCHAR(20) NOT NULL,
  PWeight DECIMAL(18,4), SWeight DECIMAL(18,4),
  KEY (BuySellNo)
);
-- Inventory lots (a received item; shipped when picked onto a shipping ticket).
CREATE TABLE IF NOT EXISTS Inventory (
  LotNo VARCHAR(30) NOT NULL PRIMARY KEY
);

DELIMITER //

CREATE OR REPLACE PROCEDURE q_GetSystemOptions()
BEGIN
  SELECT OptionCd, OptionValue FROM SystemOptions;
  SELECT CurrCode, DoClosing FROM SystemInfo WHERE ID = '00';
END//

CREATE OR REPLACE PROCEDURE q_GetUserList()
BEGIN
  SELECT UserID, UserNm, Active FROM UserDef ORDER BY UserNm;
END//

CREATE OR REPLACE PROCEDURE q_GetCompanyInfo()
BEGIN
  SELECT COID, CompanyDesc, CompanyNm FROM CompanyInfo ORDER BY COID;
END//

CREATE OR REPLACE PROCEDURE q_GetCounterpartyList(p_Dept VARCHAR(10))
BEGIN
  SELECT CpID, CompanyNm, Role, ActiveStatus FROM Counterparty
  WHERE IFNULL(p_Dept, '') = '' OR IFNULL(COID, '') IN ('', p_Dept)
  ORDER BY CompanyNm;
END//

CREATE OR REPLACE PROCEDURE q_GetGradeList()
BEGIN
  SELECT Description, GradeID FROM Grade ORDER BY Description;
END//

CREATE OR REPLACE PROCEDURE q_GetUnitTypeList()
BEGIN
  SELECT TypeID, UnitType, TareWtUOM, TareWt, PropertySet FROM UnitType ORDER BY UnitType;
END//

CREATE OR REPLACE PROCEDURE q_eDock_GetUnitTypeListPR()
BEGIN
  SELECT u.TypeID, u.UnitType, u.TareWtUOM, w.TareWt, u.PropertySet, c.CompanyNm, w.WarehouseID
  FROM UnitTypeWarehouse w JOIN UnitType u ON u.TypeID = w.TypeID
  LEFT JOIN Counterparty c ON c.CpID = w.WarehouseID
  ORDER BY u.UnitType, c.CompanyNm;
END//

CREATE OR REPLACE PROCEDURE q_GetConvertingEquipment()
BEGIN
  SELECT EquipmentNm FROM ConvertingEquipment ORDER BY EquipmentNm;
END//

CREATE OR REPLACE PROCEDURE q_GetInvClassList()
BEGIN
  SELECT InvClass, Description FROM InvClass ORDER BY InvClass;
END//

CREATE OR REPLACE PROCEDURE q_GetTradeTypes()
BEGIN
  SELECT TradeType, Description FROM TradeType ORDER BY TradeType;
END//

-- p_ScaleID '0' = all scales; p_WarehouseNm '' = every warehouse (a scale with no warehouse shows everywhere).
CREATE OR REPLACE PROCEDURE q_GetScaleList(p_ScaleID VARCHAR(10), p_WarehouseNm VARCHAR(100))
BEGIN
  SELECT ScaleNm, ScaleType, BaudRate, Parity, StopBits, DataBits, IPAddress, IPPort, StartChar, EndChar,
         ScaleID, ComPort
  FROM ScaleSetting
  WHERE (IFNULL(p_ScaleID, '0') IN ('', '0') OR ScaleID = p_ScaleID)
    AND (IFNULL(p_WarehouseNm, '') = '' OR IFNULL(WarehouseNm, '') IN ('', p_WarehouseNm))
  ORDER BY ScaleNm;
END//

-- Warehouses: (WarehouseID, CompanyNm) for the "Warehouse" table of DSCommonInfo.
CREATE OR REPLACE PROCEDURE q_eDock_GetWarehouseList()
BEGIN
  SELECT a.WarehouseID, c.CompanyNm, a.WarehouseGroup
  FROM Address a JOIN Counterparty c ON c.CpID = a.WarehouseID
  WHERE a.CpID = '(INV)' ORDER BY c.CompanyNm;
END//

CREATE OR REPLACE PROCEDURE q_GetWarehouseGroups()
BEGIN
  SELECT DISTINCT WarehouseGroup FROM Address
  WHERE CpID = '(INV)' AND IFNULL(WarehouseGroup, '') <> '' ORDER BY WarehouseGroup;
END//

-- Warehouse pick lists: [0] name, [1] id, [2] status ('I' = inactive, left out by the caller).
CREATE OR REPLACE PROCEDURE q_eDock_GetWarehouses(p_Group VARCHAR(50), p_Dept VARCHAR(10))
BEGIN
  SELECT a.Type AS CompanyNm, a.WarehouseID, c.ActiveStatus, a.WarehouseGroup
  FROM Address a LEFT JOIN Counterparty c ON c.CpID = a.WarehouseID
  WHERE a.CpID = '(INV)'
    AND (IFNULL(p_Group, '') IN ('', 'ALL') OR a.WarehouseGroup = p_Group)
    AND (IFNULL(p_Dept, '') = '' OR IFNULL(c.COID, '') IN ('', p_Dept))
  ORDER BY a.Type;
END//

CREATE OR REPLACE PROCEDURE q_GetWarehouseList()
BEGIN
  CALL q_eDock_GetWarehouses(NULL, NULL);
END//

CREATE OR REPLACE PROCEDURE q_GetWarehouseLockList(p_Dept VARCHAR(10))
BEGIN
  CALL q_eDock_GetWarehouses(NULL, p_Dept);
END//

-- Open tickets for the Open tab. p_QueryBegin holds the wanted status words (Open, Scaled, Started,
-- Completed, Graded); p_Type is '', 'Receiving', 'Shipping' or 'None'; empty dates mean no date limit.
-- Read by ordinal: 5 is the Equipment# (Truck No in bulk mode) column, 7 the type, 8 the reference.
CREATE OR REPLACE PROCEDURE q_eDock_GetLoads(p_QueryBegin VARCHAR(100), p_FromDate VARCHAR(30), p_ToDate VARCHAR(30),
  p_Type VARCHAR(20), p_Warehouse VARCHAR(100), p_Recycling INT, p_DirectInv INT, p_OrderNo VARCHAR(30))
BEGIN
  SELECT * FROM (
    SELECT b.BuySellNo AS LoadNo, b.CreateDt AS CreateDate, b.CpID AS ShipFromID, c.CompanyNm AS ShipFromCo,
           a.City AS FromCity, IFNULL(b.RefEquipNo, '') AS EquipNo, b.OrderNo, b.OrderType,
           IFNULL(b.RefPONo, '') AS Reference, IFNULL(b.RefEquipNo, '') AS Juris, IFNULL(b.OrderNo, '') AS LoadDesc,
           eDock_TicketImageCount(b.BuySellNo) AS Images, -- photos of the ticket (19_photos.sql)
           CASE b.ShippingOK WHEN 'S' THEN 'Scaled' WHEN 'A' THEN 'Started' WHEN 'R' THEN 'Completed'
                             WHEN 'G' THEN 'Graded' ELSE 'Open' END AS Status
    FROM BuySell b
    LEFT JOIN Counterparty c ON c.CpID = b.CpID
    LEFT JOIN Address a ON a.CpID = b.CpID AND a.Type = 'MAIN'
    LEFT JOIN Address w ON w.CpID = '(INV)' AND w.WarehouseID = b.WarehouseID
    WHERE b.WksStatus = 'W'
      AND (IFNULL(p_Type, '') = '' OR b.OrderType = p_Type)
      AND (IFNULL(p_Warehouse, '') = '' OR w.Type = p_Warehouse)
      AND (IFNULL(p_FromDate, '') = '' OR b.CreateDt >= p_FromDate)
      AND (IFNULL(p_ToDate, '') = '' OR b.CreateDt < DATE_ADD(p_ToDate, INTERVAL 1 DAY))
      AND (IFNULL(p_OrderNo, '') = '' OR b.OrderNo = p_OrderNo)
      AND NOT (p_Recycling = 1 AND b.OrderType = 'RECEIVING') -- bulk mode: receiving rows are plant receiving tickets
    UNION ALL -- bulk mode: open plant receiving tickets (14_plant_receiving.sql), opened by their ticket number
    SELECT p.ScaleTicketNo, p.ReceiveDtTm, p.CpID, c.CompanyNm, a.City, IFNULL(p.TruckNo, ''), p.PONumber, 'RECEIVING',
           IFNULL(p.RefNo, ''), IFNULL(p.EquipmentNo, ''), IFNULL(p.PONumber, ''), eDock_TicketImageCount(p.ScaleTicketNo),
           CASE p.Status WHEN 'COMPLETED' THEN 'Completed' WHEN 'GRADED' THEN 'Graded' ELSE 'Open' END
    FROM PlantRcvTicket p
    LEFT JOIN Counterparty c ON c.CpID = p.CpID
    LEFT JOIN Address a ON a.CpID = p.CpID AND a.Type = p.CpLocation
    WHERE p_Recycling = 1 AND p.Status <> 'POSTED'
      AND IFNULL(p_Type, '') IN ('', 'RECEIVING')
      AND (IFNULL(p_Warehouse, '') = '' OR p.WarehouseNm = p_Warehouse)
      AND (IFNULL(p_FromDate, '') = '' OR p.ReceiveDtTm >= p_FromDate)
      AND (IFNULL(p_ToDate, '') = '' OR p.ReceiveDtTm < DATE_ADD(p_ToDate, INTERVAL 1 DAY))
      AND (IFNULL(p_OrderNo, '') = '' OR p.PONumber = p_OrderNo)
  ) t
  WHERE INSTR(IFNULL(p_QueryBegin, ''), Status) > 0
  ORDER BY LoadNo;
END//

-- Locks: release one ticket lock, or all locks of a user.
CREATE OR REPLACE PROCEDURE q_ReleaseObject(p_ObjectNm VARCHAR(20), p_ObjectID VARCHAR(30))
BEGIN
  DELETE FROM SystemLocking WHERE ObjectNm = p_ObjectNm AND ObjectID = p_ObjectID;
END//

-- Lock state of a ticket: ('1', holder) when it is free or the caller's own, else ('0', holder).
CREATE OR REPLACE PROCEDURE q_CheckObjectOpen(p_ObjectNm VARCHAR(20), p_ObjectID VARCHAR(30))
BEGIN
  IF EXISTS (SELECT 1 FROM SystemLocking WHERE ObjectNm = p_ObjectNm AND ObjectID = p_ObjectID) THEN
    SELECT '0' AS LockFlag, UserID AS LockedBy FROM SystemLocking WHERE ObjectNm = p_ObjectNm AND ObjectID = p_ObjectID;
  ELSE
    SELECT '1' AS LockFlag, '' AS LockedBy;
  END IF;
END//

-- Takes the lock for p_UserID unless another user holds it: ('1', p_UserID) granted, ('0', holder) refused.
CREATE OR REPLACE PROCEDURE q_RequestWritableObject(p_ObjectNm VARCHAR(20), p_ObjectID VARCHAR(30), p_UserID VARCHAR(30))
BEGIN
  INSERT IGNORE INTO SystemLocking (Object, ObjectNm, ObjectID, UserID) VALUES ('EDOCK', p_ObjectNm, p_ObjectID, p_UserID);
  SELECT IF(UserID = p_UserID, '1', '0') AS LockFlag, UserID AS LockedBy
  FROM SystemLocking WHERE ObjectNm = p_ObjectNm AND ObjectID = p_ObjectID;
END//

CREATE OR REPLACE PROCEDURE q_ClearUserLocks(p_UserID VARCHAR(30))
BEGIN
  DELETE FROM SystemLocking WHERE UserID = p_UserID;
END//

-- Counters: each call gives the next number of p_TableNm.
CREATE OR REPLACE PROCEDURE q_GetNextSystemIDXP(p_TableNm VARCHAR(30), OUT p_ReturnID VARCHAR(15))
BEGIN
  INSERT INTO SystemID (TableNm, LastID) VALUES (p_TableNm, 1) ON DUPLICATE KEY UPDATE LastID = LastID + 1;
  SELECT LastID INTO p_ReturnID FROM SystemID WHERE TableNm = p_TableNm;
END//

CREATE OR REPLACE PROCEDURE LogEvent(p_UserID VARCHAR(30), p_NTUserName VARCHAR(60), p_Object VARCHAR(30), p_ID VARCHAR(30),
  p_EventType VARCHAR(30), p_Comment VARCHAR(1000), p_ObjStatus VARCHAR(20), p_Flag INT)
BEGIN
  INSERT INTO EventLog (UserID, NTUserName, Object, ObjectKey, EventType, Comment, ObjStatus, Flag)
  VALUES (p_UserID, p_NTUserName, p_Object, p_ID, p_EventType, p_Comment, p_ObjStatus, p_Flag);
END//

-- Worksheet edit stamp and status, checked before a save.
CREATE OR REPLACE PROCEDURE q_GetTimeStamp(p_BuySellNo VARCHAR(20), OUT p_EditStamp INT)
BEGIN
  SELECT EditStamp INTO p_EditStamp FROM BuySell WHERE BuySellNo = p_BuySellNo;
  SET p_EditStamp = IFNULL(p_EditStamp, 0);
END//

CREATE OR REPLACE PROCEDURE q_GetWksStatus(p_BuySellNo VARCHAR(20))
BEGIN
  SELECT WksStatus FROM BuySell WHERE BuySellNo = p_BuySellNo;
END//

-- The ticket's totals follow its lines: net weight of the receiving or shipping lines; the edit stamp moves on.
CREATE OR REPLACE PROCEDURE q_UpdateBuySellBuckets(p_BuySellNo VARCHAR(20))
BEGIN
  UPDATE BuySell b SET NetWt = (SELECT IFNULL(SUM(IF(b.OrderType = 'SHIPPING', d.SWeight, d.PWeight)), 0)
                                FROM WksDetail d WHERE d.BuySellNo = b.BuySellNo), EditStamp = EditStamp + 1
  WHERE b.BuySellNo = p_BuySellNo;
END//

-- First day of the open accounting period: dates before it are closed.
CREATE OR REPLACE PROCEDURE q_GetOpenPeriod()
BEGIN
  SELECT OpenPeriodDt FROM SystemInfo WHERE ID = '00';
END//

-- A carrier chosen for a ticket must have a freight GL account: (1, message) refuses the save.
CREATE OR REPLACE PROCEDURE q_eDock_CheckCarrierGL(p_BuySellNo VARCHAR(20), p_CarrierID VARCHAR(20))
BEGIN
  SELECT IF(IFNULL(GLAcct, '') = '', 1, 0) AS Flag,
         IF(IFNULL(GLAcct, '') = '', CONCAT('Carrier ', CompanyNm, ' has no freight GL account.'), '') AS Msg
  FROM Counterparty WHERE CpID = p_CarrierID;
END//

DELIMITER ;
