USE eDock;
-- Staging tab: the order list of an account and a new (staged) receiving or shipping
-- worksheet made from an order with its lines; seed accounts and orders 17. The orders are those of
-- the other tabs: a purchase order is a purchase contract (PurchaseContract, VendorID the supplier)
-- with its grades (PurchaseContractGrade: 12_receiving.sql); a sales order is a SalesOrder of the
-- customer (15_plant_shipping.sql) with the inventory lots reserved for it (Inventory.ReservePONumber
-- and DsgCpID: 13_shipping.sql).

-- Shared tables: the columns a staged worksheet and its lines are written with.
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS ShippingDt DATETIME NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS CpLocation VARCHAR(100) NULL; -- the account's location (Address.Type)
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS LotNo VARCHAR(30) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS GradeID VARCHAR(20) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS UnitType VARCHAR(20) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS Units INT NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS PWeightUOM VARCHAR(5) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS SWeightUOM VARCHAR(5) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS PPO VARCHAR(30) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS PPO_ID VARCHAR(20) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS PPrice DECIMAL(18,6) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS PUOM VARCHAR(5) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS RollNo VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS RollNo VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS GradeID VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS UnitType VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Units INT NOT NULL DEFAULT 0;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS NetWt DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WtUOM VARCHAR(5) NOT NULL DEFAULT 'LBS';
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS GrossWt DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WarehouseCpID VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WarehouseLocation VARCHAR(50) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WarehouseBin VARCHAR(50) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS PackingSlipNo VARCHAR(20) NULL DEFAULT '';
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS ReservePONumber VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS DsgCpID VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS ReserveDate DATETIME NULL;

DELIMITER //

-- The orders of an account: p_Prefix 'PO' (a supplier's purchase orders, for receiving) or 'SO' (a
-- customer's sales orders, for shipping).
CREATE OR REPLACE PROCEDURE q_eDock_GetOrderNos(p_CpID VARCHAR(20), p_Prefix VARCHAR(10))
BEGIN
  IF p_Prefix = 'PO' THEN
    SELECT PONumber AS OrderNo FROM PurchaseContract WHERE VendorID = p_CpID ORDER BY PONumber;
  ELSE
    SELECT SalesOrderNo AS OrderNo FROM SalesOrder WHERE CpID = p_CpID ORDER BY SalesOrderNo;
  END IF;
END//

-- A new worksheet (WksStatus 'W', open) of the activity (RECEIVING / SHIPPING) for the account and
-- its location, in the warehouse named, dated p_RcvDt, with the order's lines: a purchase order's
-- grades as receiving lines (grade, packaging, contract line and price; units and weight are
-- weighed in on the Receiving tab); the lots reserved for a sales order that are in stock in that
-- warehouse picked onto it, as the Shipping tab's pick list keeps them. Returns
-- the new worksheet number; no row when nothing is made (no account, another activity, or a
-- shipping worksheet without an order, as the Staging tab refuses one).
CREATE OR REPLACE PROCEDURE eDock_CreateStagedWks(p_RcvDt VARCHAR(30), p_CpID VARCHAR(20), p_Location VARCHAR(100),
  p_Warehouse VARCHAR(100), p_Activity VARCHAR(20), p_OrderNo VARCHAR(30), p_UserID VARCHAR(30))
BEGIN
  DECLARE vNo VARCHAR(15);
  DECLARE vWhse VARCHAR(20);
  DECLARE vDt DATETIME;
  DECLARE vOrder VARCHAR(30) DEFAULT TRIM(IFNULL(p_OrderNo, ''));
  IF IFNULL(TRIM(p_CpID), '') <> '' AND p_Activity IN ('RECEIVING', 'SHIPPING')
     AND NOT (p_Activity = 'SHIPPING' AND vOrder = '') THEN
    SET vDt = COALESCE(STR_TO_DATE(p_RcvDt, '%m/%d/%Y'), STR_TO_DATE(p_RcvDt, '%Y-%m-%d'), STR_TO_DATE(p_RcvDt, '%d.%m.%Y'), CURDATE());
    SELECT MIN(WarehouseID) INTO vWhse FROM Address WHERE CpID = '(INV)' AND Type = p_Warehouse;
    CALL q_GetNextSystemIDXP('BuySell', vNo);
    WHILE EXISTS (SELECT 1 FROM BuySell WHERE BuySellNo = vNo) DO
      CALL q_GetNextSystemIDXP('BuySell', vNo);
    END WHILE;
    INSERT INTO BuySell (BuySellNo, OrderType, OrderNo, CreateDt, ShippingDt, CpID, CpLocation, WarehouseID, COID, WksStatus, ShippingOK)
    SELECT vNo, p_Activity, vOrder, NOW(), vDt, p_CpID, p_Location, vWhse,
           COALESCE((SELECT COID FROM SalesOrder WHERE SalesOrderNo = vOrder AND p_Activity = 'SHIPPING'),
                    (SELECT COID FROM Counterparty WHERE CpID = p_CpID)), 'W', '(';
    IF p_Activity = 'RECEIVING' THEN
      INSERT INTO WksDetail (BuySellNo, GradeID, UnitType, Units, PWeight, PWeightUOM, PPO, PPO_ID, PPrice, PUOM)
      SELECT vNo, g.GradeID, g.UnitType, 0, 0, (SELECT OptionValue FROM SystemOptions WHERE OptionCd = 'ScaleWtUOM'),
             g.PONumber, g.PO_ID, g.Price, g.PriceUOM
      FROM PurchaseContractGrade g JOIN PurchaseContract c ON c.PONumber = g.PONumber
      WHERE c.PONumber = vOrder AND c.VendorID = p_CpID
      ORDER BY g.PO_ID;
    ELSE
      INSERT INTO WksDetail (BuySellNo, LotNo, GradeID, SWeight, SWeightUOM, UnitType, Units, RollNo)
      SELECT vNo, i.LotNo, i.GradeID, i.NetWt, i.WtUOM, i.UnitType, i.Units, i.RollNo
      FROM Inventory i
      WHERE i.ReservePONumber = vOrder AND i.DsgCpID = p_CpID
        AND IFNULL(i.PackingSlipNo, '') = '' AND i.WarehouseCpID <=> vWhse
      ORDER BY i.LotNo;
      UPDATE Inventory i JOIN WksDetail d ON d.LotNo = i.LotNo AND d.BuySellNo = vNo SET i.PackingSlipNo = vNo;
    END IF;
    UPDATE BuySell b SET NetWt = (SELECT IFNULL(SUM(IF(p_Activity = 'SHIPPING', d.SWeight, d.PWeight)), 0)
                                  FROM WksDetail d WHERE d.BuySellNo = vNo)
    WHERE b.BuySellNo = vNo;
    CALL LogEvent(p_UserID, '', 'BUYSELL', vNo, 'CREATE', CONCAT('Staged by eDock from order ', vOrder, '.'), 'WORK', 0);
    SELECT vNo AS BuySellNo;
  END IF;
END//

DELIMITER ;

-- Seed: worksheet numbers of staged worksheets start after 20000 (clear of every seed range).
INSERT IGNORE INTO SystemID (TableNm, LastID) VALUES ('BuySell', 20000);
-- Two accounts at location MAIN (the supplier also at YARD): supplier S17-SUPP with purchase orders
-- PO17-001 (OCC and ONP) and PO17-002 (MIX); customer C17-CUST with sales orders SO17-001 (lots
-- L17-0001/2 reserved for it) and SO17-002 (lot L17-0003), in warehouse WH01. Supplier S17-TEST and
-- customer C17-TEST with PO17-050 and SO17-050 (lots L17-0051/2) are StagingTests' own (each test
-- removes what it made and puts the lots back).
INSERT IGNORE INTO Counterparty (CpID, CompanyNm, Role, ActiveStatus, COID) VALUES
  ('S17-SUPP', 'Staging Supplier 17', 'S', 'A', '01'), ('C17-CUST', 'Staging Customer 17', 'C', 'A', '01'),
  ('S17-TEST', 'Staging Test Supplier 17', 'S', 'A', '01'), ('C17-TEST', 'Staging Test Customer 17', 'C', 'A', '01');
INSERT IGNORE INTO Address (CpID, Type, Address1, City, State, Zip) VALUES
  ('S17-SUPP', 'MAIN', '17 Fibre Road', 'Joliet', 'IL', '60431'), ('S17-SUPP', 'YARD', '18 Fibre Road', 'Joliet', 'IL', '60431'),
  ('C17-CUST', 'MAIN', '17 Mill Street', 'Aurora', 'IL', '60505'),
  ('S17-TEST', 'MAIN', '1 Test Road', 'Joliet', 'IL', '60431'), ('C17-TEST', 'MAIN', '2 Test Road', 'Aurora', 'IL', '60505');
INSERT IGNORE INTO PurchaseContract (PONumber, VendorID, PODesc) VALUES
  ('PO17-001', 'S17-SUPP', 'OCC and ONP'), ('PO17-002', 'S17-SUPP', 'Mixed paper'), ('PO17-050', 'S17-TEST', 'Tests');
INSERT IGNORE INTO PurchaseContractGrade (PO_ID, PONumber, GradeID, UnitType, Price, PriceUOM) VALUES
  (1701, 'PO17-001', 'OCC', 'BALE', 90, 'S'), (1702, 'PO17-001', 'ONP', 'BALE', 55, 'S'),
  (1703, 'PO17-002', 'MIX', 'GAYLORD', 30, 'S'),
  (1751, 'PO17-050', 'OCC', 'BALE', 90, 'S'), (1752, 'PO17-050', 'ONP', 'BALE', 55, 'S');
INSERT IGNORE INTO SalesOrder (SalesOrderNo, CpID, COID, CurrencyCd, DaysToPay, OnHold) VALUES
  ('SO17-001', 'C17-CUST', '01', 'USD', 30, 0), ('SO17-002', 'C17-CUST', '01', 'USD', 30, 0),
  ('SO17-050', 'C17-TEST', '01', 'USD', 30, 0);
INSERT IGNORE INTO SalesOrderDetail (PO_ID, SalesOrderNo, GradeID, UnitType, Price, PriceUOM, PODesc) VALUES
  (1711, 'SO17-001', 'OCC', 'BALE', 120, 'S', ''), (1712, 'SO17-001', 'ONP', 'BALE', 80, 'S', ''),
  (1713, 'SO17-002', 'OCC', 'BALE', 120, 'S', ''),
  (1761, 'SO17-050', 'OCC', 'BALE', 120, 'S', ''), (1762, 'SO17-050', 'MIX', 'BALE', 40, 'S', '');
INSERT IGNORE INTO Inventory (LotNo, RollNo, GradeID, UnitType, Units, NetWt, WtUOM, GrossWt, WarehouseCpID, WarehouseLocation,
  WarehouseBin, PackingSlipNo, ReservePONumber, DsgCpID, ReserveDate) VALUES
  ('L17-0001', 'S17-0001', 'OCC', 'BALE', 1, 1210, 'LBS', 1210, 'WH01', 'E1', '01', '', 'SO17-001', 'C17-CUST', '2026-12-01'),
  ('L17-0002', 'S17-0002', 'ONP', 'BALE', 1, 990, 'LBS', 990, 'WH01', 'E1', '02', '', 'SO17-001', 'C17-CUST', '2026-12-01'),
  ('L17-0003', 'S17-0003', 'OCC', 'BALE', 1, 1175, 'LBS', 1175, 'WH01', 'E2', '01', '', 'SO17-002', 'C17-CUST', '2026-12-02'),
  ('L17-0051', 'S17-0051', 'OCC', 'BALE', 1, 1100, 'LBS', 1100, 'WH01', 'E5', '01', '', 'SO17-050', 'C17-TEST', '2026-12-01'),
  ('L17-0052', 'S17-0052', 'MIX', 'BALE', 1, 700, 'LBS', 700, 'WH01', 'E5', '02', '', 'SO17-050', 'C17-TEST', '2026-12-01');
