USE eDock;
-- Serial receiving: ticket header, item lines, lots, contracts, expenses, and the procedures the Receiving tab calls.

-- Receiving ticket header columns (BuySell). ShippingDt is the receive date; ShippingOK the eDock status.
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS ShippingDt DATETIME NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS CarrierID VARCHAR(20) NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS BLNo VARCHAR(30) NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS TareWt DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS GrossWt DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS GrossDt DATETIME NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS TareDt DATETIME NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS InvoiceDesc VARCHAR(100) NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS InvoiceDt DATETIME NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS Buyer VARCHAR(60) NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS CurrencyCd CHAR(3) NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS FxRate DECIMAL(18,8) NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS PFreightChg DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS ReferrerNo2 VARCHAR(30) NULL;

-- Item lines (WksDetail): the columns q_SaveWksDetail writes.
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS LotNo VARCHAR(30) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS GradeID VARCHAR(20) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS InvoiceDesc VARCHAR(100) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS SWeightUOM VARCHAR(5) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS SPrice DECIMAL(18,6) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS SPriceUOM VARCHAR(5) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS SAmount DECIMAL(18,4) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS SFxAmount DECIMAL(18,4) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS PPrice DECIMAL(18,6) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS PUOM VARCHAR(5) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS PAmount DECIMAL(18,4) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS PFxAmount DECIMAL(18,4) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS PWeightUOM VARCHAR(5) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS CurrencyCd CHAR(3) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS Spec VARCHAR(255) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS UnitType VARCHAR(20) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS Units INT NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS WarehouseLocation VARCHAR(50) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS WarehouseBin VARCHAR(50) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS Comment VARCHAR(255) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS TareWt DECIMAL(18,4) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS GrossWt DECIMAL(18,4) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS InvClass VARCHAR(20) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS `Condition` VARCHAR(30) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS Finish VARCHAR(30) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS Color VARCHAR(30) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS SheetGrain VARCHAR(30) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS PPO VARCHAR(30) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS PPO_ID VARCHAR(20) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS RollNo VARCHAR(30) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS ChkPrinted INT NOT NULL DEFAULT 0; -- 1 = label printed / item scan-confirmed
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS BasisWt DECIMAL(18,4) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS BasisWtUOM VARCHAR(10) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS Caliper DECIMAL(18,4) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS Diameter DECIMAL(18,4) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS DiameterUOM VARCHAR(10) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS RollWd DECIMAL(18,4) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS RollWdUOM VARCHAR(10) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS CoreSize DECIMAL(18,4) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS CoreSizeUOM VARCHAR(10) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS LinearLen DECIMAL(18,4) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS LengthUOM VARCHAR(10) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS ContainerNo VARCHAR(30) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS SealNo VARCHAR(30) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS DsgSONo VARCHAR(30) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS DesignatedCpID VARCHAR(20) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS SheetSize VARCHAR(30) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS SheetSizeUOM VARCHAR(10) NULL;

-- Lots (Inventory): what q_SaveInventory writes when a receipt is posted.
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS BuySellNo VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS VendorID VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS GradeID VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS UnitType VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Units INT NOT NULL DEFAULT 0;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS NetWt DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WtUOM VARCHAR(5) NOT NULL DEFAULT 'LBS';
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Price DECIMAL(18,10) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS PriceUOM VARCHAR(5) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS RcvDt DATETIME NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS FreightCost DECIMAL(18,4) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WarehouseCpID VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS RollNo VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS COID VARCHAR(10) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Color VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS InvClass VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS `Condition` VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Finish VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WarehouseLocation VARCHAR(50) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WarehouseBin VARCHAR(50) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Comment VARCHAR(255) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS TareWt DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS GrossWt DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS CurrencyCd CHAR(3) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS FxRate DECIMAL(18,8) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS InvValue DECIMAL(18,4) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS PONumber VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS PackingSlipNo VARCHAR(20) NULL DEFAULT ''; -- set when the lot is shipped (sold)

-- Purchase contracts (POs) and their grades, for the item panel's contract button.
CREATE TABLE IF NOT EXISTS PurchaseContract (
  PONumber VARCHAR(30) NOT NULL PRIMARY KEY,
  VendorID VARCHAR(20), PODesc VARCHAR(100)
);
CREATE TABLE IF NOT EXISTS PurchaseContractGrade (
  PO_ID INT NOT NULL PRIMARY KEY,
  PONumber VARCHAR(30) NOT NULL,
  GradeID VARCHAR(20) NOT NULL, UnitType VARCHAR(20), Price DECIMAL(18,6), PriceUOM VARCHAR(5),
  `Condition` VARCHAR(30), Finish VARCHAR(30), Color VARCHAR(30), SheetGrain VARCHAR(30), Specifications VARCHAR(100),
  BasisWt DECIMAL(18,4), BasisWtUOM VARCHAR(10), Diameter DECIMAL(18,4), DiameterUOM VARCHAR(10),
  RollWd DECIMAL(18,4), RollWdUOM VARCHAR(10), CoreSize DECIMAL(18,4), CoreSizeUOM VARCHAR(10), Caliper DECIMAL(18,4),
  LinearLen DECIMAL(18,4), LengthUOM VARCHAR(10), Melt VARCHAR(30),
  KEY (PONumber)
);

-- Ticket expenses (freight and other costs) and their allocation to lots when a receipt is posted.
CREATE TABLE IF NOT EXISTS WksExpense (
  ExpenseID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  BuySellNo VARCHAR(20) NOT NULL, VendorID VARCHAR(20), GLAcct VARCHAR(30), Cost DECIMAL(18,4) NOT NULL DEFAULT 0,
  KEY (BuySellNo)
);
CREATE TABLE IF NOT EXISTS BuySell_LotExpAlloc (
  AllocID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  BuySellNo VARCHAR(20) NOT NULL, LotNo VARCHAR(30), GLAcct VARCHAR(30), Amount DECIMAL(18,4), VendorID VARCHAR(20),
  KEY (BuySellNo)
);

DELIMITER //

-- eDock status text <-> ShippingOK code.
CREATE OR REPLACE FUNCTION f_eDockStatusCd(p_Status VARCHAR(20)) RETURNS CHAR(1) DETERMINISTIC
BEGIN
  RETURN CASE UPPER(TRIM(IFNULL(p_Status, ''))) WHEN 'SCALED' THEN 'S' WHEN 'STARTED' THEN 'A'
         WHEN 'COMPLETED' THEN 'R' WHEN 'POSTED' THEN 'R' ELSE '(' END;
END//

-- The receiving ticket: RS0 the header (ordinals 0-21, then CurrencyCd, FxRate), RS1 its lines
-- (ordinals 0-42 in the order Receiving.Properties puts them into the line tag, then SheetSize, SheetSizeUOM).
CREATE OR REPLACE PROCEDURE q_eDock_GetReceipt(p_BuySellNo VARCHAR(20))
BEGIN
  SELECT CASE WHEN b.WksStatus = 'I' THEN 'POSTED'
              ELSE CASE b.ShippingOK WHEN 'S' THEN 'SCALED' WHEN 'A' THEN 'STARTED' WHEN 'R' THEN 'COMPLETED' ELSE 'OPEN' END
         END AS StatusCode,
         IFNULL(b.ShippingDt, b.CreateDt) AS ReceiveDt, b.CpID AS SupplierID, c.CompanyNm AS SupplierNm,
         IFNULL(b.CarrierID, '') AS CarrierID, IFNULL(b.RefEquipNo, '') AS EquipNo, IFNULL(b.BLNo, '') AS BOL,
         IF(b.WksStatus = 'I', 'I', '') AS InvoiceStatus, b.EditStamp,
         b.TareWt, b.GrossWt, GREATEST(b.GrossWt - b.TareWt, 0) AS NetWt,
         COALESCE(NULLIF(b.RefPONo, ''), b.OrderNo, '') AS OrderNo, IFNULL(b.Comment, '') AS Comments,
         IFNULL(b.Buyer, '') AS Buyer, '' AS SellingLinkNo, IFNULL(b.OrderNo, '') AS RefNo1,
         b.GrossDt, b.TareDt, b.BuySellNo AS RefNo, IFNULL(b.OrderNo, '') AS DisplayRefNo,
         IFNULL(b.InvoiceDesc, cr.CompanyNm) AS CarrierNm,
         IFNULL(b.CurrencyCd, (SELECT CurrCode FROM SystemInfo WHERE ID = '00')) AS CurrencyCd, IFNULL(b.FxRate, 1) AS FxRate
  FROM BuySell b
  LEFT JOIN Counterparty c ON c.CpID = b.CpID
  LEFT JOIN Counterparty cr ON cr.CpID = b.CarrierID
  WHERE b.BuySellNo = p_BuySellNo;

  SELECT d.DetailID, IFNULL(d.LotNo, ''), IFNULL(d.GradeID, ''), IFNULL(g.Description, d.GradeID) AS GradeDesc,
         IFNULL(d.UnitType, ''), IFNULL(u.UnitType, '') AS UnitName, CAST(IFNULL(d.Units, 0) AS SIGNED) AS Units,
         IFNULL(d.Spec, ''), IFNULL(d.WarehouseLocation, ''), IFNULL(d.WarehouseBin, ''),
         IFNULL(d.PWeight, 0), IFNULL(d.PWeightUOM, ''), IFNULL(d.Comment, ''), d.TareWt, d.GrossWt,
         IFNULL(d.InvClass, ''), IFNULL(d.`Condition`, ''), IFNULL(d.Finish, ''), IFNULL(d.Color, ''), IFNULL(d.SheetGrain, ''),
         IFNULL(d.PPO, ''), d.PPO_ID, d.PPrice, IFNULL(d.PUOM, ''), IFNULL(d.RollNo, ''),
         IF(d.ChkPrinted = 1, 'True', 'False') AS ChkPrinted,
         d.BasisWt, IFNULL(d.BasisWtUOM, ''), d.Caliper, d.Diameter, IFNULL(d.DiameterUOM, ''),
         d.RollWd, IFNULL(d.RollWdUOM, ''), d.CoreSize, IFNULL(d.CoreSizeUOM, ''), d.LinearLen, IFNULL(d.LengthUOM, ''),
         IFNULL(d.InvoiceDesc, ''), IFNULL(d.ContainerNo, ''), IFNULL(d.DsgSONo, ''), IFNULL(d.DesignatedCpID, ''),
         IFNULL(d.SealNo, ''), IFNULL(d.InvoiceDesc, '') AS Desc2,
         IFNULL(d.SheetSize, '') AS SheetSize, IFNULL(d.SheetSizeUOM, '') AS SheetSizeUOM
  FROM WksDetail d
  LEFT JOIN Grade g ON g.GradeID = d.GradeID
  LEFT JOIN UnitType u ON u.TypeID = d.UnitType
  WHERE d.BuySellNo = p_BuySellNo
  ORDER BY d.DetailID;
END//

-- The ticket's header as the posting of a receipt needs it.
CREATE OR REPLACE PROCEDURE q_eDock_GetWks(p_BuySellNo VARCHAR(20))
BEGIN
  SELECT IFNULL(CpID, '') AS VendorID, IFNULL(COID, '') AS COID, PFreightChg, ReferrerNo2
  FROM BuySell WHERE BuySellNo = p_BuySellNo;
END//

-- Saves the receiving header; each save moves the edit stamp on. p_Invoice = 1 posts the receipt.
CREATE OR REPLACE PROCEDURE q_eDock_SaveReceipt(p_BuySellNo VARCHAR(20), p_WarehouseStatus VARCHAR(20), p_ShippingDt VARCHAR(30),
  p_CarrierID VARCHAR(20), p_EquipNo VARCHAR(30), p_BOL VARCHAR(30), p_TareWt DOUBLE, p_GrossWt DOUBLE, p_NetWt DOUBLE,
  p_Comments VARCHAR(255), p_GrossDt DATETIME, p_TareDt DATETIME, p_Invoice INT, p_InvoiceDesc VARCHAR(100), p_UpdatePostDate INT)
BEGIN
  UPDATE BuySell SET ShippingOK = f_eDockStatusCd(p_WarehouseStatus),
         ShippingDt = IFNULL(STR_TO_DATE(NULLIF(p_ShippingDt, ''), '%Y-%m-%d %H:%i:%s'), ShippingDt),
         CarrierID = NULLIF(p_CarrierID, ''), RefEquipNo = p_EquipNo, BLNo = p_BOL,
         TareWt = IFNULL(p_TareWt, 0), GrossWt = IFNULL(p_GrossWt, 0), Comment = p_Comments,
         GrossDt = p_GrossDt, TareDt = p_TareDt, InvoiceDesc = NULLIF(p_InvoiceDesc, ''),
         WksStatus = IF(IFNULL(p_Invoice, 0) = 1, 'I', WksStatus),
         InvoiceDt = IF(IFNULL(p_Invoice, 0) = 1, IF(IFNULL(p_UpdatePostDate, 0) = 1, NOW(), IFNULL(ShippingDt, NOW())), InvoiceDt),
         EditStamp = EditStamp + 1
  WHERE BuySellNo = p_BuySellNo;
END//

-- Adds (p_OldDetailID = 0) or updates one line; p_DetailID gives its id.
CREATE OR REPLACE PROCEDURE q_SaveWksDetail(p_OldDetailID BIGINT, p_BuySellNo VARCHAR(20), p_GradeID VARCHAR(20), p_InvDesc VARCHAR(100),
  p_SWeight DECIMAL(18,4), p_SWeightUOM VARCHAR(5), p_SPrice VARCHAR(30), p_SPriceUOM VARCHAR(5), p_SAmount DECIMAL(18,4),
  p_PPrice VARCHAR(30), p_PUOM VARCHAR(5), p_PAmount DECIMAL(18,4), p_PWeight DECIMAL(18,4), p_PWeightUOM VARCHAR(5),
  p_Spec VARCHAR(255), p_SCurrencyCd CHAR(3), p_SFxAmount DECIMAL(18,4), p_PFxAmount DECIMAL(18,4),
  p_BasisWt DECIMAL(18,4), p_BasisWtUOM VARCHAR(10), p_Color VARCHAR(30), p_InvClass VARCHAR(20),
  p_Diameter DECIMAL(18,4), p_DiameterUOM VARCHAR(10), p_RollWd DECIMAL(18,4), p_RollWdUOM VARCHAR(10),
  p_CoreSize DECIMAL(18,4), p_CoreSizeUOM VARCHAR(10), p_Caliper DECIMAL(18,4), p_SheetSize VARCHAR(30), p_SheetSizeUOM VARCHAR(10),
  p_SheetGrain VARCHAR(30), p_SealNo VARCHAR(30), p_Finish VARCHAR(30), p_WarehouseLocation VARCHAR(50), p_WarehouseBin VARCHAR(50),
  p_DesignatedCpID VARCHAR(20), p_DsgSONo VARCHAR(30), p_LinearLen DECIMAL(18,4), p_PPo VARCHAR(30), p_LotNo VARCHAR(30),
  p_UnitType VARCHAR(20), p_Units INT, p_RollNo VARCHAR(30), p_CntrNo VARCHAR(30), p_Condition VARCHAR(30), p_Comment VARCHAR(255),
  p_LengthUOM VARCHAR(10), p_PPOID VARCHAR(20), p_TareWt DECIMAL(18,4), p_GrossWt DECIMAL(18,4), p_ChkPrinted VARCHAR(5),
  OUT p_DetailID INT)
BEGIN
  IF IFNULL(p_OldDetailID, 0) = 0 OR NOT EXISTS (SELECT 1 FROM WksDetail WHERE DetailID = p_OldDetailID) THEN
    INSERT INTO WksDetail (BuySellNo) VALUES (p_BuySellNo);
    SET p_DetailID = LAST_INSERT_ID();
  ELSE
    SET p_DetailID = p_OldDetailID;
  END IF;
  UPDATE WksDetail SET LotNo = p_LotNo, GradeID = p_GradeID, InvoiceDesc = p_InvDesc,
         SWeight = p_SWeight, SWeightUOM = p_SWeightUOM, SPrice = CAST(NULLIF(p_SPrice, '') AS DECIMAL(18,6)), SPriceUOM = p_SPriceUOM,
         SAmount = p_SAmount, SFxAmount = p_SFxAmount,
         PPrice = CAST(NULLIF(p_PPrice, '') AS DECIMAL(18,6)), PUOM = p_PUOM, PAmount = p_PAmount, PFxAmount = p_PFxAmount,
         PWeight = p_PWeight, PWeightUOM = p_PWeightUOM, CurrencyCd = p_SCurrencyCd, Spec = p_Spec,
         BasisWt = p_BasisWt, BasisWtUOM = p_BasisWtUOM, Color = p_Color, InvClass = p_InvClass,
         Diameter = p_Diameter, DiameterUOM = p_DiameterUOM, RollWd = p_RollWd, RollWdUOM = p_RollWdUOM,
         CoreSize = p_CoreSize, CoreSizeUOM = p_CoreSizeUOM, Caliper = p_Caliper, SheetSize = p_SheetSize, SheetSizeUOM = p_SheetSizeUOM,
         SheetGrain = p_SheetGrain, SealNo = p_SealNo, Finish = p_Finish, WarehouseLocation = p_WarehouseLocation,
         WarehouseBin = p_WarehouseBin, DesignatedCpID = p_DesignatedCpID, DsgSONo = p_DsgSONo, LinearLen = p_LinearLen,
         PPO = p_PPo, UnitType = p_UnitType, Units = p_Units, RollNo = p_RollNo, ContainerNo = p_CntrNo,
         `Condition` = p_Condition, Comment = p_Comment, LengthUOM = p_LengthUOM, PPO_ID = NULLIF(p_PPOID, ''),
         TareWt = p_TareWt, GrossWt = p_GrossWt, ChkPrinted = IF(IFNULL(p_ChkPrinted, '0') IN ('1', 'True'), 1, 0)
  WHERE DetailID = p_DetailID;
END//

-- Adds or updates the lot of a posted receipt line.
CREATE OR REPLACE PROCEDURE q_SaveInventory(p_iLotNo VARCHAR(30), p_iType VARCHAR(20), p_iVendorID VARCHAR(20), p_iGradeID VARCHAR(20),
  p_iWeight DECIMAL(18,4), p_iWUOM VARCHAR(5), p_iPrice DOUBLE, p_iPUOM VARCHAR(5), p_iBuySellNo VARCHAR(20), p_iRcvDt VARCHAR(30),
  p_iFreightCost DOUBLE, p_WarehouseCpID VARCHAR(20), p_iUnits VARCHAR(20), p_RollNo VARCHAR(30), p_COID VARCHAR(10),
  p_Color VARCHAR(30), p_InvClass VARCHAR(20), p_Finish VARCHAR(30), p_WarehouseLoc VARCHAR(50), p_Bin VARCHAR(50),
  p_Condition VARCHAR(30), p_Comment VARCHAR(255), p_CurrencyCd CHAR(3), p_Fxrate VARCHAR(30), p_InvValue DOUBLE,
  p_TareWt DECIMAL(18,4), p_GrossWt DECIMAL(18,4), p_PONumber VARCHAR(30))
BEGIN
  INSERT INTO Inventory (LotNo) VALUES (p_iLotNo) ON DUPLICATE KEY UPDATE LotNo = LotNo;
  UPDATE Inventory SET BuySellNo = p_iBuySellNo, VendorID = p_iVendorID, GradeID = p_iGradeID, UnitType = p_iType,
         Units = IFNULL(CAST(NULLIF(p_iUnits, '') AS SIGNED), 0), NetWt = IFNULL(p_iWeight, 0), WtUOM = IFNULL(p_iWUOM, 'LBS'), Price = p_iPrice, PriceUOM = p_iPUOM,
         RcvDt = STR_TO_DATE(NULLIF(p_iRcvDt, ''), '%Y-%m-%d %H:%i:%s'), FreightCost = p_iFreightCost, WarehouseCpID = p_WarehouseCpID,
         RollNo = p_RollNo, COID = p_COID, Color = p_Color, InvClass = p_InvClass, Finish = p_Finish,
         WarehouseLocation = p_WarehouseLoc, WarehouseBin = p_Bin, `Condition` = p_Condition, Comment = p_Comment,
         CurrencyCd = p_CurrencyCd, FxRate = CAST(NULLIF(p_Fxrate, '') AS DECIMAL(18,8)), InvValue = p_InvValue,
         TareWt = IFNULL(p_TareWt, 0), GrossWt = IFNULL(p_GrossWt, 0), PONumber = p_PONumber
  WHERE LotNo = p_iLotNo;
END//

-- Expenses of a ticket: each row with the number of expense rows (the last one takes the rounding).
CREATE OR REPLACE PROCEDURE q_GetWksExpenses(p_BuySellNo VARCHAR(20))
BEGIN
  SELECT Cost, VendorID, (SELECT COUNT(*) FROM WksExpense x WHERE x.BuySellNo = p_BuySellNo) AS ExpCount, GLAcct
  FROM WksExpense WHERE BuySellNo = p_BuySellNo ORDER BY ExpenseID;
END//

CREATE OR REPLACE PROCEDURE q_InsertWksLotExpAlloc(p_BuySellNo VARCHAR(20), p_LotNo VARCHAR(30), p_GLAcct VARCHAR(30), p_Amount DOUBLE,
  p_VendorID VARCHAR(20))
BEGIN
  INSERT INTO BuySell_LotExpAlloc (BuySellNo, LotNo, GLAcct, Amount, VendorID) VALUES (p_BuySellNo, p_LotNo, p_GLAcct, p_Amount, p_VendorID);
END//

-- The freight of the ticket's carrier follows its expenses (freight rows of the carrier).
CREATE OR REPLACE PROCEDURE q_eDock_ContainerMgt_UpdateExpenses(p_BuySellNo VARCHAR(20))
BEGIN
  UPDATE BuySell b SET PFreightChg = (SELECT IFNULL(SUM(x.Cost), 0) FROM WksExpense x WHERE x.BuySellNo = b.BuySellNo)
  WHERE b.BuySellNo = p_BuySellNo;
END//

-- Grades of a purchase contract: (combined grade, grade, blend, PO_ID, unit type, price, UOM).
CREATE OR REPLACE PROCEDURE q_GetContractGrades(p_PONumber VARCHAR(30), p_Filter VARCHAR(30))
BEGIN
  SELECT g.Description AS CombinedGrade, p.GradeID, '' AS BlendID, p.PO_ID, IFNULL(p.UnitType, ''), p.Price, IFNULL(p.PriceUOM, '')
  FROM PurchaseContractGrade p LEFT JOIN Grade g ON g.GradeID = p.GradeID
  WHERE p.PONumber = p_PONumber ORDER BY p.PO_ID;
END//

CREATE OR REPLACE PROCEDURE q_eDock_GetContractGrades(p_PONumber VARCHAR(30), p_Filter VARCHAR(30))
BEGIN
  SELECT g.Description, p.GradeID, IFNULL(c.PODesc, p.PONumber) AS PODesc, p.PO_ID, IFNULL(p.UnitType, '') AS UnitType,
         p.Price, IFNULL(p.PriceUOM, '') AS PriceUOM, IFNULL(p.`Condition`, '') AS `Condition`, IFNULL(p.Finish, '') AS Finish,
         IFNULL(p.Color, '') AS Color, IFNULL(p.SheetGrain, '') AS SheetGrain, IFNULL(p.Specifications, '') AS Specifications
  FROM PurchaseContractGrade p LEFT JOIN Grade g ON g.GradeID = p.GradeID
  LEFT JOIN PurchaseContract c ON c.PONumber = p.PONumber
  WHERE p.PONumber = p_PONumber
  UNION ALL -- a plant shipment's sales order (15_plant_shipping.sql)
  SELECT g.Description, d.GradeID, d.PODesc, d.PO_ID, d.UnitType, d.Price, d.PriceUOM,
         '' AS `Condition`, '' AS Finish, '' AS Color, '' AS SheetGrain, '' AS Specifications
  FROM SalesOrderDetail d JOIN Grade g ON g.GradeID = d.GradeID
  WHERE d.SalesOrderNo = p_PONumber
  ORDER BY PO_ID;
END//

-- One contract line's product details, by ordinal as the item panel reads them: 0 the unit type's
-- layout (Plastic, Roll), 4-11, 13, 15, 19-21, 23, 30 the product fields.
CREATE OR REPLACE PROCEDURE q_eDock_GetPODetail(p_PO_ID VARCHAR(20))
BEGIN
  SELECT IFNULL(u.PropertySet, '') AS DetailType, PO_ID, PONumber, GradeID, BasisWt, IFNULL(BasisWtUOM, ''), Diameter, IFNULL(DiameterUOM, ''),
         RollWd, IFNULL(RollWdUOM, ''), CoreSize, Caliper, Price, LinearLen, IFNULL(PriceUOM, ''), IFNULL(Melt, ''),
         '' AS c16, '' AS c17, '' AS c18, IFNULL(CoreSizeUOM, ''), IFNULL(`Condition`, ''), IFNULL(Finish, ''), '' AS c22,
         IFNULL(LengthUOM, ''), '' AS c24, '' AS c25, '' AS c26, '' AS c27, '' AS c28, '' AS c29, IFNULL(Color, '')
  FROM PurchaseContractGrade p LEFT JOIN UnitType u ON u.TypeID = p.UnitType WHERE PO_ID = p_PO_ID;
END//

-- A serial (roll) number already received on another lot: p_ReturnID 1, else 0.
CREATE OR REPLACE PROCEDURE q_CheckRollNo(p_RollNo VARCHAR(30), p_LotNo VARCHAR(30), p_BuySellNo VARCHAR(20), OUT p_ReturnID INT)
BEGIN
  SET p_ReturnID = 0;
  IF IFNULL(TRIM(p_RollNo), '') <> '' THEN
    IF EXISTS (SELECT 1 FROM WksDetail WHERE RollNo = p_RollNo AND IFNULL(LotNo, '') <> IFNULL(p_LotNo, ''))
       OR EXISTS (SELECT 1 FROM Inventory WHERE RollNo = p_RollNo AND LotNo <> IFNULL(p_LotNo, '')) THEN
      SET p_ReturnID = 1;
    END IF;
  END IF;
END//

-- A lot of the ticket (or any lot of it when p_LotNo is empty) already shipped: p_ReturnID 1, else 0.
CREATE OR REPLACE PROCEDURE q_CheckIsInventorySold(p_LotNo VARCHAR(30), p_BuySellNo VARCHAR(20), OUT p_ReturnID INT)
BEGIN
  SET p_ReturnID = IF(EXISTS (SELECT 1 FROM Inventory WHERE BuySellNo = p_BuySellNo
                                AND (IFNULL(p_LotNo, '') = '' OR LotNo = p_LotNo) AND IFNULL(PackingSlipNo, '') <> ''), 1, 0);
END//

DELIMITER ;

-- Seed: a carrier without a freight GL account (the save refuses it), a purchase contract with two
-- grades, receiving tickets 1200 (two items, to try by hand) and 1201-1203 (the tests' own).
INSERT IGNORE INTO Counterparty (CpID, CompanyNm, Role, ActiveStatus, COID, GLAcct) VALUES
  ('C12-SUPP', 'Receiving Supplier 12', 'S', 'A', '01', NULL), ('C12-CARR', 'No GL Freight 12', 'D', 'A', '01', NULL);
INSERT IGNORE INTO Address (CpID, Type, WarehouseID, WarehouseGroup, Address1, City, State, Zip) VALUES
  ('C12-SUPP', 'MAIN', NULL, NULL, '12 Fibre Lane', 'Peoria', 'IL', '61602');
INSERT IGNORE INTO PurchaseContract (PONumber, VendorID, PODesc) VALUES ('PO12-001', 'C12-SUPP', 'PO12-001');
INSERT IGNORE INTO PurchaseContractGrade (PO_ID, PONumber, GradeID, UnitType, Price, PriceUOM, Color, Specifications) VALUES
  (1201, 'PO12-001', 'OCC', 'BALE', 95, 'S', 'Brown', ''), (1202, 'PO12-001', 'ONP', 'BALE', 60, 'S', '', '');
INSERT IGNORE INTO BuySell (BuySellNo, OrderType, OrderNo, CreateDt, CpID, WarehouseID, COID, RefPONo, WksStatus, ShippingOK, CarrierID) VALUES
  ('1200', 'RECEIVING', 'PO12-001', NOW(), 'C12-SUPP', 'WH01', '01', 'PO12-001', 'W', '(', 'CARR01'),
  ('1201', 'RECEIVING', 'PO12-001', NOW(), 'C12-SUPP', 'WH01', '01', 'PO12-001', 'W', '(', NULL),
  ('1202', 'RECEIVING', '', NOW(), 'C12-SUPP', 'WH01', '01', '', 'W', '(', NULL),
  ('1203', 'RECEIVING', '', NOW(), 'C12-SUPP', 'WH01', '01', '', 'W', '(', NULL);
INSERT IGNORE INTO WksExpense (ExpenseID, BuySellNo, VendorID, GLAcct, Cost) VALUES
  (1200, '1200', 'CARR01', '5100', 150), (1202, '1202', 'CARR01', '5100', 90);
INSERT IGNORE INTO WksDetail (DetailID, BuySellNo, LotNo, GradeID, UnitType, Units, PWeight, PWeightUOM, SWeight, SWeightUOM, PPO, PPO_ID,
  PPrice, PUOM, WarehouseLocation, RollNo, TareWt, GrossWt) VALUES
  (1200, '1200', '1200001', 'OCC', 'BALE', 1, 1500, 'LBS', 1500, 'LBS', 'PO12-001', '1201', 95, 'S', 'A1', 'S12-0001', 0, 1500),
  (1201, '1200', '1200002', 'ONP', 'BALE', 1, 1200, 'LBS', 1200, 'LBS', 'PO12-001', '1202', 60, 'S', 'A1', 'S12-0002', 0, 1200),
  (1210, '1201', '1201001', 'OCC', 'BALE', 1, 1000, 'LBS', 1000, 'LBS', 'PO12-001', '1201', 95, 'S', '', 'S12-1001', 0, 1000),
  (1211, '1201', '1201002', 'ONP', 'BALE', 1, 800, 'LBS', 800, 'LBS', 'PO12-001', '1202', 60, 'S', '', 'S12-1002', 0, 800);
