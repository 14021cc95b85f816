USE eDock;
-- Staging tab (issue 17): purchase and sales orders with their lines, the order list of an account,
-- and a new (staged) receiving or shipping worksheet made from an order; seed accounts and orders 17.

-- Orders: OrderType 'PO' (purchase order of a supplier: receiving) or 'SO' (sales order of a
-- customer: shipping), at one of the account's locations (Address.Type) and a warehouse. Status
-- 'O' open (listed), 'C' closed. A purchase order line is a grade, packaging, units, weight and
-- price; a sales order line names the inventory lot sold (LotNo), which is reserved for the order.
CREATE TABLE IF NOT EXISTS TradeOrder (
  OrderNo VARCHAR(30) NOT NULL PRIMARY KEY,
  OrderType CHAR(2) NOT NULL,
  CpID VARCHAR(20) NOT NULL, AddressType VARCHAR(100), WarehouseID VARCHAR(20), COID VARCHAR(10),
  OrderDt DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP, Status CHAR(1) NOT NULL DEFAULT 'O',
  Comment VARCHAR(255),
  KEY (CpID)
);
CREATE TABLE IF NOT EXISTS TradeOrderLine (
  OrderLineID INT NOT NULL PRIMARY KEY,
  OrderNo VARCHAR(30) NOT NULL, LineNo INT NOT NULL,
  GradeID VARCHAR(20), UnitType VARCHAR(20), Units INT NOT NULL DEFAULT 0,
  Weight DECIMAL(18,4) NOT NULL DEFAULT 0, WtUOM VARCHAR(5) NOT NULL DEFAULT 'LBS',
  Price DECIMAL(18,6), PriceUOM VARCHAR(5), LotNo VARCHAR(30),
  KEY (OrderNo)
);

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

-- The open orders of an account: p_Prefix 'PO' (receiving) or 'SO' (shipping).
CREATE OR REPLACE PROCEDURE q_eDock_GetOrderNos(p_CpID VARCHAR(20), p_Prefix VARCHAR(10))
BEGIN
  SELECT OrderNo FROM TradeOrder
  WHERE CpID = p_CpID AND OrderType = p_Prefix AND Status = 'O'
  ORDER BY OrderNo;
END//

-- A new worksheet (WksStatus 'W', open) of the activity (RECEIVING / SHIPPING) for the account and
-- its location, in the warehouse named, dated p_RcvDt, with the order's lines: a purchase order's
-- lines as receiving lines (grade, packaging, units, weight, price); a sales order's lots that are
-- in stock in that warehouse picked onto it, as the Shipping tab's pick list keeps them. Returns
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
           COALESCE((SELECT COID FROM TradeOrder WHERE OrderNo = vOrder), (SELECT COID FROM Counterparty WHERE CpID = p_CpID)), 'W', '(';
    IF p_Activity = 'RECEIVING' THEN
      INSERT INTO WksDetail (BuySellNo, GradeID, UnitType, Units, PWeight, PWeightUOM, PPO, PPrice, PUOM)
      SELECT vNo, l.GradeID, l.UnitType, l.Units, l.Weight, l.WtUOM, l.OrderNo, l.Price, l.PriceUOM
      FROM TradeOrderLine l JOIN TradeOrder o ON o.OrderNo = l.OrderNo
      WHERE o.OrderNo = vOrder AND o.OrderType = 'PO' AND o.CpID = p_CpID
      ORDER BY l.LineNo;
    ELSE
      INSERT INTO WksDetail (BuySellNo, LotNo, GradeID, SWeight, SWeightUOM, UnitType, Units, RollNo)
      SELECT vNo, i.LotNo, i.GradeID, i.NetWt, i.WtUOM, i.UnitType, i.Units, i.RollNo
      FROM TradeOrderLine l JOIN TradeOrder o ON o.OrderNo = l.OrderNo JOIN Inventory i ON i.LotNo = l.LotNo
      WHERE o.OrderNo = vOrder AND o.OrderType = 'SO' AND o.CpID = p_CpID
        AND IFNULL(i.PackingSlipNo, '') = '' AND i.WarehouseCpID <=> vWhse
      ORDER BY l.LineNo;
      UPDATE Inventory i JOIN WksDetail d ON d.LotNo = i.LotNo AND d.BuySellNo = vNo SET i.PackingSlipNo = vNo;
    END IF;
    UPDATE BuySell b SET NetWt = (SELECT IFNULL(SUM(IF(p_Activity = 'SHIPPING', d.SWeight, d.PWeight)), 0)
                                  FROM WksDetail d WHERE d.BuySellNo = vNo)
    WHERE b.BuySellNo = vNo;
    CALL LogEvent(p_UserID, '', 'BUYSELL', vNo, 'CREATE', CONCAT('Staged by eDock from order ', vOrder, '.'), 'WORK', 0);
    SELECT vNo AS BuySellNo;
  END IF;
END//

-- Needed here; owned by issue 14 (the lead keeps one copy at merge)
-- (IF NOT EXISTS: the owner's copy, from an earlier file, is kept.)
-- A counterparty's locations: type (shown), number, city, state, zip.
CREATE PROCEDURE IF NOT EXISTS q_GetAddress(p_CpID VARCHAR(20), p_Inactive VARCHAR(1))
BEGIN
  SELECT Type, ROW_NUMBER() OVER (ORDER BY Type) AS AddressNo, City, State, Zip
  FROM Address WHERE CpID = p_CpID ORDER BY Type;
END//

-- Needed here; owned by issue 14 (the lead keeps one copy at merge)
-- (IF NOT EXISTS: the owner's copy, from an earlier file, is kept.)
-- The purchase order (number, PO) of a supplier's location open on a date; with p_UseExactMatch 0
-- an order of the supplier without a location also fits. (Staging.FillPO, which no code calls.)
CREATE PROCEDURE IF NOT EXISTS q_GetDispatchContract(p_RcvDt VARCHAR(30), p_CpID VARCHAR(20), p_AddressType VARCHAR(100),
  p_COID VARCHAR(10), p_UseExactMatch INT)
BEGIN
  SELECT OrderNo AS ContractNo, OrderNo AS PONo FROM TradeOrder
  WHERE OrderType = 'PO' AND Status = 'O' AND CpID = p_CpID
    AND (IFNULL(p_COID, '') = '' OR IFNULL(COID, '') IN ('', p_COID))
    AND (IFNULL(AddressType, '') = IFNULL(p_AddressType, '')
         OR (IFNULL(p_UseExactMatch, 0) = 0 AND IFNULL(AddressType, '') = ''))
  ORDER BY IF(IFNULL(AddressType, '') = IFNULL(p_AddressType, ''), 0, 1), OrderDt DESC
  LIMIT 1;
END//

DELIMITER ;

-- Seed: worksheet numbers of staged worksheets start after 20000 (clear of every seed range).
INSERT IGNORE INTO SystemID (TableNm, LastID) VALUES ('BuySell', 20000);
-- Two accounts at location MAIN (and a second location YARD): supplier S17-SUPP with purchase
-- orders PO17-001 (two lines) and PO17-002 (one line), customer C17-CUST with sales orders SO17-001
-- (two lots reserved, L17-0001/2) and SO17-002 (one lot, L17-0003), all in warehouse WH01.
-- Supplier S17-TEST and customer C17-TEST with PO17-050 and SO17-050 (lots L17-0051/2) are
-- StagingTests' own (each test removes what it made and puts the lots back).
INSERT IGNORE INTO Counterparty (CpID, CompanyNm, Role, ActiveStatus, COID) VALUES
  ('S17-SUPP', 'Staging Supplier 17', 'S', 'A', '01'), ('C17-CUST', 'Staging Customer 17', 'C', 'A', '01'),
  ('S17-TEST', 'Staging Test Supplier 17', 'S', 'A', '01'), ('C17-TEST', 'Staging Test Customer 17', 'C', 'A', '01');
INSERT IGNORE INTO Address (CpID, Type, Address1, City, State, Zip) VALUES
  ('S17-SUPP', 'MAIN', '17 Fibre Road', 'Joliet', 'IL', '60431'), ('S17-SUPP', 'YARD', '18 Fibre Road', 'Joliet', 'IL', '60431'),
  ('C17-CUST', 'MAIN', '17 Mill Street', 'Aurora', 'IL', '60505'),
  ('S17-TEST', 'MAIN', '1 Test Road', 'Joliet', 'IL', '60431'), ('C17-TEST', 'MAIN', '2 Test Road', 'Aurora', 'IL', '60505');
INSERT IGNORE INTO TradeOrder (OrderNo, OrderType, CpID, AddressType, WarehouseID, COID, OrderDt, Status, Comment) VALUES
  ('PO17-001', 'PO', 'S17-SUPP', 'MAIN', 'WH01', '01', '2026-12-01', 'O', 'OCC and ONP'),
  ('PO17-002', 'PO', 'S17-SUPP', 'MAIN', 'WH01', '01', '2026-12-02', 'O', 'Mixed paper'),
  ('PO17-009', 'PO', 'S17-SUPP', 'MAIN', 'WH01', '01', '2026-10-01', 'C', 'Closed'),
  ('SO17-001', 'SO', 'C17-CUST', 'MAIN', 'WH01', '01', '2026-12-01', 'O', 'Two bales'),
  ('SO17-002', 'SO', 'C17-CUST', 'MAIN', 'WH01', '01', '2026-12-02', 'O', 'One bale'),
  ('PO17-050', 'PO', 'S17-TEST', 'MAIN', 'WH01', '01', '2026-12-01', 'O', 'Tests'),
  ('SO17-050', 'SO', 'C17-TEST', 'MAIN', 'WH01', '01', '2026-12-01', 'O', 'Tests');
INSERT IGNORE INTO TradeOrderLine (OrderLineID, OrderNo, LineNo, GradeID, UnitType, Units, Weight, WtUOM, Price, PriceUOM, LotNo) VALUES
  (1701, 'PO17-001', 1, 'OCC', 'BALE', 20, 24000, 'LBS', 90, 'S', NULL),
  (1702, 'PO17-001', 2, 'ONP', 'BALE', 10, 11000, 'LBS', 55, 'S', NULL),
  (1703, 'PO17-002', 1, 'MIX', 'GAYLORD', 8, 4000, 'LBS', 30, 'S', NULL),
  (1704, 'PO17-009', 1, 'OCC', 'BALE', 1, 1000, 'LBS', 90, 'S', NULL),
  (1711, 'SO17-001', 1, 'OCC', 'BALE', 1, 1210, 'LBS', 120, 'S', 'L17-0001'),
  (1712, 'SO17-001', 2, 'ONP', 'BALE', 1, 990, 'LBS', 80, 'S', 'L17-0002'),
  (1713, 'SO17-002', 1, 'OCC', 'BALE', 1, 1175, 'LBS', 120, 'S', 'L17-0003'),
  (1751, 'PO17-050', 1, 'OCC', 'BALE', 5, 6000, 'LBS', 90, 'S', NULL),
  (1752, 'PO17-050', 2, 'ONP', 'BALE', 3, 3300, 'LBS', 55, 'S', NULL),
  (1761, 'SO17-050', 1, 'OCC', 'BALE', 1, 1100, 'LBS', 120, 'S', 'L17-0051'),
  (1762, 'SO17-050', 2, 'MIX', 'BALE', 1, 700, 'LBS', 40, 'S', 'L17-0052');
INSERT IGNORE INTO Inventory (LotNo, RollNo, GradeID, UnitType, Units, NetWt, WtUOM, GrossWt, WarehouseCpID, WarehouseLocation,
  WarehouseBin, PackingSlipNo, ReservePONumber, DsgCpID, ReserveDate) VALUES
  ('L17-0001', 'S17-0001', 'OCC', 'BALE', 1, 1210, 'LBS', 1210, 'WH01', 'E1', '01', '', 'SO17-001', 'C17-CUST', '2026-12-01'),
  ('L17-0002', 'S17-0002', 'ONP', 'BALE', 1, 990, 'LBS', 990, 'WH01', 'E1', '02', '', 'SO17-001', 'C17-CUST', '2026-12-01'),
  ('L17-0003', 'S17-0003', 'OCC', 'BALE', 1, 1175, 'LBS', 1175, 'WH01', 'E2', '01', '', 'SO17-002', 'C17-CUST', '2026-12-02'),
  ('L17-0051', 'S17-0051', 'OCC', 'BALE', 1, 1100, 'LBS', 1100, 'WH01', 'E5', '01', '', 'SO17-050', 'C17-TEST', '2026-12-01'),
  ('L17-0052', 'S17-0052', 'MIX', 'BALE', 1, 700, 'LBS', 700, 'WH01', 'E5', '02', '', 'SO17-050', 'C17-TEST', '2026-12-01');
