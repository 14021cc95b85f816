USE eDock;
-- Plant shipping (bulk mode): sales orders shipped by release, the plant shipment (a BuySell
-- row of OrderType 'SHIPPING' with its lines in WksDetail), its delivery (WKSDelivery), containers and
-- GL distribution; the procedures PlantShipping.vb reaches; seed tickets 1500-1599.

-- A customer's sales order: its grades and prices (SalesOrderDetail, the order's "contract grades")
-- and its releases. Each release ships on one plant shipment (BuySell.OrderNo + RelNo), made the
-- first time the release is loaded. OnHold stops shipping (the prompt of q_GetDispatchWksInfoMulti).
CREATE TABLE IF NOT EXISTS SalesOrder (
  SalesOrderNo VARCHAR(30) NOT NULL PRIMARY KEY,
  CpID VARCHAR(20) NOT NULL,
  COID VARCHAR(10),
  CurrencyCd CHAR(3) NOT NULL DEFAULT 'USD',
  DaysToPay INT NOT NULL DEFAULT 0,
  OnHold BOOLEAN NOT NULL DEFAULT 0
);
CREATE TABLE IF NOT EXISTS SalesOrderDetail (
  PO_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  SalesOrderNo VARCHAR(30) NOT NULL,
  GradeID VARCHAR(20) NOT NULL,
  UnitType VARCHAR(20),
  Price DECIMAL(18,4) NOT NULL DEFAULT 0,
  PriceUOM VARCHAR(5) NOT NULL DEFAULT 'S',
  PODesc VARCHAR(100) NOT NULL DEFAULT '',
  KEY (SalesOrderNo)
);
CREATE TABLE IF NOT EXISTS SalesOrderRelease (
  SalesOrderNo VARCHAR(30) NOT NULL,
  RelNo VARCHAR(20) NOT NULL,
  WarehouseID VARCHAR(20),
  PRIMARY KEY (SalesOrderNo, RelNo)
);
-- Exchange rates: the rate of a currency from RateDt on (q_GetFxRate).
CREATE TABLE IF NOT EXISTS FxRate (
  CurrencyCd CHAR(3) NOT NULL,
  RateDt DATE NOT NULL,
  Rate DECIMAL(18,8) NOT NULL,
  PRIMARY KEY (CurrencyCd, RateDt)
);
-- Container records of a shipment (q_ContainerMgt_Reset clears them, q_InsertContainerShipping adds).
CREATE TABLE IF NOT EXISTS ContainerShipping (
  BuySellNo VARCHAR(20) NOT NULL,
  ContainerNo VARCHAR(30) NOT NULL,
  SealNo VARCHAR(30), BookingNo VARCHAR(30),
  NetWt DECIMAL(18,4), WtUOM VARCHAR(5), ShipWt DECIMAL(18,4),
  PRIMARY KEY (BuySellNo, ContainerNo)
);

-- Deliveries (the carrier's freight row of a worksheet) and GL distribution: made here if absent,
-- then each column added, so another tab's file may hold them too.
CREATE TABLE IF NOT EXISTS WKSDelivery (
  ItemID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  BuySellNo VARCHAR(20) NOT NULL,
  KEY (BuySellNo)
);
ALTER TABLE WKSDelivery ADD COLUMN IF NOT EXISTS VendorID VARCHAR(20),
  ADD COLUMN IF NOT EXISTS TrailerNo VARCHAR(30), ADD COLUMN IF NOT EXISTS DeliveryDT DATETIME,
  ADD COLUMN IF NOT EXISTS DeliveryTime DATETIME, ADD COLUMN IF NOT EXISTS Cost DECIMAL(18,4) DEFAULT 0,
  ADD COLUMN IF NOT EXISTS ChgToCustAmt DECIMAL(18,4) DEFAULT 0, ADD COLUMN IF NOT EXISTS Mileage DECIMAL(18,4) DEFAULT 0,
  ADD COLUMN IF NOT EXISTS PrintOnInvoice CHAR(1), ADD COLUMN IF NOT EXISTS FXAmount DECIMAL(18,4) DEFAULT 0,
  ADD COLUMN IF NOT EXISTS FXAmountCust DECIMAL(18,4) DEFAULT 0, ADD COLUMN IF NOT EXISTS PrePaidFreight DECIMAL(18,4) DEFAULT 0,
  ADD COLUMN IF NOT EXISTS Price DECIMAL(18,4) DEFAULT 0, ADD COLUMN IF NOT EXISTS PricePer VARCHAR(10),
  ADD COLUMN IF NOT EXISTS PriceCust DECIMAL(18,4) DEFAULT 0, ADD COLUMN IF NOT EXISTS PricePerCust VARCHAR(10),
  ADD COLUMN IF NOT EXISTS GLAcct VARCHAR(30), ADD COLUMN IF NOT EXISTS InvoiceDesc VARCHAR(100),
  ADD COLUMN IF NOT EXISTS FxRate DECIMAL(18,8) DEFAULT 1, ADD COLUMN IF NOT EXISTS CurrencyCd CHAR(3),
  ADD COLUMN IF NOT EXISTS CurrencyCdCust CHAR(3), ADD COLUMN IF NOT EXISTS Manifest VARCHAR(30),
  ADD COLUMN IF NOT EXISTS PayableNo VARCHAR(30), -- an AP payable made for the freight
  ADD COLUMN IF NOT EXISTS PaidDt DATETIME;       -- the carrier was paid
CREATE TABLE IF NOT EXISTS WksGLAcctDist (
  DistID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  BuySellNo VARCHAR(20) NOT NULL,
  KEY (BuySellNo)
);
ALTER TABLE WksGLAcctDist ADD COLUMN IF NOT EXISTS WksDetailID INT, ADD COLUMN IF NOT EXISTS DeliveryItemID INT,
  ADD COLUMN IF NOT EXISTS GLAcct VARCHAR(30), ADD COLUMN IF NOT EXISTS Amount DECIMAL(18,4);

-- Shared tables: the columns plant shipping reads and writes (names as the code's inline SQL has them).
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS RelNo VARCHAR(20), ADD COLUMN IF NOT EXISTS CurrencyCd CHAR(3),
  ADD COLUMN IF NOT EXISTS FxRate DECIMAL(18,8), ADD COLUMN IF NOT EXISTS TareDt DATETIME,
  ADD COLUMN IF NOT EXISTS GrossDt DATETIME, ADD COLUMN IF NOT EXISTS NetDt DATETIME,
  ADD COLUMN IF NOT EXISTS TareOper VARCHAR(60), ADD COLUMN IF NOT EXISTS ShippingDt DATETIME,
  ADD COLUMN IF NOT EXISTS DueDt DATETIME, ADD COLUMN IF NOT EXISTS BookingNo VARCHAR(30),
  ADD COLUMN IF NOT EXISTS RefSealNo VARCHAR(30), ADD COLUMN IF NOT EXISTS RefGradeID VARCHAR(20),
  ADD COLUMN IF NOT EXISTS RefCarrierID VARCHAR(20), ADD COLUMN IF NOT EXISTS PaidDt DATETIME;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS GradeID VARCHAR(20), ADD COLUMN IF NOT EXISTS InvoiceDesc VARCHAR(100),
  ADD COLUMN IF NOT EXISTS SWeightUOM VARCHAR(5), ADD COLUMN IF NOT EXISTS SPrice DECIMAL(18,4),
  ADD COLUMN IF NOT EXISTS SPriceUOM VARCHAR(5), ADD COLUMN IF NOT EXISTS SAmount DECIMAL(18,4),
  ADD COLUMN IF NOT EXISTS SFxAmount DECIMAL(18,4), ADD COLUMN IF NOT EXISTS SCurrencyCd CHAR(3),
  ADD COLUMN IF NOT EXISTS PPrice DECIMAL(18,4), ADD COLUMN IF NOT EXISTS PUOM VARCHAR(5),
  ADD COLUMN IF NOT EXISTS PAmount DECIMAL(18,4), ADD COLUMN IF NOT EXISTS PFxAmount DECIMAL(18,4),
  ADD COLUMN IF NOT EXISTS PCurrencyCd CHAR(3), ADD COLUMN IF NOT EXISTS PWeightUOM VARCHAR(5),
  ADD COLUMN IF NOT EXISTS SealNo VARCHAR(30), ADD COLUMN IF NOT EXISTS ContainerNo VARCHAR(30),
  ADD COLUMN IF NOT EXISTS Units DECIMAL(18,4), ADD COLUMN IF NOT EXISTS UnitType VARCHAR(20),
  ADD COLUMN IF NOT EXISTS SPO_ID INT, ADD COLUMN IF NOT EXISTS SPo VARCHAR(30), ADD COLUMN IF NOT EXISTS PPo VARCHAR(30),
  ADD COLUMN IF NOT EXISTS TareWt DECIMAL(18,4), ADD COLUMN IF NOT EXISTS TareWtPerUnit DECIMAL(18,4),
  ADD COLUMN IF NOT EXISTS RollWd DECIMAL(18,4), ADD COLUMN IF NOT EXISTS RollWdUOM VARCHAR(5),
  ADD COLUMN IF NOT EXISTS LinearLen DECIMAL(18,4), ADD COLUMN IF NOT EXISTS LengthUOM VARCHAR(5);
ALTER TABLE Grade ADD COLUMN IF NOT EXISTS GLAcct VARCHAR(30); -- sales GL account of a grade

DELIMITER //

-- Opens a plant shipment: p_BuySellNo is a shipment number or a sales order number; p_RelNo a release
-- of that order ('' = the shipment typed, or the order's first release). A release without a shipment
-- gets one. RS0 a prompt (text stops the load), RS1 the header, RS2 the lines, RS3 the delivery.
CREATE OR REPLACE PROCEDURE q_GetDispatchWksInfoMulti(p_BuySellNo VARCHAR(30), p_RelNo VARCHAR(20), p_Option VARCHAR(20))
BEGIN
  DECLARE v_Order, v_Rel VARCHAR(30);
  DECLARE v_No VARCHAR(20);
  DECLARE v_Prompt VARCHAR(255) DEFAULT '';
  SET p_BuySellNo = TRIM(IFNULL(p_BuySellNo, '')), p_RelNo = TRIM(IFNULL(p_RelNo, ''));
  SELECT BuySellNo, OrderNo, RelNo INTO v_No, v_Order, v_Rel FROM BuySell
  WHERE BuySellNo = p_BuySellNo AND OrderType = 'SHIPPING';
  IF v_No IS NULL AND EXISTS (SELECT 1 FROM SalesOrder WHERE SalesOrderNo = p_BuySellNo) THEN
    SET v_Order = p_BuySellNo;
    IF p_RelNo = '' THEN
      SELECT MIN(RelNo) INTO p_RelNo FROM SalesOrderRelease WHERE SalesOrderNo = v_Order;
      SET p_RelNo = IFNULL(p_RelNo, '');
    END IF;
  END IF;
  IF v_Order IS NOT NULL AND p_RelNo <> '' AND (v_No IS NULL OR IFNULL(v_Rel, '') <> p_RelNo) THEN
    SET v_No = NULL;
    SELECT MIN(BuySellNo) INTO v_No FROM BuySell WHERE OrderType = 'SHIPPING' AND OrderNo = v_Order AND RelNo = p_RelNo;
    IF v_No IS NULL AND NOT EXISTS (SELECT 1 FROM SalesOrderRelease WHERE SalesOrderNo = v_Order AND RelNo = p_RelNo) THEN
      SET v_Prompt = CONCAT('Release ', p_RelNo, ' is not on sales order ', v_Order, '.');
    END IF;
  END IF;
  IF v_Prompt = '' AND EXISTS (SELECT 1 FROM SalesOrder WHERE SalesOrderNo = v_Order AND OnHold = 1) THEN
    SET v_Prompt = CONCAT('Sales order ', v_Order, ' is on hold and can not be shipped.'), v_No = NULL;
  END IF;
  IF v_Prompt = '' AND EXISTS (SELECT 1 FROM BuySell WHERE BuySellNo = v_No AND WksStatus <> 'W') THEN
    SET v_Prompt = CONCAT('Shipment ', v_No, ' is closed and can not be changed.');
  END IF;
  IF v_Prompt = '' AND v_No IS NULL AND v_Order IS NOT NULL AND p_RelNo <> '' THEN
    SELECT GREATEST(IFNULL(MAX(CAST(BuySellNo AS UNSIGNED)), 0) + 1, 10000) INTO v_No FROM BuySell WHERE BuySellNo REGEXP '^[0-9]+$';
    INSERT INTO BuySell (BuySellNo, OrderType, OrderNo, RelNo, CpID, WarehouseID, COID, CurrencyCd, FxRate, WksStatus, ShippingOK)
    SELECT v_No, 'SHIPPING', o.SalesOrderNo, r.RelNo, o.CpID, r.WarehouseID, o.COID, o.CurrencyCd,
           IFNULL((SELECT Rate FROM FxRate WHERE CurrencyCd = o.CurrencyCd AND RateDt <= CURDATE() ORDER BY RateDt DESC LIMIT 1), 1),
           'W', '('
    FROM SalesOrder o JOIN SalesOrderRelease r ON r.SalesOrderNo = o.SalesOrderNo
    WHERE o.SalesOrderNo = v_Order AND r.RelNo = p_RelNo;
  END IF;
  IF v_Prompt <> '' THEN SET v_No = NULL; END IF;

  SELECT v_Prompt AS ShipPrompt;
  SELECT b.BuySellNo, c.CompanyNm AS Addr1, a.Address1 AS Addr2, NULL AS Addr3, a.City, a.State AS Region, a.Zip AS PostalCd,
         b.TareDt, b.GrossDt, b.NetDt, b.TareOper, b.ShippingOK, b.Notes, b.OrderNo AS SalesOrderNo, b.RelNo,
         b.RefSealNo AS SealNo, b.ShippingDt, b.BookingNo, b.EditStamp AS LastEdit, b.CpID, b.CurrencyCd
  FROM BuySell b
  LEFT JOIN Counterparty c ON c.CpID = b.CpID
  LEFT JOIN Address a ON a.CpID = b.CpID AND a.Type = 'MAIN'
  WHERE b.BuySellNo = v_No;
  SELECT d.GradeID, d.UnitType, d.Units, g.Description AS DESCRIPTION, d.InvoiceDesc, d.DetailID, d.SWeight AS sWeight,
         d.SPO_ID, d.TareWt, d.TareWtPerUnit
  FROM WksDetail d LEFT JOIN Grade g ON g.GradeID = d.GradeID
  WHERE d.BuySellNo = v_No ORDER BY d.DetailID;
  SELECT ItemID, TrailerNo, InvoiceDesc, VendorID FROM WKSDelivery WHERE BuySellNo = v_No ORDER BY ItemID LIMIT 1;
END//

-- One shipment line with its prices, currencies and rates (the rates are the shipment's).
CREATE OR REPLACE PROCEDURE q_EScale_GetWorksheetDetail(p_DetailID VARCHAR(20))
BEGIN
  SELECT d.DetailID, IFNULL(d.SCurrencyCd, b.CurrencyCd) AS SCurrencyCd, d.SPrice, d.SPriceUOM,
         IFNULL(d.PCurrencyCd, b.CurrencyCd) AS PCurrencyCd, d.PPrice, d.PUOM, d.RollWd, d.RollWdUOM, d.LinearLen,
         d.SPo AS SPO, d.PPo AS PPO, d.LengthUOM, IFNULL(b.FxRate, 1) AS FxRate, IFNULL(b.FxRate, 1) AS pFxRate,
         d.SPO_ID, d.SWeightUOM, d.GradeID
  FROM WksDetail d JOIN BuySell b ON b.BuySellNo = d.BuySellNo
  WHERE d.DetailID = p_DetailID;
END//

-- [0] the line's description (its invoice text, else the grade's), [3] its grade.
CREATE OR REPLACE PROCEDURE q_GetWksDetailsDescXP(p_DetailID INT)
BEGIN
  SELECT IFNULL(NULLIF(d.InvoiceDesc, ''), g.Description) AS Description, d.Units, d.UnitType, d.GradeID
  FROM WksDetail d LEFT JOIN Grade g ON g.GradeID = d.GradeID
  WHERE d.DetailID = p_DetailID;
END//

CREATE OR REPLACE PROCEDURE q_GetCurrency(p_BuySellNo VARCHAR(20))
BEGIN
  SELECT IFNULL(b.CurrencyCd, (SELECT CurrCode FROM SystemInfo WHERE ID = '00')) AS CurrencyCd
  FROM BuySell b WHERE b.BuySellNo = p_BuySellNo;
END//

-- The rate of p_CurrCode in force on p_TradeDate; NULL when there is none.
CREATE OR REPLACE PROCEDURE q_GetFxRate(p_CurrCode VARCHAR(3), p_TradeDate DATETIME, p_OrderNo VARCHAR(30), OUT p_ExchangeRate DECIMAL(18,8))
BEGIN
  SET p_ExchangeRate = (SELECT Rate FROM FxRate WHERE CurrencyCd = p_CurrCode AND RateDt <= IFNULL(p_TradeDate, NOW())
                        ORDER BY RateDt DESC LIMIT 1);
END//

-- Payment days of the shipment's sales order (0 without one).
CREATE OR REPLACE PROCEDURE q_GetWksDaysToPay(p_BuySellNo VARCHAR(20))
BEGIN
  SELECT IFNULL((SELECT o.DaysToPay FROM BuySell b JOIN SalesOrder o ON o.SalesOrderNo = b.OrderNo
                 WHERE b.BuySellNo = p_BuySellNo), 0) AS DaysToPay;
END//

-- A new shipment line (OldDetailID other than 0 replaces that line); its DetailID comes back.
CREATE OR REPLACE PROCEDURE q_SaveWksDetail_Shipping(p_OldDetailID INT, p_BuySellNo VARCHAR(20), p_GradeID VARCHAR(20),
  p_InvDesc VARCHAR(100), p_SWeight DOUBLE, p_SWeightUOM VARCHAR(5), p_SPrice DOUBLE, p_SPriceUOM VARCHAR(5),
  p_SAmount DOUBLE, p_PPrice DOUBLE, p_PUOM VARCHAR(5), p_PAmount DOUBLE, p_PWeight DOUBLE, p_PWeightUOM VARCHAR(5),
  p_SCurrencyCd VARCHAR(3), p_SFxAmount DOUBLE, p_PCurrencyCd VARCHAR(3), p_PFxAmount DOUBLE, p_RollWd DOUBLE,
  p_RollWdUOM VARCHAR(5), p_SealNo VARCHAR(30), p_LinearLen VARCHAR(20), p_SPo VARCHAR(30), p_PPo VARCHAR(30),
  p_UnitType VARCHAR(20), p_Units DOUBLE, p_CntrNo VARCHAR(30), p_LengthUOM VARCHAR(5), p_TareWt DOUBLE,
  p_TareWtPerUnit DOUBLE, p_SPOID VARCHAR(20), OUT p_DetailID INT)
BEGIN
  IF IFNULL(p_OldDetailID, 0) <> 0 THEN
    DELETE FROM WksDetail WHERE DetailID = p_OldDetailID;
  END IF;
  INSERT INTO WksDetail (BuySellNo, GradeID, InvoiceDesc, SWeight, SWeightUOM, SPrice, SPriceUOM, SAmount, PPrice, PUOM,
    PAmount, PWeight, PWeightUOM, SCurrencyCd, SFxAmount, PCurrencyCd, PFxAmount, RollWd, RollWdUOM, SealNo, LinearLen,
    SPo, PPo, UnitType, Units, ContainerNo, LengthUOM, TareWt, TareWtPerUnit, SPO_ID)
  VALUES (p_BuySellNo, p_GradeID, p_InvDesc, p_SWeight, p_SWeightUOM, p_SPrice, p_SPriceUOM, p_SAmount, p_PPrice, p_PUOM,
    p_PAmount, p_PWeight, p_PWeightUOM, p_SCurrencyCd, p_SFxAmount, p_PCurrencyCd, p_PFxAmount, p_RollWd, p_RollWdUOM,
    p_SealNo, NULLIF(p_LinearLen, ''), p_SPo, p_PPo, p_UnitType, p_Units, p_CntrNo, p_LengthUOM, p_TareWt, p_TareWtPerUnit,
    NULLIF(NULLIF(TRIM(IFNULL(p_SPOID, '')), ''), '0'));
  SET p_DetailID = LAST_INSERT_ID();
END//

-- The shipment's reference fields follow its delivery: equipment (trailer) number and carrier.
CREATE OR REPLACE PROCEDURE q_UpdateWksRefBuckets_Delivery(p_BuySellNo VARCHAR(20), p_TrailerNo VARCHAR(30))
BEGIN
  UPDATE BuySell b SET RefEquipNo = p_TrailerNo,
    RefCarrierID = (SELECT VendorID FROM WKSDelivery WHERE BuySellNo = b.BuySellNo ORDER BY ItemID LIMIT 1)
  WHERE b.BuySellNo = p_BuySellNo;
END//

CREATE OR REPLACE PROCEDURE q_ContainerMgt_Reset(p_BuySellNo VARCHAR(20))
BEGIN
  DELETE FROM ContainerShipping WHERE BuySellNo = p_BuySellNo;
END//

CREATE OR REPLACE PROCEDURE q_InsertContainerShipping(p_BuySellNo VARCHAR(20), p_CntNo VARCHAR(30), p_SealNo VARCHAR(30),
  p_BookingNo VARCHAR(30), p_NetWt DOUBLE, p_WtUOM VARCHAR(5), p_ShipWt DOUBLE)
BEGIN
  REPLACE INTO ContainerShipping (BuySellNo, ContainerNo, SealNo, BookingNo, NetWt, WtUOM, ShipWt)
  VALUES (p_BuySellNo, p_CntNo, p_SealNo, p_BookingNo, p_NetWt, p_WtUOM, p_ShipWt);
END//

-- GL distribution of a worksheet: each line to its grade's sales account, each delivery to its own.
CREATE OR REPLACE PROCEDURE IP_AssignGLAcctDist(p_BuySellNo VARCHAR(20), p_A VARCHAR(30), p_B VARCHAR(30), p_C VARCHAR(30))
BEGIN
  DELETE FROM WksGLAcctDist WHERE BuySellNo = p_BuySellNo;
  INSERT INTO WksGLAcctDist (BuySellNo, WksDetailID, GLAcct, Amount)
  SELECT d.BuySellNo, d.DetailID, g.GLAcct, IFNULL(d.SAmount, 0)
  FROM WksDetail d LEFT JOIN Grade g ON g.GradeID = d.GradeID WHERE d.BuySellNo = p_BuySellNo;
  INSERT INTO WksGLAcctDist (BuySellNo, DeliveryItemID, GLAcct, Amount)
  SELECT BuySellNo, ItemID, GLAcct, IFNULL(Cost, 0) FROM WKSDelivery WHERE BuySellNo = p_BuySellNo;
END//

-- 1 when the worksheet's delivery by that carrier (its id or name) has been paid.
CREATE OR REPLACE PROCEDURE q_IsCarrierPaid(p_BuySellNo VARCHAR(20), p_CPID VARCHAR(100), OUT p_ReturnID INT)
BEGIN
  SET p_ReturnID = IF(EXISTS (SELECT 1 FROM WKSDelivery w LEFT JOIN Counterparty c ON c.CpID = w.VendorID
                              WHERE w.BuySellNo = p_BuySellNo AND w.PaidDt IS NOT NULL
                                AND (w.VendorID = p_CPID OR c.CompanyNm = p_CPID OR w.InvoiceDesc = p_CPID)), 1, 0);
END//

DELIMITER ;

-- Seed: customer C15-CUST; sales order S15-0001 in CAD (grades OCC and ONP) with releases 1 (shipment
-- 1501: two bale lines, carrier CARR01 with trailer TR-1501), 2 (no shipment yet) and 3 (shipment 1503,
-- closed); S15-0002 on hold.
INSERT IGNORE INTO Counterparty (CpID, CompanyNm, Role, ActiveStatus, COID, GLAcct) VALUES
  ('C15-CUST', 'Lakeside Paper Mill', 'C', 'A', '01', NULL);
INSERT IGNORE INTO Address (CpID, Type, Address1, City, State, Zip) VALUES
  ('C15-CUST', 'MAIN', '15 Mill Road', 'Peoria', 'IL', '61602');
INSERT IGNORE INTO FxRate (CurrencyCd, RateDt, Rate) VALUES ('CAD', '2020-01-01', 0.74);
INSERT IGNORE INTO SalesOrder (SalesOrderNo, CpID, COID, CurrencyCd, DaysToPay, OnHold) VALUES
  ('S15-0001', 'C15-CUST', '01', 'CAD', 30, 0), ('S15-0002', 'C15-CUST', '01', 'USD', 30, 1);
INSERT IGNORE INTO SalesOrderDetail (PO_ID, SalesOrderNo, GradeID, UnitType, Price, PriceUOM, PODesc) VALUES
  (1501, 'S15-0001', 'OCC', 'BALE', 95, 'S', ''), (1502, 'S15-0001', 'ONP', 'BALE', 80, 'S', ''),
  (1503, 'S15-0002', 'MIX', 'BALE', 60, 'S', '');
INSERT IGNORE INTO SalesOrderRelease (SalesOrderNo, RelNo, WarehouseID) VALUES
  ('S15-0001', '1', 'WH01'), ('S15-0001', '2', 'WH01'), ('S15-0001', '3', 'WH01'), ('S15-0002', '1', 'WH01');
INSERT IGNORE INTO BuySell (BuySellNo, OrderType, OrderNo, RelNo, CpID, WarehouseID, COID, CurrencyCd, FxRate, WksStatus,
  ShippingOK, ShippingDt, Notes, EditStamp, NetWt, RefEquipNo, RefCarrierID) VALUES
  ('1501', 'SHIPPING', 'S15-0001', '1', 'C15-CUST', 'WH01', '01', 'CAD', 0.74, 'W', '(', CURDATE(), '', 1, 38000, 'TR-1501', 'CARR01'),
  ('1503', 'SHIPPING', 'S15-0001', '3', 'C15-CUST', 'WH01', '01', 'CAD', 0.74, 'I', 'S', CURDATE(), '', 1, 0, NULL, NULL);
INSERT IGNORE INTO WksDetail (DetailID, BuySellNo, GradeID, InvoiceDesc, SWeight, SWeightUOM, SPrice, SPriceUOM, SAmount,
  SCurrencyCd, PWeight, PWeightUOM, Units, UnitType, SPO_ID, SPo, TareWt, TareWtPerUnit) VALUES
  (1501, '1501', 'OCC', 'Old Corrugated Containers', 22000, 'L', 95, 'S', 1045, 'CAD', 22000, 'L', 20, 'BALE', 1501, 'S15-0001', 0, 0),
  (1502, '1501', 'ONP', 'Old Newsprint', 16000, 'L', 80, 'S', 640, 'CAD', 16000, 'L', 16, 'BALE', 1502, 'S15-0001', 0, 0);
INSERT IGNORE INTO WKSDelivery (ItemID, BuySellNo, VendorID, TrailerNo, DeliveryDT, DeliveryTime, PrintOnInvoice, PricePer,
  PricePerCust, GLAcct, InvoiceDesc, FxRate, CurrencyCd, CurrencyCdCust) VALUES
  (1501, '1501', 'CARR01', 'TR-1501', CURDATE(), CURDATE(), 'Y', '(na)', '(na)', '5100', '', 1, 'CAD', 'CAD');
