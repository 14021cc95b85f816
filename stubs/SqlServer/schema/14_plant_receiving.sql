-- Plant receiving (bulk mode): scale tickets and their lines, dispatch jobs, routes and
-- stops, purchase contracts with price lists, their procedures, and seed tickets 1400-1499.
USE eDock;

-- A plant receiving (scale) ticket: the header q_ReceivingSave writes and q_ReceivingGet reads.
-- Status OPEN / COMPLETED / GRADED / POSTED; ScaleTicketType '1' dispatch (one supplier) or 'M' route.
-- EditStamp is the ticket's edit stamp (q_ReceivingGet.lastedit, q_GetReceivingTimeStamp).
CREATE TABLE IF NOT EXISTS PlantRcvTicket (
  ScaleTicketNo INT NOT NULL PRIMARY KEY,
  ScaleTicketType VARCHAR(2) NOT NULL DEFAULT '1',
  Status VARCHAR(20) NOT NULL DEFAULT 'OPEN',
  COID VARCHAR(10), TradeType VARCHAR(20),
  ReceiveDtTm DATETIME NOT NULL, PostDt DATETIME NULL,
  UserID VARCHAR(30), CpID VARCHAR(20), CpLocation VARCHAR(100), PONumber VARCHAR(30),
  RouteID BIGINT NOT NULL DEFAULT 0, BreakdownType VARCHAR(20), DispatchJobNo BIGINT NOT NULL DEFAULT 0,
  CarrierID VARCHAR(20), FreightChg DECIMAL(18,2) NOT NULL DEFAULT 0, FreightGLAcct VARCHAR(30), CurrID CHAR(3),
  EquipmentType VARCHAR(30), EquipmentNo VARCHAR(30), TruckNo VARCHAR(20), Driver VARCHAR(50),
  WarehouseNm VARCHAR(100),
  TareWt INT NOT NULL DEFAULT 0, TareWtDtTm DATETIME NULL, TareWtAdj INT NOT NULL DEFAULT 0,
  GrossWt INT NOT NULL DEFAULT 0, GrossWtDtTm DATETIME NULL, NetWt INT NOT NULL DEFAULT 0, WeightUOM VARCHAR(5),
  Notes VARCHAR(2000), ScaleTicketNotes VARCHAR(2000), RefNo VARCHAR(50),
  BuySellNo VARCHAR(20), ManualContract BOOLEAN NOT NULL DEFAULT 0,
  RcvIsManualGross BOOLEAN NOT NULL DEFAULT 0, RcvIsManualTare BOOLEAN NOT NULL DEFAULT 0,
  SupplierPaid BOOLEAN NOT NULL DEFAULT 0, FreightPaid BOOLEAN NOT NULL DEFAULT 0,
  CreateDt DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  EditStamp INT NOT NULL DEFAULT 1
);
-- Its lines (one per grade), and the staging rows q_ReceivingStage writes under one session id
-- before q_ReceivingSave replaces the ticket's lines with them. BuySellNo is the line's purchase
-- worksheet (one per supplier and location), BinTicketID the line's bin ticket.
CREATE TABLE IF NOT EXISTS PlantRcvLine (
  DetailID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ScaleTicketNo INT NOT NULL, SeqNo INT NOT NULL,
  BuySellNo VARCHAR(20), AllocType INT NOT NULL DEFAULT 0, CpID VARCHAR(20), Location VARCHAR(100),
  Price DOUBLE NOT NULL DEFAULT 0, PriceUOM VARCHAR(5), Amount DOUBLE NOT NULL DEFAULT 0,
  PONumber VARCHAR(30), POID DOUBLE NOT NULL DEFAULT 0, Units INT NOT NULL DEFAULT 0, UnitType VARCHAR(20),
  UnitTare INT NOT NULL DEFAULT 0, GradeID VARCHAR(20), GradeDesc VARCHAR(100), Weight INT NOT NULL DEFAULT 0,
  TareWtAdj INT NOT NULL DEFAULT 0, TareWtAdjPrice DOUBLE NOT NULL DEFAULT 0, TareWtAmt DOUBLE NOT NULL DEFAULT 0,
  GLAcctNo VARCHAR(30), UseAvgBaleWt INT NOT NULL DEFAULT 0, AdjDescription VARCHAR(100), AdjNotes VARCHAR(2000),
  AdjUnits INT NOT NULL DEFAULT 0, AdjUnitType VARCHAR(20), UserID VARCHAR(30),
  SoldAsGrade01 VARCHAR(20), SoldAsGradePrct01 DOUBLE, SoldAsGrade02 VARCHAR(20), SoldAsGradePrct02 DOUBLE,
  SoldAsGrade03 VARCHAR(20), SoldAsGradePrct03 DOUBLE,
  TareWtAdj2 INT NOT NULL DEFAULT 0, UnitTare2 INT NOT NULL DEFAULT 0, AdjUnits2 INT NOT NULL DEFAULT 0,
  AdjUnitType2 VARCHAR(20), CalcGradeID VARCHAR(20), CalcUnitType VARCHAR(20),
  IsPerEachCnv BOOLEAN NOT NULL DEFAULT 0, PerEachCnvPrice DOUBLE NOT NULL DEFAULT 0,
  BinTicketID INT NOT NULL DEFAULT 0,
  KEY (ScaleTicketNo)
);
CREATE TABLE IF NOT EXISTS PlantRcvStage LIKE PlantRcvLine;
ALTER TABLE PlantRcvStage ADD COLUMN IF NOT EXISTS SessionID INT NOT NULL DEFAULT 0;
-- Bin tickets of route lines (q_BinTicket_Delete removes one).
CREATE TABLE IF NOT EXISTS PlantBinTicket (
  BinTicketID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ScaleTicketNo INT NOT NULL, BuySellNo VARCHAR(20)
);

-- Dispatch jobs (a pickup at one supplier) and routes (a truck's run over several stops); each is
-- linked to at most one scale ticket (AssignedScaleTicketNo, 0 = free).
CREATE TABLE IF NOT EXISTS DispatchJob (
  JobNo BIGINT NOT NULL PRIMARY KEY,
  CarrierID VARCHAR(20), Qty DOUBLE NOT NULL DEFAULT 0, COID VARCHAR(10), CpID VARCHAR(20),
  TransDt DATETIME, PPO_ID VARCHAR(20), JobDt DATETIME, Status VARCHAR(20) NOT NULL DEFAULT 'OPEN',
  GradeID VARCHAR(20), DriverID VARCHAR(50), EquipType VARCHAR(30), Equipment VARCHAR(30), EquipNo VARCHAR(30),
  PackageType VARCHAR(20), LocationID VARCHAR(100), DatasheetPath VARCHAR(200), TruckNo VARCHAR(20),
  OrigRqstRef VARCHAR(50), SoNo VARCHAR(30), PackageID VARCHAR(20), Notes VARCHAR(200), DueDt DATETIME,
  AssignedScaleTicketNo INT NOT NULL DEFAULT 0
);
CREATE TABLE IF NOT EXISTS DispatchRoute (
  RouteID BIGINT NOT NULL PRIMARY KEY,
  RouteNm VARCHAR(50), RouteDt DATETIME, Status VARCHAR(20) NOT NULL DEFAULT 'OPEN', COID VARCHAR(10),
  CarrierID VARCHAR(20), TruckNo VARCHAR(20), Driver VARCHAR(50), FreightChg DECIMAL(18,2) NOT NULL DEFAULT 0,
  AssignedScaleTicketNo INT NOT NULL DEFAULT 0
);
CREATE TABLE IF NOT EXISTS DispatchRouteStop (
  RouteID BIGINT NOT NULL, StopNo INT NOT NULL,
  CpID VARCHAR(20) NOT NULL, AddressType VARCHAR(100), POType VARCHAR(30), Notes VARCHAR(200),
  PRIMARY KEY (RouteID, StopNo)
);

-- Purchase contracts (12_receiving.sql's PurchaseContract / PurchaseContractGrade, shared): a plant
-- contract also names the supplier's location, department, validity dates, contract number and
-- currency; its grade rows are its price list (PO_ID the PPO_ID the code reads).
CREATE TABLE IF NOT EXISTS PurchaseContract (PONumber VARCHAR(30) NOT NULL PRIMARY KEY, VendorID VARCHAR(20), PODesc VARCHAR(100));
ALTER TABLE PurchaseContract ADD COLUMN IF NOT EXISTS ContractNo VARCHAR(30), ADD COLUMN IF NOT EXISTS AddressType VARCHAR(100),
  ADD COLUMN IF NOT EXISTS COID VARCHAR(10), ADD COLUMN IF NOT EXISTS StartDt DATETIME NULL, ADD COLUMN IF NOT EXISTS EndDt DATETIME NULL,
  ADD COLUMN IF NOT EXISTS ContractCurrency CHAR(3) NOT NULL DEFAULT '';
CREATE TABLE IF NOT EXISTS PurchaseContractGrade (PO_ID INT NOT NULL PRIMARY KEY, PONumber VARCHAR(30) NOT NULL, GradeID VARCHAR(20) NOT NULL, KEY (PONumber));
ALTER TABLE PurchaseContractGrade ADD COLUMN IF NOT EXISTS UnitType VARCHAR(20), ADD COLUMN IF NOT EXISTS Price DECIMAL(18,6),
  ADD COLUMN IF NOT EXISTS PriceUOM VARCHAR(5);

-- Shared tables: the worksheet a ticket writes (its invoice date decides a closed period), the
-- paid flags, and a counterparty's default expense account.
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS InvoiceDt DATETIME NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS Approved BOOLEAN NOT NULL DEFAULT 0;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS invoiced BOOLEAN NOT NULL DEFAULT 0;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS ScaleTicketNo INT NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS PaidDt DATETIME NULL;
CREATE TABLE IF NOT EXISTS WksDetailSoldAs (BuySellNo VARCHAR(20) NOT NULL, GradeID VARCHAR(20), Prct DOUBLE, KEY (BuySellNo));
CREATE TABLE IF NOT EXISTS WksGLAcctDist (DistID INT NOT NULL AUTO_INCREMENT PRIMARY KEY, BuySellNo VARCHAR(20) NOT NULL, KEY (BuySellNo));

-- Trucks and trailers by equipment type (Fill_EquipNo).
CREATE TABLE IF NOT EXISTS EquipmentNo (EqType VARCHAR(30) NOT NULL, EqNum VARCHAR(30) NOT NULL, PRIMARY KEY (EqType, EqNum));
ALTER TABLE EquipmentNo ADD COLUMN IF NOT EXISTS WarehouseCpID VARCHAR(20);

DELIMITER //

-- The ticket header (RS0) and its lines (RS1), by column name.
CREATE OR REPLACE PROCEDURE q_ReceivingGet(p_ScaleTicketID VARCHAR(20))
BEGIN
  SELECT t.Status, t.ReceiveDtTm, t.CpID, t.CpLocation, t.COID, t.UserID, t.CarrierID, t.EquipmentNo, t.EquipmentType,
         t.EditStamp AS lastedit, t.TareWt, t.GrossWt, t.NetWt, t.PONumber, t.GrossWtDtTm, t.TareWtDtTm, t.RefNo,
         t.TradeType, t.Driver, t.BreakdownType, t.RouteID, t.DispatchJobNo, t.FreightChg, t.Notes, t.ScaleTicketNotes,
         b.InvoiceDt AS GradeDt, t.ManualContract, t.RcvIsManualGross, t.RcvIsManualTare, t.TruckNo,
         t.ScaleTicketType, t.BuySellNo
  FROM PlantRcvTicket t LEFT JOIN BuySell b ON b.BuySellNo = t.BuySellNo
  WHERE t.ScaleTicketNo = p_ScaleTicketID;
  SELECT l.UserID, c.CompanyNm AS AccountNm, l.CpID AS AccountID, l.Location AS AccountLocation,
         IFNULL(g.Description, l.GradeID) AS GradeNm, l.GradeDesc AS GradeAltDesc, l.PONumber, l.POID AS PODetailID,
         l.DetailID, l.GradeID, l.Weight AS PWeight, t.WeightUOM AS PWeightUOM, l.BuySellNo, l.AllocType,
         l.Units, l.UnitType, l.UnitTare AS TarePer, l.TareWtAdj AS AdjWt, l.AdjDescription, l.UseAvgBaleWt,
         l.Price, l.PriceUOM, l.AdjUnits, l.AdjUnitType, l.SoldAsGrade01 AS SoldAsPackage, l.TareWtAdj2 AS AdjWt2,
         l.AdjUnits2, l.AdjUnitType2, l.UnitTare2 AS TarePer2, l.BinTicketID, l.CalcGradeID, l.CalcUnitType,
         l.IsPerEachCnv, l.PerEachCnvPrice, l.Amount AS PAmount
  FROM PlantRcvLine l JOIN PlantRcvTicket t ON t.ScaleTicketNo = l.ScaleTicketNo
  LEFT JOIN Counterparty c ON c.CpID = l.CpID LEFT JOIN Grade g ON g.GradeID = l.GradeID
  WHERE l.ScaleTicketNo = p_ScaleTicketID
  ORDER BY l.SeqNo;
END//

CREATE OR REPLACE PROCEDURE q_GetReceivingTimeStamp(p_ScaleTicketNo VARCHAR(20), OUT p_EditStamp INT)
BEGIN
  SELECT EditStamp INTO p_EditStamp FROM PlantRcvTicket WHERE ScaleTicketNo = p_ScaleTicketNo;
  SET p_EditStamp = IFNULL(p_EditStamp, 0);
END//

-- One line of the ticket being saved, kept under the save's session id.
CREATE OR REPLACE PROCEDURE q_ReceivingStage(p_SessionID INT, p_SeqNo INT, p_BuySellNo VARCHAR(20), p_ItemAllocType INT,
  p_ItemCpID VARCHAR(20), p_ItemLocation VARCHAR(100), p_ItemPrice DOUBLE, p_ItemPriceUOM VARCHAR(5), p_ItemAmount DOUBLE,
  p_ItemPONumber VARCHAR(30), p_ItemPOID DOUBLE, p_ItemUnits INT, p_ItemUnitType VARCHAR(20), p_ItemUnitTare INT,
  p_ItemGradeID VARCHAR(20), p_ItemGradeDesc VARCHAR(100), p_ItemWeight INT, p_ItemTareWtAdj INT,
  p_ItemTareWtAdjPrice DOUBLE, p_ItemTareWtAdjPriceUOM VARCHAR(5), p_ItemTareWtAmt DOUBLE, p_ItemGLAcctNo VARCHAR(30),
  p_ItemDetailID INT, p_UseAvgBaleWt INT, p_ItemAdjDescription VARCHAR(100), p_AdjNotes VARCHAR(2000),
  p_ItemAdjUnits INT, p_ItemAdjUnitType VARCHAR(20), p_ItemCRVPrice DOUBLE, p_ItemCRVPriceUOM VARCHAR(5),
  p_ItemCRVWt DOUBLE, p_ItemCRVWtUOM VARCHAR(5), p_ItemCRVRefundAmt DOUBLE, p_ItemCRVProcFeePrc DOUBLE,
  p_ItemCRVProcFeeUOM VARCHAR(5), p_ItemCRVProcFeeAmt DOUBLE, p_ItemCRVUseRefundQty DOUBLE, p_ItemCRVAdminFeeAmt DOUBLE,
  p_UserID VARCHAR(30), p_SoldAsGrade01 VARCHAR(20), p_SoldAsGradePrct01 DOUBLE, p_SoldAsGrade02 VARCHAR(20),
  p_SoldAsGradePrct02 DOUBLE, p_SoldAsGrade03 VARCHAR(20), p_SoldAsGradePrct03 DOUBLE, p_ItemTareWtAdj2 INT,
  p_ItemUnitTare2 INT, p_ItemAdjUnits2 INT, p_ItemAdjUnitType2 VARCHAR(20), p_ItemCalcGradeID VARCHAR(20),
  p_ItemCalcUnitType VARCHAR(20), p_IsPerEachCnv INT, p_PerEachCnvPrice DOUBLE)
BEGIN
  INSERT INTO PlantRcvStage (SessionID, ScaleTicketNo, SeqNo, BuySellNo, AllocType, CpID, Location, Price, PriceUOM,
    Amount, PONumber, POID, Units, UnitType, UnitTare, GradeID, GradeDesc, Weight, TareWtAdj, TareWtAdjPrice, TareWtAmt,
    GLAcctNo, UseAvgBaleWt, AdjDescription, AdjNotes, AdjUnits, AdjUnitType, UserID, SoldAsGrade01, SoldAsGradePrct01,
    SoldAsGrade02, SoldAsGradePrct02, SoldAsGrade03, SoldAsGradePrct03, TareWtAdj2, UnitTare2, AdjUnits2, AdjUnitType2,
    CalcGradeID, CalcUnitType, IsPerEachCnv, PerEachCnvPrice)
  VALUES (p_SessionID, 0, p_SeqNo, IFNULL(p_BuySellNo, ''), IFNULL(p_ItemAllocType, 0), p_ItemCpID, p_ItemLocation,
    IFNULL(p_ItemPrice, 0), p_ItemPriceUOM, IFNULL(p_ItemAmount, 0), p_ItemPONumber, IFNULL(p_ItemPOID, 0),
    IFNULL(p_ItemUnits, 0), p_ItemUnitType, IFNULL(p_ItemUnitTare, 0), p_ItemGradeID, p_ItemGradeDesc,
    IFNULL(p_ItemWeight, 0), IFNULL(p_ItemTareWtAdj, 0), IFNULL(p_ItemTareWtAdjPrice, 0), IFNULL(p_ItemTareWtAmt, 0),
    p_ItemGLAcctNo, IFNULL(p_UseAvgBaleWt, 0), p_ItemAdjDescription, p_AdjNotes, IFNULL(p_ItemAdjUnits, 0),
    p_ItemAdjUnitType, p_UserID, p_SoldAsGrade01, p_SoldAsGradePrct01, p_SoldAsGrade02, p_SoldAsGradePrct02,
    p_SoldAsGrade03, p_SoldAsGradePrct03, IFNULL(p_ItemTareWtAdj2, 0), IFNULL(p_ItemUnitTare2, 0),
    IFNULL(p_ItemAdjUnits2, 0), p_ItemAdjUnitType2, p_ItemCalcGradeID, p_ItemCalcUnitType, IFNULL(p_IsPerEachCnv, 0),
    IFNULL(p_PerEachCnvPrice, 0));
END//

-- Saves the ticket: header, its purchase worksheet(s) in BuySell, the staged lines, the dispatch
-- job or route link. A new ticket (p_ScaleTicketNo 0) keeps the number the panel showed
-- (p_PreScaleTicketNo) when it is free. A ticket loaded in a closed period, or one paid meanwhile,
-- is refused. p_ReturnID gives the ticket number.
CREATE OR REPLACE PROCEDURE q_ReceivingSave(p_SessionID INT, p_ScaleTicketNo VARCHAR(20), p_ScaleTicketType VARCHAR(2),
  p_COID VARCHAR(10), p_TradeType VARCHAR(20), p_ReceiveDtTm DATETIME, p_PostDt VARCHAR(30), p_Status VARCHAR(20),
  p_UserID VARCHAR(30), p_CpID VARCHAR(20), p_CpLocation VARCHAR(100), p_PONumber VARCHAR(30), p_RouteID BIGINT,
  p_BreakDownType VARCHAR(20), p_DispatchJobNo BIGINT, p_FreightCPID VARCHAR(20), p_FreightChg DOUBLE,
  p_FreightGLAcct VARCHAR(30), p_CurrID VARCHAR(3), p_EquipmentType VARCHAR(30), p_EquipmentNo VARCHAR(30),
  p_TruckNo VARCHAR(20), p_Driver VARCHAR(50), p_WarehouseNm VARCHAR(100), p_TareWt INT, p_TareWtDtTm DATETIME,
  p_TareWtAdj INT, p_GrossWt INT, p_GrossWtDtTm DATETIME, p_NetWt INT, p_WeightUOM VARCHAR(5), p_Notes VARCHAR(2000),
  p_ScaleTicketNotes VARCHAR(2000), p_CRV_DR6 VARCHAR(30), p_CRV_DR6Count BIGINT, p_SingleStopBuySellno VARCHAR(20),
  p_TranRecordCnt INT, p_IsFreightPaid BOOLEAN, p_IsSupplierPaid BOOLEAN, p_IsClosedPeriod BOOLEAN, p_TotalUnitCnt INT,
  p_RefNo VARCHAR(50), p_EquipmentIn VARCHAR(30), p_EquipmentOut VARCHAR(30), p_OldDispatchJobNo BIGINT,
  p_CertType VARCHAR(20), p_CRVGLAcct VARCHAR(30), p_CRVGLAcctNm VARCHAR(60), p_WksPrefix VARCHAR(10),
  p_IsGradeSoldAsAlloc BOOLEAN, p_ManualContract BOOLEAN, p_PreScaleTicketNo VARCHAR(20), p_isManualGross BOOLEAN,
  p_isManualTare BOOLEAN, p_ClientName VARCHAR(10), OUT p_ReturnID INT)
BEGIN
  DECLARE v_No INT DEFAULT CAST(IFNULL(NULLIF(p_ScaleTicketNo, ''), '0') AS SIGNED);
  DECLARE v_BS VARCHAR(20);
  IF IFNULL(p_IsClosedPeriod, 0) = 1 THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Receiving tickets in closed periods cannot be changed.';
  END IF;
  IF v_No <> 0 AND EXISTS (SELECT 1 FROM PlantRcvTicket WHERE ScaleTicketNo = v_No
       AND ((SupplierPaid = 1 AND IFNULL(p_IsSupplierPaid, 0) = 0) OR (FreightPaid = 1 AND IFNULL(p_IsFreightPaid, 0) = 0))) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'The ticket has been paid since it was opened.';
  END IF;
  IF v_No = 0 THEN
    SET v_No = CAST(IFNULL(NULLIF(p_PreScaleTicketNo, ''), '0') AS SIGNED);
    IF v_No = 0 OR EXISTS (SELECT 1 FROM PlantRcvTicket WHERE ScaleTicketNo = v_No) THEN
      CALL q_GetNextSystemIDXP('Dispatch', v_BS);
      SET v_No = CAST(v_BS AS SIGNED);
    END IF;
  END IF;

  -- The ticket's own worksheet: the single-stop one it had, else PR<ticket>.
  SET v_BS = IFNULL(NULLIF(p_SingleStopBuySellno, ''), (SELECT BuySellNo FROM PlantRcvTicket WHERE ScaleTicketNo = v_No));
  IF IFNULL(v_BS, '') = '' THEN SET v_BS = CONCAT('PR', v_No); END IF;

  INSERT INTO PlantRcvTicket (ScaleTicketNo, ReceiveDtTm) VALUES (v_No, IFNULL(p_ReceiveDtTm, NOW()))
    ON DUPLICATE KEY UPDATE EditStamp = EditStamp + 1;
  UPDATE PlantRcvTicket SET ScaleTicketType = IFNULL(NULLIF(p_ScaleTicketType, ''), '1'),
    Status = IFNULL(NULLIF(p_Status, ''), 'OPEN'), COID = p_COID, TradeType = p_TradeType,
    ReceiveDtTm = IFNULL(p_ReceiveDtTm, ReceiveDtTm), PostDt = NULLIF(p_PostDt, ''), UserID = IFNULL(NULLIF(p_UserID, ''), UserID),
    CpID = p_CpID, CpLocation = p_CpLocation, PONumber = p_PONumber, RouteID = IFNULL(p_RouteID, 0),
    BreakdownType = p_BreakDownType, DispatchJobNo = IFNULL(p_DispatchJobNo, 0), CarrierID = NULLIF(p_FreightCPID, ''),
    FreightChg = IFNULL(p_FreightChg, 0), FreightGLAcct = p_FreightGLAcct, CurrID = p_CurrID,
    EquipmentType = p_EquipmentType, EquipmentNo = p_EquipmentNo, TruckNo = p_TruckNo, Driver = p_Driver,
    WarehouseNm = p_WarehouseNm, TareWt = IFNULL(p_TareWt, 0), TareWtDtTm = p_TareWtDtTm, TareWtAdj = IFNULL(p_TareWtAdj, 0),
    GrossWt = IFNULL(p_GrossWt, 0), GrossWtDtTm = p_GrossWtDtTm, NetWt = IFNULL(p_NetWt, 0), WeightUOM = p_WeightUOM,
    Notes = p_Notes, ScaleTicketNotes = p_ScaleTicketNotes, RefNo = p_RefNo,
    BuySellNo = IF(IFNULL(NULLIF(p_ScaleTicketType, ''), '1') = '1', v_BS, BuySellNo),
    ManualContract = IFNULL(p_ManualContract, 0), RcvIsManualGross = IFNULL(p_isManualGross, 0),
    RcvIsManualTare = IFNULL(p_isManualTare, 0)
  WHERE ScaleTicketNo = v_No;

  -- Lines: a dispatch ticket's lines all go on its worksheet; a route ticket's lines without one
  -- get a worksheet per supplier and location (PR<ticket>-<n>).
  UPDATE PlantRcvStage SET ScaleTicketNo = v_No WHERE SessionID = p_SessionID;
  IF IFNULL(NULLIF(p_ScaleTicketType, ''), '1') = '1' THEN
    UPDATE PlantRcvStage SET BuySellNo = v_BS, CpID = p_CpID, Location = p_CpLocation WHERE SessionID = p_SessionID;
  ELSE
    UPDATE PlantRcvStage s
      JOIN (SELECT CpID, Location, CONCAT('PR', v_No, '-', ROW_NUMBER() OVER (ORDER BY MIN(SeqNo))) AS NewBS
            FROM PlantRcvStage WHERE SessionID = p_SessionID GROUP BY CpID, Location) n
        ON n.CpID <=> s.CpID AND n.Location <=> s.Location
    SET s.BuySellNo = n.NewBS
    WHERE s.SessionID = p_SessionID AND IFNULL(s.BuySellNo, '') = '';
  END IF;
  DELETE FROM PlantRcvLine WHERE ScaleTicketNo = v_No;
  INSERT INTO PlantRcvLine (ScaleTicketNo, SeqNo, BuySellNo, AllocType, CpID, Location, Price, PriceUOM, Amount, PONumber,
    POID, Units, UnitType, UnitTare, GradeID, GradeDesc, Weight, TareWtAdj, TareWtAdjPrice, TareWtAmt, GLAcctNo,
    UseAvgBaleWt, AdjDescription, AdjNotes, AdjUnits, AdjUnitType, UserID, SoldAsGrade01, SoldAsGradePrct01,
    SoldAsGrade02, SoldAsGradePrct02, SoldAsGrade03, SoldAsGradePrct03, TareWtAdj2, UnitTare2, AdjUnits2, AdjUnitType2,
    CalcGradeID, CalcUnitType, IsPerEachCnv, PerEachCnvPrice, BinTicketID)
  SELECT ScaleTicketNo, SeqNo, BuySellNo, AllocType, CpID, Location, Price, PriceUOM, Amount, PONumber,
    POID, Units, UnitType, UnitTare, GradeID, GradeDesc, Weight, TareWtAdj, TareWtAdjPrice, TareWtAmt, GLAcctNo,
    UseAvgBaleWt, AdjDescription, AdjNotes, AdjUnits, AdjUnitType, UserID, SoldAsGrade01, SoldAsGradePrct01,
    SoldAsGrade02, SoldAsGradePrct02, SoldAsGrade03, SoldAsGradePrct03, TareWtAdj2, UnitTare2, AdjUnits2, AdjUnitType2,
    CalcGradeID, CalcUnitType, IsPerEachCnv, PerEachCnvPrice, BinTicketID
  FROM PlantRcvStage WHERE SessionID = p_SessionID ORDER BY SeqNo;
  DELETE FROM PlantRcvStage WHERE SessionID = p_SessionID;

  -- Worksheets: the ticket's own, and one per route line group; each carries its lines' weight.
  -- They belong to the ticket (ScaleTicketNo), whose warehouse is the ticket's: they have none of
  -- their own, so the serial mode's lists (by warehouse) leave them out.
  INSERT INTO BuySell (BuySellNo, OrderType, OrderNo, CpID, ShipFromID, COID, RefPONo, RefEquipNo, Notes, ScaleTicketNo)
  SELECT DISTINCT x.BS, 'RECEIVING', NULLIF(x.PONo, ''), x.CpID, x.CpID, p_COID, x.PONo, p_EquipmentNo, p_Notes, v_No
  FROM (SELECT v_BS AS BS, p_CpID AS CpID, p_PONumber AS PONo FROM DUAL WHERE IFNULL(NULLIF(p_ScaleTicketType, ''), '1') = '1'
        UNION SELECT BuySellNo, CpID, PONumber FROM PlantRcvLine WHERE ScaleTicketNo = v_No AND IFNULL(BuySellNo, '') <> '') x
  ON DUPLICATE KEY UPDATE OrderNo = VALUES(OrderNo), CpID = VALUES(CpID), ShipFromID = VALUES(ShipFromID), COID = VALUES(COID),
    RefPONo = VALUES(RefPONo), RefEquipNo = VALUES(RefEquipNo), Notes = VALUES(Notes), ScaleTicketNo = v_No,
    EditStamp = EditStamp + 1;
  UPDATE BuySell b SET NetWt = (SELECT IFNULL(SUM(l.Weight), 0) FROM PlantRcvLine l WHERE l.BuySellNo = b.BuySellNo AND l.ScaleTicketNo = v_No),
    ShippingOK = CASE IFNULL(NULLIF(p_Status, ''), 'OPEN') WHEN 'COMPLETED' THEN 'R' WHEN 'GRADED' THEN 'G' ELSE '(' END,
    WksStatus = IF(p_Status = 'POSTED', 'P', 'W'),
    InvoiceDt = CASE WHEN p_Status IN ('GRADED', 'POSTED') THEN IFNULL(InvoiceDt, CURDATE()) ELSE InvoiceDt END
  WHERE b.ScaleTicketNo = v_No;

  -- Dispatch job / route link: the old one is freed, the new one taken.
  UPDATE DispatchJob SET AssignedScaleTicketNo = 0 WHERE AssignedScaleTicketNo = v_No;
  UPDATE DispatchRoute SET AssignedScaleTicketNo = 0 WHERE AssignedScaleTicketNo = v_No;
  IF IFNULL(p_ScaleTicketType, '1') = 'M' THEN
    UPDATE DispatchRoute SET AssignedScaleTicketNo = v_No WHERE RouteID = IFNULL(p_RouteID, 0);
  ELSE
    UPDATE DispatchJob SET AssignedScaleTicketNo = v_No WHERE JobNo = IFNULL(p_DispatchJobNo, 0);
  END IF;
  SET p_ReturnID = v_No;
END//

CREATE OR REPLACE PROCEDURE q_BinTicket_Delete(p_BinTicketNo VARCHAR(20))
BEGIN
  DELETE FROM PlantBinTicket WHERE BinTicketID = p_BinTicketNo;
END//

-- Dispatch job header, by ordinal (0 carrier .. 25 token).
CREATE OR REPLACE PROCEDURE q_Job_Get(p_JobNo BIGINT)
BEGIN
  SELECT CarrierID, Qty, COID, CpID, TransDt, PPO_ID, JobDt, Status, GradeID, DriverID, EquipType, Equipment, EquipNo,
         PackageType, LocationID, DatasheetPath, TruckNo, OrigRqstRef, SoNo, PackageID, Notes, DueDt,
         AssignedScaleTicketNo, JobNo, '' AS Reserved, '' AS ValToken
  FROM DispatchJob WHERE JobNo = p_JobNo;
END//

-- The ticket that already holds the job (0: free, unknown, or held by this ticket).
CREATE OR REPLACE PROCEDURE q_CheckIfJobIsUnlinked(p_ScaleTicketNo BIGINT, p_NewJobNo BIGINT, OUT p_Assigned_ScaleTicketNo INT)
BEGIN
  SELECT IF(AssignedScaleTicketNo = IFNULL(p_ScaleTicketNo, 0), 0, AssignedScaleTicketNo) INTO p_Assigned_ScaleTicketNo
  FROM DispatchJob WHERE JobNo = p_NewJobNo;
  SET p_Assigned_ScaleTicketNo = IFNULL(p_Assigned_ScaleTicketNo, 0);
END//

CREATE OR REPLACE PROCEDURE q_CheckIfRouteIsUnlinked(p_ScaleTicketNo DOUBLE, p_NewRouteNo DOUBLE, OUT p_Assigned_ScaleTicketNo INT)
BEGIN
  SELECT IF(AssignedScaleTicketNo = IFNULL(p_ScaleTicketNo, 0), 0, AssignedScaleTicketNo) INTO p_Assigned_ScaleTicketNo
  FROM DispatchRoute WHERE RouteID = p_NewRouteNo;
  SET p_Assigned_ScaleTicketNo = IFNULL(p_Assigned_ScaleTicketNo, 0);
END//

-- Route header (ord 5 carrier, 6 truck, 7 driver, 8 freight) and its stops (ord 3 supplier, 14 PO type).
CREATE OR REPLACE PROCEDURE q_Route_get(p_RouteID BIGINT)
BEGIN
  SELECT RouteID, RouteNm, RouteDt, Status, COID, CarrierID, TruckNo, Driver, FreightChg, AssignedScaleTicketNo
  FROM DispatchRoute WHERE RouteID = p_RouteID;
END//

CREATE OR REPLACE PROCEDURE q_Route_GetStops(p_RouteID BIGINT)
BEGIN
  SELECT s.RouteID, s.StopNo, r.RouteNm, s.CpID, c.CompanyNm, s.AddressType, a.Address1, a.City, a.State, a.Zip,
         s.Notes, r.CarrierID, r.TruckNo, r.Driver, s.POType
  FROM DispatchRouteStop s JOIN DispatchRoute r ON r.RouteID = s.RouteID
  LEFT JOIN Counterparty c ON c.CpID = s.CpID LEFT JOIN Address a ON a.CpID = s.CpID AND a.Type = s.AddressType
  WHERE s.RouteID = p_RouteID ORDER BY s.StopNo;
END//

-- Suppliers of a route's stops (CpID, name), and a supplier's locations on the route (value, text).
CREATE OR REPLACE PROCEDURE q_GetCustomerRoute(p_RouteID VARCHAR(20))
BEGIN
  SELECT DISTINCT s.CpID, c.CompanyNm FROM DispatchRouteStop s LEFT JOIN Counterparty c ON c.CpID = s.CpID
  WHERE s.RouteID = p_RouteID ORDER BY c.CompanyNm;
END//

CREATE OR REPLACE PROCEDURE q_GetAddressRoute(p_RouteID VARCHAR(20), p_CpID VARCHAR(20))
BEGIN
  SELECT AddressType, AddressType FROM DispatchRouteStop WHERE RouteID = p_RouteID AND CpID = p_CpID ORDER BY StopNo;
END//

-- A counterparty's locations: type (shown), number, city, state, zip.
CREATE OR REPLACE PROCEDURE q_GetAddress(p_CpID VARCHAR(20), p_Inactive VARCHAR(1))
BEGIN
  SELECT Type, ROW_NUMBER() OVER (ORDER BY Type) AS AddressNo, City, State, Zip
  FROM Address WHERE CpID = p_CpID ORDER BY Type;
END//

-- The contract (number, PO) of a supplier's location valid on a date; with p_UseExactMatch 0 a
-- contract of the supplier without a location also fits.
CREATE OR REPLACE PROCEDURE q_GetDispatchContract(p_RcvDt VARCHAR(30), p_CpID VARCHAR(20), p_AddressType VARCHAR(100),
  p_COID VARCHAR(10), p_UseExactMatch INT)
BEGIN
  SELECT IFNULL(ContractNo, PONumber), PONumber FROM PurchaseContract
  WHERE VendorID = p_CpID AND DATE(IFNULL(NULLIF(p_RcvDt, ''), CURDATE())) BETWEEN DATE(IFNULL(StartDt, '2000-01-01')) AND DATE(IFNULL(EndDt, '2099-12-31'))
    AND (IFNULL(p_COID, '') = '' OR IFNULL(COID, '') IN ('', p_COID))
    AND (IFNULL(AddressType, '') = IFNULL(p_AddressType, '')
         OR (IFNULL(p_UseExactMatch, 0) = 0 AND IFNULL(AddressType, '') = ''))
  ORDER BY IF(IFNULL(AddressType, '') = IFNULL(p_AddressType, ''), 0, 1), StartDt DESC
  LIMIT 1;
END//

CREATE OR REPLACE PROCEDURE q_GetPO(p_PONumber VARCHAR(30))
BEGIN
  SELECT PONumber, ContractNo, VendorID, ContractCurrency FROM PurchaseContract WHERE PONumber = p_PONumber;
END//

-- A contract's price for a grade (and packaging when given): ord 3 price, 4 unit, 8 PPO_ID.
CREATE OR REPLACE PROCEDURE q_GetPOPriceList(p_PONo VARCHAR(30), p_GradeCode VARCHAR(20), p_CommCode VARCHAR(20))
BEGIN
  SELECT p.PONumber, p.GradeID, p.UnitType, p.Price, p.PriceUOM, g.Description, c.ContractNo, c.VendorID, p.PO_ID
  FROM PurchaseContractGrade p JOIN PurchaseContract c ON c.PONumber = p.PONumber LEFT JOIN Grade g ON g.GradeID = p.GradeID
  WHERE p.PONumber = p_PONo AND p.GradeID = p_GradeCode
    AND (IFNULL(p_CommCode, '') = '' OR IFNULL(p.UnitType, '') IN ('', p_CommCode))
  ORDER BY IF(IFNULL(p.UnitType, '') = IFNULL(p_CommCode, ''), 0, 1) LIMIT 1;
END//

-- Paid checks: a ticket's supplier / carrier paid (1) or not (0), and a worksheet's payables.
CREATE OR REPLACE PROCEDURE q_IsScaleTicketSupplierPaid(p_ScaleTicketNo INT, OUT p_ReturnID INT)
BEGIN
  SELECT IF(SupplierPaid, 1, 0) INTO p_ReturnID FROM PlantRcvTicket WHERE ScaleTicketNo = p_ScaleTicketNo;
  -- A plant shipping ticket (15_plant_shipping.sql) is paid when its worksheet is.
  SET p_ReturnID = IF(IFNULL(p_ReturnID, 0) = 1 OR EXISTS (SELECT 1 FROM BuySell WHERE BuySellNo = p_ScaleTicketNo AND PaidDt IS NOT NULL), 1, 0);
END//

CREATE OR REPLACE PROCEDURE q_IsScaleTicketFreightPaid(p_ScaleTicketNo INT, p_CPID VARCHAR(20), OUT p_ReturnID INT)
BEGIN
  SELECT IF(FreightPaid, 1, 0) INTO p_ReturnID FROM PlantRcvTicket
  WHERE ScaleTicketNo = p_ScaleTicketNo AND (IFNULL(p_CPID, '') = '' OR IFNULL(CarrierID, '') = p_CPID);
  SET p_ReturnID = IFNULL(p_ReturnID, 0);
  IF p_ReturnID = 0 THEN CALL q_IsCarrierPaid(p_ScaleTicketNo, p_CPID, p_ReturnID); END IF; -- a plant shipment's delivery
END//

CREATE OR REPLACE PROCEDURE q_CheckPayableXP(p_iBuySellNo VARCHAR(20), p_iItemID INT, OUT p_ReturnID INT)
BEGIN
  -- SELECT ... INTO reads without locking (it runs on a second connection inside the shipping save).
  SELECT IF(EXISTS (SELECT 1 FROM BuySell WHERE BuySellNo = p_iBuySellNo AND invoiced = 1)
            OR EXISTS (SELECT 1 FROM WKSDelivery WHERE BuySellNo = p_iBuySellNo AND ItemID = p_iItemID
                       AND (IFNULL(PayableNo, '') <> '' OR PaidDt IS NOT NULL)), 1, 0) INTO p_ReturnID;
END//

CREATE OR REPLACE PROCEDURE q_CheckPostedPayables(p_BuySellNo VARCHAR(20), OUT p_ReturnID INT)
BEGIN
  SELECT COUNT(*) INTO p_ReturnID FROM BuySell WHERE BuySellNo = p_BuySellNo AND WksStatus = 'P';
END//

-- A vendor's record (id, name, GL account) and expense account (code, number, description).
CREATE OR REPLACE PROCEDURE q_GetBWCounterparty(p_Key VARCHAR(20))
BEGIN
  SELECT CpID, CompanyNm, IFNULL(GLAcct, '') FROM Counterparty WHERE CpID = p_Key;
END//

CREATE OR REPLACE PROCEDURE q_GetBWCpExpAC(p_Key VARCHAR(20))
BEGIN
  SELECT CpID, IFNULL(GLAcct, ''), CONCAT(CompanyNm, ' expense') FROM Counterparty WHERE CpID = p_Key AND IFNULL(GLAcct, '') <> '';
END//

CREATE OR REPLACE PROCEDURE q_GetDefaultExpAC(p_CPID VARCHAR(20))
BEGIN
  SELECT GLAcct FROM Counterparty WHERE CpID = p_CPID AND IFNULL(GLAcct, '') <> '';
END//

-- CRV prices of a grade (no CRV programme here: product row and contract row without prices).
CREATE OR REPLACE PROCEDURE q_GetCRVProductPrice(p_GradeID VARCHAR(20), p_CRVCertType VARCHAR(20))
BEGIN
  SELECT 0 AS Product_Price, '' AS Product_UOM, 0 AS Certificate_Price, '' AS Certificate_UOM FROM Grade WHERE GradeID = p_GradeID;
  SELECT 0 AS Contract_Price, '' AS Contract_UOM FROM Grade WHERE GradeID = p_GradeID;
END//

DELIMITER ;

-- Seed: supplier S14-SUPP (two locations) with contract PO14-001 and its price list, carrier
-- C14-CARR, grades, dispatch jobs 1401-1403, routes 1451-1452 with stops, and
-- ticket 1400 (OPEN, two items) on job 1403.
INSERT IGNORE INTO Counterparty (CpID, CompanyNm, Role, ActiveStatus, COID, GLAcct) VALUES
  ('S14-SUPP', 'Plant Supplier 14', 'S', 'A', '01', '5000'), ('S14-SUP2', 'Second Supplier 14', 'S', 'A', '01', '5000'),
  ('C14-CARR', 'Plant Carrier 14', 'D', 'A', '01', '5100');
INSERT IGNORE INTO Address (CpID, Type, Address1, City, State, Zip) VALUES
  ('S14-SUPP', 'MAIN', '14 Paper Mill Rd', 'Peoria', 'IL', '61602'),
  ('S14-SUPP', 'YARD', '15 Yard St', 'Peoria', 'IL', '61603'),
  ('S14-SUP2', 'MAIN', '16 Depot Ave', 'Bloomington', 'IL', '61701');
INSERT IGNORE INTO Grade (GradeID, Description) VALUES ('G14-SOP', 'Sorted Office Paper 14');
INSERT IGNORE INTO PurchaseContract (PONumber, VendorID, PODesc, ContractNo, AddressType, COID, StartDt, EndDt, ContractCurrency) VALUES
  ('PO14-001', 'S14-SUPP', 'Supplier 14 paper', 'K14-001', 'MAIN', '01', '2020-01-01', '2099-12-31', 'USD');
INSERT IGNORE INTO PurchaseContractGrade (PO_ID, PONumber, GradeID, UnitType, Price, PriceUOM) VALUES
  (1401, 'PO14-001', 'OCC', 'BALE', 85, 'S'), (1402, 'PO14-001', 'ONP', 'BALE', 60, 'S'), (1403, 'PO14-001', 'G14-SOP', '', 140, 'S');
INSERT IGNORE INTO DispatchJob (JobNo, CarrierID, Qty, COID, CpID, TransDt, PPO_ID, JobDt, GradeID, DriverID, EquipType,
  Equipment, EquipNo, LocationID, TruckNo, OrigRqstRef, AssignedScaleTicketNo) VALUES
  (1401, 'C14-CARR', 20000, '01', 'S14-SUPP', CURDATE(), '1401', CURDATE(), 'OCC', 'John Driver', 'Trailer', 'Trailer', 'TR-1401', 'MAIN', 'T-100', 'REQ-1401', 0),
  (1402, 'C14-CARR', 15000, '01', 'S14-SUPP', CURDATE(), '1402', CURDATE(), 'ONP', 'John Driver', 'Trailer', 'Trailer', 'TR-1402', 'YARD', 'T-100', 'REQ-1402', 1499),
  (1403, 'C14-CARR', 30000, '01', 'S14-SUPP', CURDATE(), '1401', CURDATE(), 'OCC', 'John Driver', 'Trailer', 'Trailer', 'TR-1403', 'MAIN', 'T-100', 'REQ-1403', 1400);
INSERT IGNORE INTO DispatchRoute (RouteID, RouteNm, RouteDt, COID, CarrierID, TruckNo, Driver, FreightChg, AssignedScaleTicketNo) VALUES
  (1451, 'North loop 14', CURDATE(), '01', 'C14-CARR', 'T-100', 'John Driver', 0, 0),
  (1452, 'South loop 14', CURDATE(), '01', 'C14-CARR', 'T-100', 'John Driver', 0, 1499);
INSERT IGNORE INTO DispatchRouteStop (RouteID, StopNo, CpID, AddressType, POType) VALUES
  (1451, 1, 'S14-SUPP', 'MAIN', 'Purchase'), (1451, 2, 'S14-SUP2', 'MAIN', 'Purchase'), (1452, 1, 'S14-SUPP', 'YARD', 'Purchase');
INSERT IGNORE INTO PlantRcvTicket (ScaleTicketNo, ScaleTicketType, Status, COID, TradeType, ReceiveDtTm, UserID, CpID,
  CpLocation, PONumber, DispatchJobNo, CarrierID, EquipmentType, EquipmentNo, TruckNo, Driver, WarehouseNm, TareWt,
  GrossWt, NetWt, WeightUOM, Notes, RefNo, BuySellNo) VALUES
  (1400, '1', 'OPEN', '01', 'STANDARD', CURDATE(), 'admin', 'S14-SUPP', 'MAIN', 'PO14-001', 1403, 'C14-CARR', 'Trailer',
   'TR-1403', 'T-100', 'John Driver', 'Main Warehouse', 15000, 45000, 30000, 'L', 'Seed ticket', 'REQ-1403', 'PR1400');
INSERT IGNORE INTO PlantRcvLine (DetailID, ScaleTicketNo, SeqNo, BuySellNo, AllocType, CpID, Location, Price, PriceUOM,
  Amount, PONumber, POID, Units, UnitType, GradeID, GradeDesc, Weight, UserID) VALUES
  (1400, 1400, 1, 'PR1400', 0, 'S14-SUPP', 'MAIN', 85, 'S', 850, 'PO14-001', 1401, 20, 'BALE', 'OCC', 'Old Corrugated Containers', 20000, 'admin'),
  (1401, 1400, 2, 'PR1400', 0, 'S14-SUPP', 'MAIN', 60, 'S', 300, 'PO14-001', 1402, 10, 'BALE', 'ONP', 'Old Newsprint', 10000, 'admin');
INSERT IGNORE INTO BuySell (BuySellNo, OrderType, OrderNo, CpID, ShipFromID, COID, RefPONo, RefEquipNo, Notes, NetWt, ScaleTicketNo) VALUES
  ('PR1400', 'RECEIVING', 'PO14-001', 'S14-SUPP', 'S14-SUPP', '01', 'PO14-001', 'TR-1403', 'Seed ticket', 30000, 1400);
-- Ticket 1499 (COMPLETED, one item) holds job 1402 and route 1452, so they show as linked elsewhere.
INSERT IGNORE INTO PlantRcvTicket (ScaleTicketNo, ScaleTicketType, Status, COID, ReceiveDtTm, UserID, CpID, CpLocation,
  DispatchJobNo, WarehouseNm, GrossWt, TareWt, NetWt, WeightUOM, BuySellNo) VALUES
  (1499, '1', 'COMPLETED', '01', CURDATE(), 'admin', 'S14-SUPP', 'YARD', 1402, 'Main Warehouse', 25000, 10000, 15000, 'L', 'PR1499');
INSERT IGNORE INTO PlantRcvLine (DetailID, ScaleTicketNo, SeqNo, BuySellNo, CpID, Location, GradeID, GradeDesc, Weight, UserID) VALUES
  (1499, 1499, 1, 'PR1499', 'S14-SUPP', 'YARD', 'ONP', 'Old Newsprint', 15000, 'admin');
INSERT IGNORE INTO BuySell (BuySellNo, OrderType, CpID, ShipFromID, COID, NetWt, ShippingOK, ScaleTicketNo) VALUES
  ('PR1499', 'RECEIVING', 'S14-SUPP', 'S14-SUPP', '01', 15000, 'R', 1499);
-- Ticket 1401 (OPEN): weighed 40,000 / 14,000 with one item of 20,000, so 6,000 are left to balance.
-- Ticket 1402 (GRADED): graded (invoiced) 2020-01-15, in a closed period once the open period is later.
INSERT IGNORE INTO PlantRcvTicket (ScaleTicketNo, ScaleTicketType, Status, COID, TradeType, ReceiveDtTm, UserID, CpID,
  CpLocation, PONumber, WarehouseNm, GrossWt, TareWt, NetWt, WeightUOM, BuySellNo) VALUES
  (1401, '1', 'OPEN', '01', 'STANDARD', CURDATE(), 'admin', 'S14-SUPP', 'MAIN', 'PO14-001', 'Main Warehouse', 40000, 14000, 26000, 'L', 'PR1401'),
  (1402, '1', 'GRADED', '01', 'STANDARD', '2020-01-15', 'admin', 'S14-SUPP', 'MAIN', 'PO14-001', 'Main Warehouse', 30000, 10000, 20000, 'L', 'PR1402');
INSERT IGNORE INTO PlantRcvLine (DetailID, ScaleTicketNo, SeqNo, BuySellNo, CpID, Location, Price, PriceUOM, Amount,
  PONumber, POID, Units, UnitType, GradeID, GradeDesc, Weight, UserID) VALUES
  (1402, 1401, 1, 'PR1401', 'S14-SUPP', 'MAIN', 85, 'S', 850, 'PO14-001', 1401, 20, 'BALE', 'OCC', 'Old Corrugated Containers', 20000, 'admin'),
  (1403, 1402, 1, 'PR1402', 'S14-SUPP', 'MAIN', 60, 'S', 600, 'PO14-001', 1402, 20, 'BALE', 'ONP', 'Old Newsprint', 20000, 'admin');
INSERT IGNORE INTO BuySell (BuySellNo, OrderType, OrderNo, CpID, ShipFromID, COID, RefPONo, NetWt, ShippingOK, InvoiceDt, ScaleTicketNo) VALUES
  ('PR1401', 'RECEIVING', 'PO14-001', 'S14-SUPP', 'S14-SUPP', '01', 'PO14-001', 20000, '(', NULL, 1401),
  ('PR1402', 'RECEIVING', 'PO14-001', 'S14-SUPP', 'S14-SUPP', '01', 'PO14-001', 20000, 'G', '2020-01-15', 1402);
INSERT IGNORE INTO EquipmentNo (EqType, EqNum, WarehouseCpID) VALUES
  ('Trailer', 'TR-1401', 'WH01'), ('Trailer', 'TR-1402', 'WH01'), ('Trailer', 'TR-1403', 'WH01');
