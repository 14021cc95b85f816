USE eDock;
-- Serial Shipping tab: the shipping ticket (BuySell header, WksDetail pick lines), inventory
-- picking by lot or serial, inventory look-ups, and seed rows (tickets 1300-1399, lots L13-*, serials S13-*).

-- Shipping header columns on BuySell (q_eDock_SaveShipment / q_eDock_GetShipment).
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS ShippingDt DATETIME NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS CarrierID VARCHAR(20) NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS BOL VARCHAR(30) NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS ExportBOL VARCHAR(30) NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS TareWt DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS GrossWt DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS GrossDt DATETIME NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS TareDt DATETIME NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS InvoiceDesc VARCHAR(100) NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS SealNo VARCHAR(30) NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS ContainerNo VARCHAR(30) NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS Units INT NOT NULL DEFAULT 0;

-- Pick lines: one WksDetail row per inventory lot on the shipping ticket (SWeight = the lot's weight).
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS LotNo VARCHAR(30) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS GradeID VARCHAR(20) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS SWeightUOM VARCHAR(5) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS UnitType VARCHAR(20) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS Units INT NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS RollNo VARCHAR(30) NULL;

-- Inventory lots: RollNo is the item's serial number; PackingSlipNo the shipping ticket it is picked
-- on ('' = in stock); ReservePONumber / DsgCpID / ReserveDate the order and customer it is reserved for.
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS RollNo VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS GradeID VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Description VARCHAR(100) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS UnitType VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Units INT NOT NULL DEFAULT 0;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS NetWt DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WtUOM VARCHAR(5) NOT NULL DEFAULT 'LBS';
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS TareWt DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS GrossWt DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WarehouseCpID VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WarehouseLocation VARCHAR(50) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WarehouseBin VARCHAR(50) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Comment VARCHAR(255) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS BuySellNo VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS PackingSlipNo VARCHAR(20) NULL DEFAULT '';
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS ReservePONumber VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS DsgCpID VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS ReserveDate DATETIME NULL;

-- One inventory row as the shipping code reads it, by ordinal (Shipping.vb) and by name (frmInvLkup.vb):
-- 0 LotNo, 1 ItemNo, 2 Description (shown as Product), 3 GradeID, 4 UnitType (shown as Packaging),
-- 5 Units, 6 WarehouseLocation, 7 WarehouseBin, 8 Wt, 9 WtUOM, 10 Comment, 11 TareWt, 12 GrossWt,
-- 13 Warehouse, 14 Loc, 15 Bin, 16 PkgCode, 17 RefNo (receiving ticket), 18 RollNo (serial number),
-- then the reservation: 19 ReservePONumber, 20 Customer.
CREATE OR REPLACE VIEW v_eDock_ShipInventory AS
  SELECT i.LotNo, i.LotNo AS ItemNo, COALESCE(NULLIF(i.Description, ''), g.Description, i.GradeID, '') AS Description,
         IFNULL(i.GradeID, '') AS GradeID, IFNULL(u.UnitType, IFNULL(i.UnitType, '')) AS UnitType, i.Units,
         IFNULL(i.WarehouseLocation, '') AS WarehouseLocation, IFNULL(i.WarehouseBin, '') AS WarehouseBin,
         i.NetWt AS Wt, i.WtUOM, IFNULL(i.Comment, '') AS Comment, i.TareWt, i.GrossWt,
         IFNULL(w.Type, IFNULL(wc.CompanyNm, IFNULL(i.WarehouseCpID, ''))) AS Warehouse,
         IFNULL(i.WarehouseLocation, '') AS Loc, IFNULL(i.WarehouseBin, '') AS Bin,
         IFNULL(i.UnitType, '') AS PkgCode, IFNULL(i.BuySellNo, '') AS RefNo, IFNULL(i.RollNo, '') AS RollNo,
         IFNULL(i.ReservePONumber, '') AS ReservePONumber, IFNULL(c.CompanyNm, '') AS Customer,
         i.WarehouseCpID, IFNULL(i.PackingSlipNo, '') AS PackingSlipNo, i.DsgCpID, i.ReserveDate
  FROM Inventory i
  LEFT JOIN Grade g ON g.GradeID = i.GradeID
  LEFT JOIN UnitType u ON u.TypeID = i.UnitType
  LEFT JOIN Address w ON w.CpID = '(INV)' AND w.WarehouseID = i.WarehouseCpID
  LEFT JOIN Counterparty wc ON wc.CpID = i.WarehouseCpID
  LEFT JOIN Counterparty c ON c.CpID = i.DsgCpID;

DELIMITER //

-- Header (RS0, 24 columns read by ordinal) and pick lines (RS1, the inventory layout above).
CREATE OR REPLACE PROCEDURE q_eDock_GetShipment(p_BuySellNo VARCHAR(20))
BEGIN
  SELECT CASE b.ShippingOK WHEN 'S' THEN 'SCALED' WHEN 'A' THEN 'STARTED' WHEN 'R' THEN 'COMPLETED' ELSE 'OPEN' END AS WksStatus,
         IFNULL(b.ShippingDt, b.CreateDt) AS ShippingDt, IFNULL(b.CpID, '') AS CpID, IFNULL(c.CompanyNm, '') AS CustomerNm,
         IFNULL(b.CarrierID, '') AS CarrierID, IFNULL(b.RefEquipNo, '') AS EquipNo, IFNULL(b.BOL, '') AS BOL,
         IFNULL(b.ExportBOL, '') AS ExportBOL, b.EditStamp, b.TareWt, b.GrossWt, b.NetWt, IFNULL(b.OrderNo, '') AS OrderNo,
         IFNULL(b.Comment, '') AS Comments, IFNULL(b.ContainerNo, '') AS ContainerNo, IFNULL(b.RefPONo, '') AS Reference,
         IFNULL(b.SealNo, '') AS SealNo, b.GrossDt, b.TareDt, IFNULL(b.InvoiceDesc, '') AS InvoiceDesc,
         IFNULL(b.RefPONo, '') AS ShipReference,
         IF(IFNULL(b.CarrierID, '') IN ('', '(OTHER)'), IFNULL(b.InvoiceDesc, ''), IFNULL(k.CompanyNm, '')) AS CarrierName,
         IFNULL(b.SealNo, '') AS ShipSealNo, b.Units
  FROM BuySell b
  LEFT JOIN Counterparty c ON c.CpID = b.CpID
  LEFT JOIN Counterparty k ON k.CpID = b.CarrierID
  WHERE b.BuySellNo = p_BuySellNo;

  SELECT v.LotNo, v.ItemNo, v.Description, v.GradeID, v.UnitType, v.Units, v.WarehouseLocation, v.WarehouseBin,
         v.Wt, v.WtUOM, v.Comment, v.TareWt, v.GrossWt, v.Warehouse, v.Loc, v.Bin, v.PkgCode, v.RefNo, v.RollNo
  FROM WksDetail d JOIN v_eDock_ShipInventory v ON v.LotNo = d.LotNo
  WHERE d.BuySellNo = p_BuySellNo
  ORDER BY d.DetailID;
END//

-- Saves the header; the pick lines are written again after it (q_eDock_SavePickList, one per lot on
-- the list), so the old lines go here. Each save moves the edit stamp on.
CREATE OR REPLACE PROCEDURE q_eDock_SaveShipment(p_BuySellNo VARCHAR(20), p_WarehouseStatus VARCHAR(20),
  p_ShippingDt VARCHAR(30), p_CarrierID VARCHAR(20), p_EquipNo VARCHAR(30), p_BOL VARCHAR(30), p_TareWt DOUBLE,
  p_GrossWt DOUBLE, p_NetWt DOUBLE, p_Comments VARCHAR(255), p_GrossDt DATETIME, p_TareDt DATETIME,
  p_InvoiceDesc VARCHAR(100), p_SealNo VARCHAR(30), p_Units VARCHAR(20))
BEGIN
  DECLARE d DATETIME;
  SET d = IFNULL(STR_TO_DATE(p_ShippingDt, '%m/%d/%Y'), STR_TO_DATE(p_ShippingDt, '%Y-%m-%d'));
  UPDATE BuySell SET
    ShippingOK = CASE UPPER(TRIM(p_WarehouseStatus)) WHEN 'SCALED' THEN 'S' WHEN 'STARTED' THEN 'A'
                                                     WHEN 'COMPLETED' THEN 'R' WHEN 'OPEN' THEN '(' ELSE ShippingOK END,
    ShippingDt = IFNULL(d, ShippingDt), CarrierID = p_CarrierID, RefEquipNo = p_EquipNo, BOL = p_BOL,
    TareWt = IFNULL(p_TareWt, 0), GrossWt = IFNULL(p_GrossWt, 0), NetWt = IFNULL(p_NetWt, 0), Comment = p_Comments,
    GrossDt = p_GrossDt, TareDt = p_TareDt, InvoiceDesc = p_InvoiceDesc, SealNo = p_SealNo,
    Units = IF(TRIM(IFNULL(p_Units, '')) REGEXP '^-?[0-9]+$', CAST(TRIM(p_Units) AS SIGNED), 0),
    EditStamp = EditStamp + 1
  WHERE BuySellNo = p_BuySellNo;
  DELETE FROM WksDetail WHERE BuySellNo = p_BuySellNo;
END//

-- Puts one lot on the ticket: a pick line and the lot marked with the ticket (its packing slip).
CREATE OR REPLACE PROCEDURE q_eDock_SavePickList(p_LotNo VARCHAR(30), p_BuySellNo VARCHAR(20))
BEGIN
  IF NOT EXISTS (SELECT 1 FROM WksDetail WHERE BuySellNo = p_BuySellNo AND LotNo = p_LotNo) THEN
    INSERT INTO WksDetail (BuySellNo, LotNo, GradeID, SWeight, SWeightUOM, UnitType, Units, RollNo)
    SELECT p_BuySellNo, LotNo, GradeID, NetWt, WtUOM, UnitType, Units, RollNo FROM Inventory WHERE LotNo = p_LotNo;
  END IF;
  UPDATE Inventory SET PackingSlipNo = p_BuySellNo WHERE LotNo = p_LotNo;
END//

-- The warehouse location and bin of a picked lot, as the pick list shows them.
CREATE OR REPLACE PROCEDURE q_eDock_SaveShipLoc(p_LotNo VARCHAR(30), p_WHLocation VARCHAR(50), p_WHBin VARCHAR(50))
BEGIN
  UPDATE Inventory SET WarehouseLocation = p_WHLocation, WarehouseBin = p_WHBin WHERE LotNo = p_LotNo;
END//

-- Whether an inventory row may go on the ticket: (1, message) refuses it. Refused: not in inventory,
-- on another shipping ticket (shipped when that ticket is closed or completed), in another warehouse
-- than the ticket's, reserved for another customer.
CREATE OR REPLACE PROCEDURE q_eDock_CheckItem(p_LotNo VARCHAR(30), p_BuySellNo VARCHAR(20), p_What VARCHAR(10),
  p_Key VARCHAR(30))
BEGIN
  DECLARE vSlip, vWhse, vWhseNm, vRes, vResCp, vResNm, vTkWhse, vTkWhseNm, vTkCp VARCHAR(100);
  DECLARE vSlipDone INT DEFAULT 0;
  IF p_LotNo IS NULL THEN
    SELECT 1 AS Flag, CONCAT(p_What, ' ', IFNULL(p_Key, ''), ' is not in inventory.') AS Msg;
  ELSE
    SELECT PackingSlipNo, IFNULL(WarehouseCpID, ''), Warehouse, ReservePONumber, IFNULL(DsgCpID, ''), Customer
      INTO vSlip, vWhse, vWhseNm, vRes, vResCp, vResNm
      FROM v_eDock_ShipInventory WHERE LotNo = p_LotNo;
    SELECT IFNULL(b.WarehouseID, ''), IFNULL(w.Type, IFNULL(b.WarehouseID, '')), IFNULL(b.CpID, '')
      INTO vTkWhse, vTkWhseNm, vTkCp
      FROM BuySell b LEFT JOIN Address w ON w.CpID = '(INV)' AND w.WarehouseID = b.WarehouseID
      WHERE b.BuySellNo = p_BuySellNo;
    SELECT COUNT(*) INTO vSlipDone FROM BuySell WHERE BuySellNo = vSlip AND (WksStatus <> 'W' OR ShippingOK = 'R');
    IF vSlip <> '' AND vSlip <> IFNULL(p_BuySellNo, '') THEN
      SELECT 1 AS Flag, IF(vSlipDone > 0, CONCAT(p_What, ' ', p_Key, ' was already shipped on ticket ', vSlip, '.'),
                                          CONCAT(p_What, ' ', p_Key, ' is already on shipping ticket ', vSlip, '.')) AS Msg;
    ELSEIF IFNULL(vTkWhse, '') <> '' AND vWhse <> vTkWhse THEN
      SELECT 1 AS Flag, CONCAT(p_What, ' ', p_Key, ' is in warehouse ', vWhseNm, ', not in ', vTkWhseNm, '.') AS Msg;
    ELSEIF vRes <> '' AND IFNULL(vTkCp, '') <> '' AND vResCp <> vTkCp THEN
      SELECT 1 AS Flag, CONCAT(p_What, ' ', p_Key, ' is reserved to customer ', vResNm, ' on order ', vRes, '.') AS Msg;
    ELSE
      SELECT 0 AS Flag, '' AS Msg;
    END IF;
  END IF;
END//

CREATE OR REPLACE PROCEDURE q_eDock_CheckLot(p_LotNo VARCHAR(30), p_BuySellNo VARCHAR(20))
BEGIN
  DECLARE v VARCHAR(30);
  SELECT MIN(LotNo) INTO v FROM Inventory WHERE LotNo = p_LotNo;
  CALL q_eDock_CheckItem(v, p_BuySellNo, 'Lot', p_LotNo);
END//

-- p_LotNo holds a serial number here (Item_InsertLotNo sends it under that name).
CREATE OR REPLACE PROCEDURE q_eDock_CheckSerial(p_LotNo VARCHAR(30), p_BuySellNo VARCHAR(20))
BEGIN
  DECLARE v VARCHAR(30);
  SELECT MIN(LotNo) INTO v FROM Inventory WHERE RollNo = p_LotNo;
  CALL q_eDock_CheckItem(v, p_BuySellNo, 'Serial', p_LotNo);
END//

-- Sent positionally with @LotNo (Shipping.vb) or @ItemNo (frmInvLkup.vb).
CREATE OR REPLACE PROCEDURE q_eDock_GetLotInfo(p_LotNo VARCHAR(30))
BEGIN
  SELECT LotNo, ItemNo, Description, GradeID, UnitType, Units, WarehouseLocation, WarehouseBin, Wt, WtUOM, Comment,
         TareWt, GrossWt, Warehouse, Loc, Bin, PkgCode, RefNo, RollNo
  FROM v_eDock_ShipInventory WHERE LotNo = p_LotNo;
END//

-- Sent positionally with @LotNo (Shipping.vb) or @SerialNo (frmInvLkup.vb), a serial number either way.
CREATE OR REPLACE PROCEDURE q_eDock_GetSerialInfo(p_SerialNo VARCHAR(30))
BEGIN
  SELECT LotNo, ItemNo, Description, GradeID, UnitType, Units, WarehouseLocation, WarehouseBin, Wt, WtUOM, Comment,
         TareWt, GrossWt, Warehouse, Loc, Bin, PkgCode, RefNo, RollNo
  FROM v_eDock_ShipInventory WHERE RollNo = p_SerialNo ORDER BY LotNo;
END//

-- Stock in the warehouse, not on a ticket and not reserved, of one grade ('' or '(All)' = every grade).
CREATE OR REPLACE PROCEDURE q_eDock_InventoryLkup(p_WarehouseID VARCHAR(20), p_Grade VARCHAR(20))
BEGIN
  SELECT LotNo, ItemNo, Description, GradeID, UnitType, Units, WarehouseLocation, WarehouseBin, Wt, WtUOM, Comment,
         TareWt, GrossWt, Warehouse, Loc, Bin, PkgCode, RefNo, RollNo
  FROM v_eDock_ShipInventory
  WHERE WarehouseCpID = p_WarehouseID AND PackingSlipNo = '' AND ReservePONumber = ''
    AND (IFNULL(p_Grade, '') IN ('', '(All)') OR GradeID = p_Grade)
  ORDER BY LotNo;
END//

-- Stock in the warehouse reserved for an order (p_SO, '' = any) of a customer (by name, '' = any),
-- not on a ticket. The second argument is sent as '' by the code.
CREATE OR REPLACE PROCEDURE q_eDock_InventoryLkup_Reserved(p_WarehouseID VARCHAR(20), p_Grade VARCHAR(20),
  p_SO VARCHAR(30), p_CustNm VARCHAR(100))
BEGIN
  SELECT LotNo, ItemNo, Description, GradeID, UnitType, Units, WarehouseLocation, WarehouseBin, Wt, WtUOM, Comment,
         TareWt, GrossWt, Warehouse, Loc, Bin, PkgCode, RefNo, RollNo
  FROM v_eDock_ShipInventory
  WHERE WarehouseCpID = p_WarehouseID AND PackingSlipNo = '' AND ReservePONumber <> ''
    AND (IFNULL(p_Grade, '') IN ('', '(All)') OR GradeID = p_Grade)
    AND (IFNULL(p_SO, '') = '' OR ReservePONumber = p_SO)
    AND (IFNULL(p_CustNm, '') = '' OR Customer = p_CustNm)
  ORDER BY LotNo;
END//

-- The orders a customer (by name) has stock reserved for: (order, earliest reservation date).
CREATE OR REPLACE PROCEDURE q_eDock_GetInventorySOs(p_CustNm VARCHAR(100))
BEGIN
  SELECT ReservePONumber AS ShortSOID, IFNULL(MIN(ReserveDate), CURRENT_DATE) AS SODate
  FROM v_eDock_ShipInventory
  WHERE ReservePONumber <> '' AND PackingSlipNo = '' AND Customer = p_CustNm
  GROUP BY ReservePONumber ORDER BY ReservePONumber;
END//

-- A scanned item that is not on the look-up list: (order it is reserved for or '', customer) when it
-- is in stock in the warehouse; no row when it is not.
CREATE OR REPLACE PROCEDURE q_eDock_LookForItem(p_WhseCpID VARCHAR(20), p_ItemNo VARCHAR(30), p_SerialNo VARCHAR(30))
BEGIN
  SELECT NULLIF(ReservePONumber, '') AS SONo, Customer
  FROM v_eDock_ShipInventory
  WHERE WarehouseCpID = p_WhseCpID AND PackingSlipNo = ''
    AND ((p_ItemNo IS NOT NULL AND LotNo = p_ItemNo) OR (p_SerialNo IS NOT NULL AND RollNo = p_SerialNo))
  LIMIT 1;
END//

DELIMITER ;

-- Seed: a second customer, a warehouse that holds stock but is not a dock (no '(INV)' address), the
-- shipping tickets and the inventory. Ticket 1300 (customer CUST01, order SO13-100, warehouse WH01) is the
-- one to try; 1301 holds L13-0009 picked, 1302 is closed and shipped L13-0010. Ticket 1350 and lots
-- L13-0051..53 belong to ShippingTests (each test puts them back as seeded).
INSERT IGNORE INTO Counterparty (CpID, CompanyNm, Role, ActiveStatus, COID) VALUES
  ('C13-ACME', 'Acme Paper Buyers', 'C', 'A', '01'), ('W13-NORTH', 'North Yard', 'W', 'A', '01');
INSERT IGNORE INTO Address (CpID, Type, Address1, City, State, Zip) VALUES
  ('C13-ACME', 'MAIN', '13 Harbor Rd', 'Peoria', 'IL', '61602');
INSERT IGNORE INTO BuySell (BuySellNo, OrderType, OrderNo, CpID, WarehouseID, COID, RefPONo, Comment, WksStatus, ShippingOK,
  ShippingDt, CarrierID, RefEquipNo, BOL, Units) VALUES
  ('1300', 'SHIPPING', 'SO13-100', 'CUST01', 'WH01', '01', 'PO-7713', 'Two bales to pick', 'W', '(', NULL, 'CARR01', 'TRL-13', 'BOL13-100', 0),
  ('1301', 'SHIPPING', 'SO13-101', 'CUST01', 'WH01', '01', '', '', 'W', 'A', NULL, '', '', '', 0),
  ('1302', 'SHIPPING', 'SO13-102', 'CUST01', 'WH01', '01', '', 'Shipped', 'C', 'R', '2026-11-02', 'CARR01', 'TRL-7', 'BOL13-102', 0),
  ('1350', 'SHIPPING', 'SO13-150', 'CUST01', 'WH01', '01', '', '', 'W', '(', NULL, '', '', '', 0);
INSERT IGNORE INTO Inventory (LotNo, RollNo, GradeID, UnitType, Units, NetWt, WtUOM, TareWt, GrossWt, WarehouseCpID,
  WarehouseLocation, WarehouseBin, Comment, BuySellNo, PackingSlipNo, ReservePONumber, DsgCpID, ReserveDate) VALUES
  ('L13-0001', 'S13-0001', 'OCC', 'BALE', 1, 1210, 'LBS', 0, 1210, 'WH01', 'A1', '01', 'Dry', '', '', '', NULL, NULL),
  ('L13-0002', 'S13-0002', 'OCC', 'BALE', 1, 1185, 'LBS', 0, 1185, 'WH01', 'A1', '02', '', '', '', '', NULL, NULL),
  ('L13-0003', 'S13-0003', 'ONP', 'BALE', 1, 980, 'LBS', 0, 980, 'WH01', 'B2', '01', '', '', '', '', NULL, NULL),
  ('L13-0004', 'S13-0004', 'MIX', 'GAYLORD', 2, 640, 'LBS', 45, 685, 'WH01', 'C1', '05', 'Two gaylords', '', '', '', NULL, NULL),
  ('L13-0005', 'S13-0005', 'OCC', 'BALE', 1, 1240, 'LBS', 0, 1240, 'WH01', 'D1', '01', 'For SO13-100', '', '', 'SO13-100', 'CUST01', '2026-12-01'),
  ('L13-0006', 'S13-0006', 'ONP', 'BALE', 1, 1020, 'LBS', 0, 1020, 'WH01', 'D1', '02', 'For SO13-100', '', '', 'SO13-100', 'CUST01', '2026-12-01'),
  ('L13-0007', 'S13-0007', 'OCC', 'BALE', 1, 1190, 'LBS', 0, 1190, 'WH01', 'D2', '01', 'For Acme', '', '', 'SO13-200', 'C13-ACME', '2026-12-03'),
  ('L13-0008', 'S13-0008', 'OCC', 'BALE', 1, 1150, 'LBS', 0, 1150, 'W13-NORTH', 'N1', '01', 'North yard', '', '', '', NULL, NULL),
  ('L13-0009', 'S13-0009', 'OCC', 'BALE', 1, 1205, 'LBS', 0, 1205, 'WH01', 'A2', '01', '', '', '1301', '', NULL, NULL),
  ('L13-0010', 'S13-0010', 'ONP', 'BALE', 1, 995, 'LBS', 0, 995, 'WH01', 'B3', '01', '', '', '1302', '', NULL, NULL),
  ('L13-0051', 'S13-0051', 'OCC', 'BALE', 1, 1100, 'LBS', 0, 1100, 'WH01', 'T1', '01', '', '', '', '', NULL, NULL),
  ('L13-0052', 'S13-0052', 'ONP', 'BALE', 2, 900, 'LBS', 0, 900, 'WH01', 'T1', '02', '', '', '', '', NULL, NULL),
  ('L13-0053', 'S13-0053', 'MIX', 'BALE', 1, 800, 'LBS', 0, 800, 'WH01', 'T2', '01', '', '', '', 'SO13-150', 'CUST01', '2026-12-05');
INSERT IGNORE INTO WksDetail (DetailID, BuySellNo, LotNo, GradeID, SWeight, SWeightUOM, UnitType, Units, RollNo) VALUES
  (1301, '1301', 'L13-0009', 'OCC', 1205, 'LBS', 'BALE', 1, 'S13-0009'),
  (1302, '1302', 'L13-0010', 'ONP', 995, 'LBS', 'BALE', 1, 'S13-0010');
