-- Printing: report templates, label document values and documents attached to tickets.
-- Templates are stubs/C1's plain XML (see stubs/C1/Report.vb), one per form name the code asks for.
USE eDock;

CREATE TABLE IF NOT EXISTS xDocForm (
  DocFormID BIGINT NOT NULL PRIMARY KEY,
  FormName VARCHAR(20) NOT NULL UNIQUE,
  ReportName VARCHAR(100) NOT NULL,
  XMLTemplate LONGBLOB NOT NULL
);
-- Master templates read by form id (the breakdown sheet, ERCVBRKDN).
CREATE TABLE IF NOT EXISTS xDocMaster (
  FormID VARCHAR(20) NOT NULL PRIMARY KEY,
  XMLMaster LONGBLOB NOT NULL
);
-- A label being printed: the document (xDoc_SaveDocument) and its values (xDoc_SaveLabelDocValues).
CREATE TABLE IF NOT EXISTS xDocument (
  DocID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  DocFormID BIGINT, SourceID VARCHAR(30), DocTitle VARCHAR(100),
  CreatedDt DATETIME, CreatedBy VARCHAR(30), ModifiedDt DATETIME, ModifiedBy VARCHAR(30)
);
CREATE TABLE IF NOT EXISTS xDocLabelValues (
  DocID INT NOT NULL PRIMARY KEY,
  Class TEXT,
  Color TEXT,
  Comments TEXT,
  Form TEXT,
  Grade TEXT,
  Gross TEXT,
  LotNo TEXT,
  Melt TEXT,
  Net TEXT,
  Received TEXT,
  Serial TEXT,
  Tare TEXT,
  Type TEXT,
  WarehouseNm TEXT,
  Dept TEXT,
  RollNo TEXT,
  BasisWt TEXT,
  CoreSize TEXT,
  RollWidth TEXT,
  Diameter TEXT,
  PONo TEXT,
  Specs TEXT,
  LotNo128 TEXT,
  Caliper TEXT,
  BuySellNo TEXT,
  DiameterUOM TEXT,
  RollWdUOM TEXT,
  LinearLen TEXT,
  LengthUOM TEXT,
  CoreSizeUOM TEXT,
  InvoiceDesc TEXT,
  WHLoc TEXT,
  Units INT,
  SHEETSIZE TEXT,
  SHEETSIZEUOM TEXT,
  UserID TEXT,
  UserName TEXT,
  Supplier TEXT,
  BOL TEXT,
  AvgBaleWt TEXT,
  Hold TEXT,
  AddrType TEXT,
  Time TEXT,
  UnitType TEXT,
  VendorID TEXT,
  Supp_UserDefined1 TEXT,
  BasisWtUOM TEXT,
  ScaleUOMNm TEXT,
  NetWt_KG TEXT,
  RW_CM TEXT,
  DIA_CM TEXT,
  GradeID TEXT
);
-- Documents attached to a worksheet (AttachDocument): RefFile is the DocumentImage DocID.
-- Ticket columns the reports read (13_shipping.sql's shipping header and pick lines add the same ones).
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS ShippingDt DATETIME NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS CarrierID VARCHAR(20) NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS BOL VARCHAR(30) NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS BLNo VARCHAR(30) NULL; -- a receipt's BOL (receiving)
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS RefCarrierID VARCHAR(20) NULL; -- a plant shipment's carrier
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS TareWt DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS GrossWt DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS SealNo VARCHAR(30) NULL;
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS ContainerNo VARCHAR(30) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS LotNo VARCHAR(30) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS GradeID VARCHAR(20) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS SWeightUOM VARCHAR(5) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS UnitType VARCHAR(20) NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS Units INT NULL;
ALTER TABLE WksDetail ADD COLUMN IF NOT EXISTS RollNo VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS RollNo VARCHAR(30) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS GradeID VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS UnitType VARCHAR(20) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS Units INT NOT NULL DEFAULT 0;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS NetWt DECIMAL(18,4) NOT NULL DEFAULT 0;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WtUOM VARCHAR(5) NOT NULL DEFAULT 'LBS';
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WarehouseLocation VARCHAR(50) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS WarehouseBin VARCHAR(50) NULL;
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS PackingSlipNo VARCHAR(20) NULL DEFAULT '';
ALTER TABLE Inventory ADD COLUMN IF NOT EXISTS ReservePONumber VARCHAR(30) NULL;
-- A ticket's hold flag, read for its labels (q_WksLabelInfoEdock).
ALTER TABLE BuySell ADD COLUMN IF NOT EXISTS Hold BIT NOT NULL DEFAULT 0;
CREATE TABLE IF NOT EXISTS WksDocument (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  DocType CHAR(1), BuySellNo VARCHAR(20) NOT NULL, CreationDt DATETIME, UserID VARCHAR(30),
  RefFile INT, Field01 VARCHAR(100),
  KEY (BuySellNo)
);

DELIMITER //

CREATE OR REPLACE PROCEDURE xDoc_GetFormIDbyName(p_FormName VARCHAR(20))
BEGIN
  SELECT DocFormID FROM xDocForm WHERE FormName = p_FormName;
END//

CREATE OR REPLACE PROCEDURE xDoc_GetReportName(p_DocFormID BIGINT)
BEGIN
  SELECT ReportName FROM xDocForm WHERE DocFormID = p_DocFormID;
END//

CREATE OR REPLACE PROCEDURE xDoc_SaveDocument(p_DocFormID BIGINT, p_SourceID VARCHAR(30), p_DocTitle VARCHAR(100),
  p_CreatedDt DATETIME, p_CreatedBy VARCHAR(30), p_ModifiedDt DATETIME, p_ModifiedBy VARCHAR(30), OUT p_DocID INT)
BEGIN
  INSERT INTO xDocument (DocFormID, SourceID, DocTitle, CreatedDt, CreatedBy, ModifiedDt, ModifiedBy)
  VALUES (p_DocFormID, p_SourceID, p_DocTitle, p_CreatedDt, p_CreatedBy, p_ModifiedDt, p_ModifiedBy);
  SET p_DocID = LAST_INSERT_ID();
END//

CREATE OR REPLACE PROCEDURE xDoc_SaveLabelDocValues(p_DocID INT,
  p_Class VARCHAR(60),
  p_Color VARCHAR(60),
  p_Comments VARCHAR(255),
  p_Form VARCHAR(60),
  p_Grade VARCHAR(60),
  p_Gross VARCHAR(60),
  p_LotNo VARCHAR(60),
  p_Melt VARCHAR(60),
  p_Net VARCHAR(60),
  p_Received VARCHAR(60),
  p_Serial VARCHAR(60),
  p_Tare VARCHAR(60),
  p_Type VARCHAR(60),
  p_WarehouseNm VARCHAR(60),
  p_Dept VARCHAR(60),
  p_RollNo VARCHAR(60),
  p_BasisWt VARCHAR(60),
  p_CoreSize VARCHAR(60),
  p_RollWidth VARCHAR(60),
  p_Diameter VARCHAR(60),
  p_PONo VARCHAR(60),
  p_Specs VARCHAR(255),
  p_128LotNo VARCHAR(60),
  p_Caliper VARCHAR(60),
  p_BuySellNo VARCHAR(60),
  p_DiameterUOM VARCHAR(60),
  p_RollWdUOM VARCHAR(60),
  p_LinearLen VARCHAR(60),
  p_LengthUOM VARCHAR(60),
  p_CoreSizeUOM VARCHAR(60),
  p_InvoiceDesc VARCHAR(255),
  p_WHLoc VARCHAR(60),
  p_Units INT,
  p_SHEETSIZE VARCHAR(60),
  p_SHEETSIZEUOM VARCHAR(60),
  p_UserID VARCHAR(60),
  p_UserName VARCHAR(60),
  p_Supplier VARCHAR(60),
  p_BOL VARCHAR(60),
  p_AvgBaleWt VARCHAR(60),
  p_Hold VARCHAR(60),
  p_AddrType VARCHAR(60),
  p_Time VARCHAR(60),
  p_UnitType VARCHAR(60),
  p_VendorID VARCHAR(60),
  p_Supp_UserDefined1 VARCHAR(60),
  p_BasisWtUOM VARCHAR(60),
  p_ScaleUOMNm VARCHAR(60),
  p_NetWt_KG VARCHAR(60),
  p_RW_CM VARCHAR(60),
  p_DIA_CM VARCHAR(60),
  p_GradeID VARCHAR(60))
BEGIN
  REPLACE INTO xDocLabelValues (DocID, Class, Color, Comments, Form, Grade, Gross, LotNo, Melt, Net, Received, Serial, Tare, Type, WarehouseNm, Dept, RollNo, BasisWt, CoreSize, RollWidth, Diameter, PONo, Specs, LotNo128, Caliper, BuySellNo, DiameterUOM, RollWdUOM, LinearLen, LengthUOM, CoreSizeUOM, InvoiceDesc, WHLoc, Units, SHEETSIZE, SHEETSIZEUOM, UserID, UserName, Supplier, BOL, AvgBaleWt, Hold, AddrType, Time, UnitType, VendorID, Supp_UserDefined1, BasisWtUOM, ScaleUOMNm, NetWt_KG, RW_CM, DIA_CM, GradeID)
  VALUES (p_DocID, p_Class, p_Color, p_Comments, p_Form, p_Grade, p_Gross, p_LotNo, p_Melt, p_Net, p_Received, p_Serial, p_Tare, p_Type, p_WarehouseNm, p_Dept, p_RollNo, p_BasisWt, p_CoreSize, p_RollWidth, p_Diameter, p_PONo, p_Specs, p_128LotNo, p_Caliper, p_BuySellNo, p_DiameterUOM, p_RollWdUOM, p_LinearLen, p_LengthUOM, p_CoreSizeUOM, p_InvoiceDesc, p_WHLoc, p_Units, p_SHEETSIZE, p_SHEETSIZEUOM, p_UserID, p_UserName, p_Supplier, p_BOL, p_AvgBaleWt, p_Hold, p_AddrType, p_Time, p_UnitType, p_VendorID, p_Supp_UserDefined1, p_BasisWtUOM, p_ScaleUOMNm, p_NetWt_KG, p_RW_CM, p_DIA_CM, p_GradeID);
END//


-- A label's saved values, and its lot number between '*' for the barcode font.
CREATE OR REPLACE PROCEDURE xDoc_GetDocValues(p_DocID INT)
BEGIN
  SELECT v.*, CONCAT('*', UPPER(v.LotNo), '*') AS LotNoBarcode FROM xDocLabelValues v WHERE v.DocID = p_DocID;
END//

CREATE OR REPLACE PROCEDURE xDoc_DeleteDoc(p_DocID INT)
BEGIN
  DELETE FROM xDocLabelValues WHERE DocID = p_DocID;
  DELETE FROM xDocument WHERE DocID = p_DocID;
END//

-- A document attached to a ticket (AttachDocument: gzip-compressed) goes where the photos go: the
-- documents database when it exists (eDock's GUSEIMAGEDATABASE), else this database's DocumentImage.
CREATE OR REPLACE PROCEDURE q_InsertDocFromFile(p_DocID BIGINT, p_RefID VARCHAR(50), p_RefType VARCHAR(20), p_DocName VARCHAR(255),
  p_DocType VARCHAR(20), p_CreatedDt DATETIME, p_CreatedBy VARCHAR(30), p_Desc1 VARCHAR(255), p_FileExt VARCHAR(10),
  p_IsCompressed CHAR(1), p_Blob_Image LONGBLOB, p_Blob_Size INT, p_IncludeOnReport CHAR(1))
BEGIN
  IF eDock_UseImageDatabase() THEN
    INSERT INTO valneFen_Documents.DocumentImage (DocID, RefID, RefType, DocName, DocType, CreatedDt, CreatedBy, Desc1, FileExt,
      IsCompressed, Blob_Image, Blob_Size, IncludeOnReport)
    VALUES (p_DocID, p_RefID, p_RefType, p_DocName, p_DocType, p_CreatedDt, p_CreatedBy, p_Desc1, p_FileExt,
      p_IsCompressed, p_Blob_Image, p_Blob_Size, p_IncludeOnReport);
  ELSE
    INSERT INTO DocumentImage (DocID, RefID, RefType, DocName, DocType, CreatedDt, CreatedBy, Desc1, FileExt,
      IsCompressed, Blob_Image, Blob_Size, IncludeOnReport)
    VALUES (p_DocID, p_RefID, p_RefType, p_DocName, p_DocType, p_CreatedDt, p_CreatedBy, p_Desc1, p_FileExt,
      p_IsCompressed, p_Blob_Image, p_Blob_Size, p_IncludeOnReport);
  END IF;
END//

-- The hold flag (bit: the code reads "False" as not held) and the address type of a label's ticket;
-- one row even for a number that is no ticket (the label code passes both values on).
-- Reached by the label routines of Receiving and Check.
CREATE OR REPLACE PROCEDURE q_WksLabelInfoEdock(p_BuysellNo VARCHAR(30))
BEGIN
  DECLARE h BOOLEAN DEFAULT FALSE; -- a BOOLEAN variable reaches the client as bit
  DECLARE a VARCHAR(20) DEFAULT '';
  SELECT Hold <> 0, IFNULL(ShipFromID, '') INTO h, a FROM BuySell WHERE BuySellNo = p_BuysellNo;
  SELECT h AS Hold, a AS AddrType;
END//

-- A weight from one unit (LBS, KG, MT) into another.
CREATE OR REPLACE FUNCTION eDock_CnvWt(p_Wt DECIMAL(18,4), p_From VARCHAR(5), p_To VARCHAR(5)) RETURNS DECIMAL(18,4) DETERMINISTIC
BEGIN
  DECLARE kg DECIMAL(24,8);
  SET p_From = UPPER(IFNULL(NULLIF(TRIM(p_From), ''), 'LBS')), p_To = UPPER(IFNULL(NULLIF(TRIM(p_To), ''), 'LBS'));
  IF p_From = p_To OR p_Wt IS NULL THEN RETURN p_Wt; END IF;
  SET kg = CASE p_From WHEN 'KG' THEN p_Wt WHEN 'MT' THEN p_Wt * 1000 ELSE p_Wt * 0.45359237 END;
  RETURN CASE p_To WHEN 'KG' THEN kg WHEN 'MT' THEN kg / 1000 ELSE kg / 0.45359237 END;
END//

-- Report record sources (db.md 2.3). The scale-ticket sources (receipt, shipping, plant receiving)
-- return the same columns (net: gross less tare once weighed, else the lines' total), for the one pair of templates EDOCKRCTK / EDOCKRCTKR: the ticket's header
-- on every row, one row per line (a ticket without lines: one row, line columns NULL).
CREATE OR REPLACE PROCEDURE eDock_TicketRows(p_WksNo VARCHAR(20))
BEGIN
  SELECT b.BuySellNo AS TicketNo, b.OrderType AS TicketType,
         IFNULL(b.ShippingDt, b.CreateDt) AS TicketDt,
         IFNULL(b.CpID, '') AS AccountID, IFNULL(c.CompanyNm, '') AS AccountNm,
         IFNULL(w.Type, IFNULL(b.WarehouseID, '')) AS Warehouse,
         IFNULL(cr.CpID, '') AS CarrierID, IFNULL(cr.CompanyNm, '') AS Carrier,
         IFNULL(b.RefEquipNo, '') AS TruckNo, IFNULL(b.OrderNo, '') AS OrderNo, IFNULL(b.RefPONo, '') AS RefNo,
         IFNULL(IF(b.OrderType = 'SHIPPING', b.BOL, b.BLNo), '') AS BOL, IFNULL(NULLIF(b.SealNo, ''), IFNULL(b.RefSealNo, '')) AS SealNo,
         b.GrossWt, b.TareWt, IF(b.GrossWt > 0, GREATEST(b.GrossWt - b.TareWt, 0), b.NetWt) AS NetWt, IFNULL((SELECT OptionValue FROM SystemOptions WHERE OptionCd = 'ScaleWtUOM'), 'LBS') AS WtUOM,
         IFNULL(b.Comment, '') AS Comment,
         d.LotNo, d.RollNo, d.GradeID, IFNULL(g.Description, d.GradeID) AS Grade, IFNULL(u.UnitType, d.UnitType) AS UnitType,
         d.Units, IF(b.OrderType = 'SHIPPING', d.SWeight, d.PWeight) AS LineWt,
         (SELECT IFNULL(SUM(Units), 0) FROM WksDetail WHERE BuySellNo = b.BuySellNo) AS TotalUnits
  FROM BuySell b
  LEFT JOIN Counterparty c ON c.CpID = b.CpID
  LEFT JOIN Counterparty cr ON cr.CpID = IFNULL(NULLIF(b.CarrierID, ''), b.RefCarrierID)
  LEFT JOIN Address w ON w.CpID = '(INV)' AND w.WarehouseID = b.WarehouseID
  LEFT JOIN WksDetail d ON d.BuySellNo = b.BuySellNo
  LEFT JOIN Grade g ON g.GradeID = d.GradeID
  LEFT JOIN UnitType u ON u.TypeID = d.UnitType
  WHERE b.BuySellNo = p_WksNo
  ORDER BY d.DetailID;
END//

CREATE OR REPLACE PROCEDURE q_eDock_GetReceiptTicket(p_WksNo VARCHAR(20))
BEGIN
  CALL eDock_TicketRows(p_WksNo);
END//

CREATE OR REPLACE PROCEDURE q_eDock_GetShippingTicket(p_WksNo VARCHAR(20))
BEGIN
  CALL eDock_TicketRows(p_WksNo);
END//

-- The plant receiving ticket (PlantRcvTicket and its lines) of a worksheet; a worksheet
-- with no plant ticket prints from its own lines.
CREATE OR REPLACE PROCEDURE q_eDock_GetPlantRcvTicket(p_WksNo VARCHAR(20))
BEGIN
  DECLARE st INT DEFAULT NULL;
  SELECT ScaleTicketNo INTO st FROM PlantRcvTicket
  WHERE BuySellNo = p_WksNo OR ScaleTicketNo IN (SELECT ScaleTicketNo FROM PlantRcvLine WHERE BuySellNo = p_WksNo)
  ORDER BY ScaleTicketNo LIMIT 1;
  IF st IS NULL THEN
    CALL eDock_TicketRows(p_WksNo);
  ELSE
    SELECT CAST(t.ScaleTicketNo AS CHAR) AS TicketNo, 'RECEIVING' AS TicketType, t.ReceiveDtTm AS TicketDt,
           IFNULL(t.CpID, '') AS AccountID, IFNULL(c.CompanyNm, '') AS AccountNm, IFNULL(t.WarehouseNm, '') AS Warehouse,
           IFNULL(t.CarrierID, '') AS CarrierID, IFNULL(cr.CompanyNm, '') AS Carrier,
           TRIM(CONCAT(IFNULL(t.TruckNo, ''), ' ', IFNULL(t.EquipmentNo, ''))) AS TruckNo,
           IFNULL(t.PONumber, '') AS OrderNo, IFNULL(t.RefNo, '') AS RefNo, '' AS BOL, '' AS SealNo,
           t.GrossWt, t.TareWt, t.NetWt,
           IFNULL((SELECT OptionValue FROM SystemOptions WHERE OptionCd = 'ScaleWtUOM'), 'LBS') AS WtUOM,
           IFNULL(t.Notes, '') AS Comment,
           l.BuySellNo AS LotNo, l.Location AS RollNo, l.GradeID, IFNULL(l.GradeDesc, g.Description) AS Grade,
           IFNULL(u.UnitType, l.UnitType) AS UnitType, l.Units, l.Weight AS LineWt,
           (SELECT IFNULL(SUM(Units), 0) FROM PlantRcvLine WHERE ScaleTicketNo = t.ScaleTicketNo) AS TotalUnits
    FROM PlantRcvTicket t
    LEFT JOIN Counterparty c ON c.CpID = t.CpID
    LEFT JOIN Counterparty cr ON cr.CpID = t.CarrierID
    LEFT JOIN PlantRcvLine l ON l.ScaleTicketNo = t.ScaleTicketNo
    LEFT JOIN Grade g ON g.GradeID = l.GradeID
    LEFT JOIN UnitType u ON u.TypeID = l.UnitType
    WHERE t.ScaleTicketNo = st
    ORDER BY l.SeqNo;
  END IF;
END//

-- Packing list: the shipping ticket's picked lots, weights in the scale unit the code passes.
CREATE OR REPLACE PROCEDURE q_eDock_GetPackList(p_WksNo VARCHAR(20), p_UOM VARCHAR(5))
BEGIN
  SELECT b.BuySellNo AS TicketNo, IFNULL(b.ShippingDt, b.CreateDt) AS TicketDt, IFNULL(b.OrderNo, '') AS OrderNo,
         IFNULL(b.RefPONo, '') AS RefNo, IFNULL(c.CompanyNm, '') AS AccountNm,
         TRIM(CONCAT(IFNULL(a.Address1, ''), ' ', IFNULL(a.City, ''), ' ', IFNULL(a.State, ''), ' ', IFNULL(a.Zip, ''))) AS ShipTo,
         IFNULL(cr.CompanyNm, '') AS Carrier, IFNULL(b.RefEquipNo, '') AS TruckNo, IFNULL(b.BOL, '') AS BOL,
         IFNULL(NULLIF(b.SealNo, ''), IFNULL(b.RefSealNo, '')) AS SealNo, p_UOM AS WtUOM,
         d.LotNo, d.RollNo, d.GradeID, IFNULL(g.Description, d.GradeID) AS Grade, IFNULL(u.UnitType, d.UnitType) AS UnitType,
         d.Units, eDock_CnvWt(d.SWeight, d.SWeightUOM, p_UOM) AS LineWt,
         (SELECT IFNULL(SUM(Units), 0) FROM WksDetail WHERE BuySellNo = b.BuySellNo) AS TotalUnits,
         (SELECT IFNULL(SUM(eDock_CnvWt(SWeight, SWeightUOM, p_UOM)), 0) FROM WksDetail WHERE BuySellNo = b.BuySellNo) AS TotalWt
  FROM BuySell b
  LEFT JOIN Counterparty c ON c.CpID = b.CpID
  LEFT JOIN Address a ON a.CpID = b.CpID AND a.Type = 'MAIN'
  LEFT JOIN Counterparty cr ON cr.CpID = IFNULL(NULLIF(b.CarrierID, ''), b.RefCarrierID)
  LEFT JOIN WksDetail d ON d.BuySellNo = b.BuySellNo
  LEFT JOIN Grade g ON g.GradeID = d.GradeID
  LEFT JOIN UnitType u ON u.TypeID = d.UnitType
  WHERE b.BuySellNo = p_WksNo
  ORDER BY d.GradeID, d.LotNo;
END//

-- The packing list by grade (one row a grade), on the path the code takes for GISNORKOL.
CREATE OR REPLACE PROCEDURE q_eDock_GetPackListBrivabex(p_WksNo VARCHAR(20), p_UOM VARCHAR(5))
BEGIN
  SELECT b.BuySellNo AS TicketNo, IFNULL(b.ShippingDt, b.CreateDt) AS TicketDt, IFNULL(b.OrderNo, '') AS OrderNo,
         IFNULL(b.RefPONo, '') AS RefNo, IFNULL(c.CompanyNm, '') AS AccountNm,
         TRIM(CONCAT(IFNULL(a.Address1, ''), ' ', IFNULL(a.City, ''), ' ', IFNULL(a.State, ''), ' ', IFNULL(a.Zip, ''))) AS ShipTo,
         IFNULL(cr.CompanyNm, '') AS Carrier, IFNULL(b.RefEquipNo, '') AS TruckNo, IFNULL(b.BOL, '') AS BOL,
         IFNULL(NULLIF(b.SealNo, ''), IFNULL(b.RefSealNo, '')) AS SealNo, p_UOM AS WtUOM,
         CAST(COUNT(d.LotNo) AS CHAR) AS LotNo, '' AS RollNo, d.GradeID, IFNULL(MAX(g.Description), d.GradeID) AS Grade,
         MAX(IFNULL(u.UnitType, d.UnitType)) AS UnitType, SUM(d.Units) AS Units,
         SUM(eDock_CnvWt(d.SWeight, d.SWeightUOM, p_UOM)) AS LineWt,
         (SELECT IFNULL(SUM(Units), 0) FROM WksDetail WHERE BuySellNo = b.BuySellNo) AS TotalUnits,
         (SELECT IFNULL(SUM(eDock_CnvWt(SWeight, SWeightUOM, p_UOM)), 0) FROM WksDetail WHERE BuySellNo = b.BuySellNo) AS TotalWt
  FROM BuySell b
  LEFT JOIN Counterparty c ON c.CpID = b.CpID
  LEFT JOIN Address a ON a.CpID = b.CpID AND a.Type = 'MAIN'
  LEFT JOIN Counterparty cr ON cr.CpID = IFNULL(NULLIF(b.CarrierID, ''), b.RefCarrierID)
  LEFT JOIN WksDetail d ON d.BuySellNo = b.BuySellNo
  LEFT JOIN Grade g ON g.GradeID = d.GradeID
  LEFT JOIN UnitType u ON u.TypeID = d.UnitType
  WHERE b.BuySellNo = p_WksNo
  GROUP BY b.BuySellNo, d.GradeID
  ORDER BY d.GradeID;
END//

-- Bill of lading: ship from (the ticket's warehouse), ship to (the customer), carrier, and one row a
-- grade and unit type with its units and weight.
CREATE OR REPLACE PROCEDURE q_eDock_GetBOLShortMain(p_WksNo VARCHAR(20))
BEGIN
  SELECT b.BuySellNo AS TicketNo, IFNULL(b.ShippingDt, b.CreateDt) AS TicketDt, IFNULL(b.BOL, '') AS BOL,
         IFNULL(b.OrderNo, '') AS OrderNo, IFNULL(b.RefPONo, '') AS RefNo,
         IFNULL(w.Type, IFNULL(b.WarehouseID, '')) AS ShipFromNm,
         TRIM(CONCAT(IFNULL(w.Address1, ''), ' ', IFNULL(w.City, ''), ' ', IFNULL(w.State, ''), ' ', IFNULL(w.Zip, ''))) AS ShipFrom,
         IFNULL(c.CompanyNm, '') AS AccountNm,
         TRIM(CONCAT(IFNULL(a.Address1, ''), ' ', IFNULL(a.City, ''), ' ', IFNULL(a.State, ''), ' ', IFNULL(a.Zip, ''))) AS ShipTo,
         IFNULL(cr.CompanyNm, '') AS Carrier, IFNULL(b.RefEquipNo, '') AS TruckNo, IFNULL(NULLIF(b.SealNo, ''), IFNULL(b.RefSealNo, '')) AS SealNo,
         IFNULL(b.ContainerNo, '') AS ContainerNo, b.GrossWt, b.TareWt, b.NetWt,
         IFNULL((SELECT OptionValue FROM SystemOptions WHERE OptionCd = 'ScaleWtUOM'), 'LBS') AS WtUOM,
         d.GradeID, IFNULL(MAX(g.Description), d.GradeID) AS Grade, MAX(IFNULL(u.UnitType, d.UnitType)) AS UnitType,
         SUM(d.Units) AS Units, SUM(d.SWeight) AS LineWt,
         (SELECT IFNULL(SUM(Units), 0) FROM WksDetail WHERE BuySellNo = b.BuySellNo) AS TotalUnits,
         (SELECT IFNULL(SUM(SWeight), 0) FROM WksDetail WHERE BuySellNo = b.BuySellNo) AS TotalWt
  FROM BuySell b
  LEFT JOIN Address w ON w.CpID = '(INV)' AND w.WarehouseID = b.WarehouseID
  LEFT JOIN Counterparty c ON c.CpID = b.CpID
  LEFT JOIN Address a ON a.CpID = b.CpID AND a.Type = 'MAIN'
  LEFT JOIN Counterparty cr ON cr.CpID = IFNULL(NULLIF(b.CarrierID, ''), b.RefCarrierID)
  LEFT JOIN WksDetail d ON d.BuySellNo = b.BuySellNo
  LEFT JOIN Grade g ON g.GradeID = d.GradeID
  LEFT JOIN UnitType u ON u.TypeID = d.UnitType
  WHERE b.BuySellNo = p_WksNo
  GROUP BY b.BuySellNo, d.GradeID, d.UnitType
  ORDER BY d.GradeID;
END//

-- Pick list: the lots picked on the ticket with their warehouse location and bin; with the second
-- argument 'True ' (GISPOTENTIAL, the text as the code sends it) also the lots reserved for the
-- ticket's order and not yet picked.
CREATE OR REPLACE PROCEDURE q_eDock_GetWHLoadList(p_WksNo VARCHAR(20), p_Potential VARCHAR(10))
BEGIN
  SELECT b.BuySellNo AS TicketNo, IFNULL(b.ShippingDt, b.CreateDt) AS TicketDt, IFNULL(b.OrderNo, '') AS OrderNo,
         IFNULL(c.CompanyNm, '') AS AccountNm, IFNULL(w.Type, IFNULL(b.WarehouseID, '')) AS Warehouse,
         IFNULL(b.RefEquipNo, '') AS TruckNo, IF(i.PackingSlipNo = b.BuySellNo, 'Picked', 'Reserved') AS PickStatus,
         i.LotNo, i.RollNo, i.GradeID, IFNULL(g.Description, i.GradeID) AS Grade, IFNULL(u.UnitType, i.UnitType) AS UnitType,
         i.Units, i.NetWt AS LineWt, i.WtUOM, IFNULL(i.WarehouseLocation, '') AS Location, IFNULL(i.WarehouseBin, '') AS Bin
  FROM BuySell b
  JOIN Inventory i ON i.PackingSlipNo = b.BuySellNo
       OR (UPPER(TRIM(p_Potential)) = 'TRUE' AND IFNULL(i.PackingSlipNo, '') = '' AND i.ReservePONumber <> ''
           AND i.ReservePONumber = b.OrderNo)
  LEFT JOIN Counterparty c ON c.CpID = b.CpID
  LEFT JOIN Address w ON w.CpID = '(INV)' AND w.WarehouseID = b.WarehouseID
  LEFT JOIN Grade g ON g.GradeID = i.GradeID
  LEFT JOIN UnitType u ON u.TypeID = i.UnitType
  WHERE b.BuySellNo = p_WksNo
  ORDER BY PickStatus, i.WarehouseLocation, i.WarehouseBin, i.LotNo;
END//

-- Labels of a receipt, one row a line, in the columns of xDoc_GetDocValues (the same label templates).
CREATE OR REPLACE PROCEDURE q_eDock_GetMultiLabelReport(p_RcptID VARCHAR(20), p_WarehouseNm VARCHAR(100), p_Dept VARCHAR(20),
  p_UserID VARCHAR(30), p_UserNm VARCHAR(60))
BEGIN
  SELECT d.DetailID AS DocID, IFNULL(g.Description, d.GradeID) AS Grade, d.GradeID, d.LotNo,
         CONCAT('*', UPPER(d.LotNo), '*') AS LotNoBarcode, d.RollNo, d.RollNo AS Serial,
         d.Units, IFNULL(u.UnitType, d.UnitType) AS UnitType, FORMAT(d.PWeight, 0) AS Net, FORMAT(d.GrossWt, 0) AS Gross, FORMAT(d.TareWt, 0) AS Tare,
         IFNULL((SELECT OptionValue FROM SystemOptions WHERE OptionCd = 'ScaleWtUOM'), 'LBS') AS ScaleUOMNm,
         b.BuySellNo, IFNULL(b.RefPONo, '') AS PONo, p_WarehouseNm AS WarehouseNm, p_Dept AS Dept,
         IFNULL(c.CompanyNm, '') AS Supplier, DATE_FORMAT(b.CreateDt, '%m/%d/%Y') AS Received,
         p_UserID AS UserID, p_UserNm AS UserName, IFNULL(b.Comment, '') AS Comments
  FROM BuySell b
  JOIN WksDetail d ON d.BuySellNo = b.BuySellNo
  LEFT JOIN Counterparty c ON c.CpID = b.CpID
  LEFT JOIN Grade g ON g.GradeID = d.GradeID
  LEFT JOIN UnitType u ON u.TypeID = d.UnitType
  WHERE b.BuySellNo = p_RcptID AND IFNULL(d.LotNo, '') <> ''
  ORDER BY d.DetailID;
END//

-- Breakdown sheet: the receiving ticket's header, the weights the screen shows (arguments) and its
-- lines.
CREATE OR REPLACE PROCEDURE eDock_Doc_BreakDownSheetMaster(p_WksNo VARCHAR(20), p_Gross DOUBLE, p_Tare DOUBLE, p_Net DOUBLE)
BEGIN
  SELECT b.BuySellNo AS TicketNo, IFNULL(b.ShippingDt, b.CreateDt) AS TicketDt, IFNULL(b.CpID, '') AS AccountID, IFNULL(c.CompanyNm, '') AS AccountNm,
         IFNULL(b.RefPONo, '') AS RefNo, IFNULL(cr.CompanyNm, '') AS Carrier, IFNULL(b.RefEquipNo, '') AS TruckNo,
         IFNULL(w.Type, IFNULL(b.WarehouseID, '')) AS Warehouse,
         p_Gross AS GrossWt, p_Tare AS TareWt, p_Net AS NetWt,
         IFNULL((SELECT OptionValue FROM SystemOptions WHERE OptionCd = 'ScaleWtUOM'), 'LBS') AS WtUOM,
         CONCAT('*', b.BuySellNo, '*') AS TicketBarcode,
         d.LotNo, d.RollNo, d.GradeID, IFNULL(g.Description, d.GradeID) AS Grade, IFNULL(u.UnitType, d.UnitType) AS UnitType,
         d.Units, d.PWeight AS LineWt
  FROM BuySell b
  LEFT JOIN Counterparty c ON c.CpID = b.CpID
  LEFT JOIN Counterparty cr ON cr.CpID = IFNULL(NULLIF(b.CarrierID, ''), b.RefCarrierID)
  LEFT JOIN Address w ON w.CpID = '(INV)' AND w.WarehouseID = b.WarehouseID
  LEFT JOIN WksDetail d ON d.BuySellNo = b.BuySellNo
  LEFT JOIN Grade g ON g.GradeID = d.GradeID
  LEFT JOIN UnitType u ON u.TypeID = d.UnitType
  WHERE b.BuySellNo = p_WksNo
  ORDER BY d.DetailID;
END//

DELIMITER ;

-- Seed: the report templates, one per form name the code asks for (stubs/C1's XML; positions in
-- hundredths of an inch). Each ends with a line break: some callers write one byte less than the
-- template holds (UBound as the count).
INSERT IGNORE INTO xDocForm (DocFormID, FormName, ReportName, XMLTemplate) VALUES
(2001, 'EDOCKRCTK', 'Scale Ticket', '<Reports>
  <Report Name="Scale Ticket" PaperKind="Letter" Orientation="Portrait">
    <Header Height="280">
      <Field X="0" Y="0" Text="SCALE TICKET" Size="18" Bold="True"/>
      <Field X="500" Y="5" Column="TicketType" Size="12" Bold="True"/>
      <Field X="0" Y="45" Text="Ticket No:"/><Field X="110" Y="45" Column="TicketNo" Bold="True"/>
      <Field X="400" Y="45" Text="Date:"/><Field X="480" Y="45" Column="TicketDt" Format="MM/dd/yyyy HH:mm"/>
      <Field X="0" Y="65" Text="Account:"/><Field X="110" Y="65" Column="AccountID"/><Field X="220" Y="65" Column="AccountNm"/>
      <Field X="0" Y="85" Text="Warehouse:"/><Field X="110" Y="85" Column="Warehouse"/>
      <Field X="400" Y="85" Text="Order/PO:"/><Field X="480" Y="85" Column="OrderNo"/><Field X="600" Y="85" Column="RefNo"/>
      <Field X="0" Y="105" Text="Carrier:"/><Field X="110" Y="105" Column="Carrier"/>
      <Field X="400" Y="105" Text="BOL:"/><Field X="480" Y="105" Column="BOL"/>
      <Field X="0" Y="125" Text="Truck:"/><Field X="110" Y="125" Column="TruckNo"/>
      <Field X="400" Y="125" Text="Seal:"/><Field X="480" Y="125" Column="SealNo"/>
      <Field X="0" Y="160" Text="Gross:" Size="12"/><Field X="110" Y="160" Column="GrossWt" Format="N0" Size="12"/><Field X="230" Y="160" Column="WtUOM" Size="12"/>
      <Field X="0" Y="182" Text="Tare:" Size="12"/><Field X="110" Y="182" Column="TareWt" Format="N0" Size="12"/><Field X="230" Y="182" Column="WtUOM" Size="12"/>
      <Field X="0" Y="204" Text="Net:" Size="12" Bold="True"/><Field X="110" Y="204" Column="NetWt" Format="N0" Size="12" Bold="True"/><Field X="230" Y="204" Column="WtUOM" Size="12" Bold="True"/>
      <Field X="0" Y="250" Text="Lot" Bold="True"/><Field X="120" Y="250" Text="Serial" Bold="True"/>
      <Field X="240" Y="250" Text="Grade" Bold="True"/><Field X="320" Y="250" Text="Description" Bold="True"/>
      <Field X="530" Y="250" Text="Units" Bold="True"/><Field X="580" Y="250" Text="Type" Bold="True"/>
      <Field X="670" Y="250" Text="Weight" Bold="True"/>
    </Header>
    <Detail Height="18">
      <Field X="0" Y="0" Column="LotNo"/><Field X="120" Y="0" Column="RollNo"/><Field X="240" Y="0" Column="GradeID"/>
      <Field X="320" Y="0" Column="Grade"/><Field X="530" Y="0" Column="Units"/><Field X="580" Y="0" Column="UnitType"/>
      <Field X="670" Y="0" Column="LineWt" Format="N0"/>
    </Detail>
    <Footer Height="60">
      <Field X="0" Y="15" Text="Total units:" Bold="True"/><Field X="110" Y="15" Column="TotalUnits" Bold="True"/>
      <Field X="0" Y="35" Text="Comment:"/><Field X="110" Y="35" Column="Comment"/>
    </Footer>
  </Report>
</Reports>
'),
(2002, 'EDOCKRCTKR', 'Scale Receipt', '<Reports>
  <Report Name="Scale Receipt" Width="320" Height="1100" Left="15" Top="20" Right="15" Bottom="20">
    <Header Height="290">
      <Field X="0" Y="0" Text="SCALE TICKET" Size="14" Bold="True"/>
      <Field X="0" Y="25" Column="TicketType" Bold="True"/>
      <Field X="0" Y="45" Text="Ticket:"/><Field X="90" Y="45" Column="TicketNo" Bold="True"/>
      <Field X="0" Y="63" Text="Date:"/><Field X="90" Y="63" Column="TicketDt" Format="MM/dd/yyyy HH:mm"/>
      <Field X="0" Y="81" Text="Account:"/><Field X="90" Y="81" Column="AccountNm"/>
      <Field X="0" Y="99" Text="Carrier:"/><Field X="90" Y="99" Column="Carrier"/>
      <Field X="0" Y="117" Text="Truck:"/><Field X="90" Y="117" Column="TruckNo"/>
      <Field X="0" Y="135" Text="Order/PO:"/><Field X="90" Y="135" Column="OrderNo"/><Field X="190" Y="135" Column="RefNo"/>
      <Field X="0" Y="165" Text="Gross:"/><Field X="90" Y="165" Column="GrossWt" Format="N0"/><Field X="190" Y="165" Column="WtUOM"/>
      <Field X="0" Y="183" Text="Tare:"/><Field X="90" Y="183" Column="TareWt" Format="N0"/><Field X="190" Y="183" Column="WtUOM"/>
      <Field X="0" Y="201" Text="Net:" Bold="True"/><Field X="90" Y="201" Column="NetWt" Format="N0" Bold="True"/><Field X="190" Y="201" Column="WtUOM" Bold="True"/>
      <Field X="0" Y="240" Text="Grade" Bold="True"/><Field X="110" Y="240" Text="Units" Bold="True"/><Field X="200" Y="240" Text="Weight" Bold="True"/>
    </Header>
    <Detail Height="32">
      <Field X="0" Y="0" Column="GradeID"/><Field X="110" Y="0" Column="Units"/><Field X="150" Y="0" Column="UnitType" Size="8"/>
      <Field X="200" Y="0" Column="LineWt" Format="N0"/><Field X="10" Y="15" Column="LotNo" Size="8"/>
    </Detail>
    <Footer Height="40">
      <Field X="0" Y="10" Column="Comment" Size="8"/>
    </Footer>
  </Report>
</Reports>
'),
(2003, 'EDOCKPACK', 'Packing List', '<Reports>
  <Report Name="Packing List" PaperKind="Letter" Orientation="Portrait">
    <Header Height="200">
      <Field X="0" Y="0" Text="PACKING LIST" Size="18" Bold="True"/>
      <Field X="0" Y="45" Text="Ticket No:"/><Field X="110" Y="45" Column="TicketNo" Bold="True"/>
      <Field X="400" Y="45" Text="Date:"/><Field X="480" Y="45" Column="TicketDt" Format="MM/dd/yyyy"/>
      <Field X="0" Y="65" Text="Customer:"/><Field X="110" Y="65" Column="AccountNm"/>
      <Field X="400" Y="65" Text="Order/PO:"/><Field X="480" Y="65" Column="OrderNo"/><Field X="600" Y="65" Column="RefNo"/>
      <Field X="0" Y="85" Text="Ship to:"/><Field X="110" Y="85" Column="ShipTo"/>
      <Field X="0" Y="105" Text="Carrier:"/><Field X="110" Y="105" Column="Carrier"/>
      <Field X="400" Y="105" Text="BOL:"/><Field X="480" Y="105" Column="BOL"/>
      <Field X="0" Y="125" Text="Truck:"/><Field X="110" Y="125" Column="TruckNo"/>
      <Field X="400" Y="125" Text="Seal:"/><Field X="480" Y="125" Column="SealNo"/>
      <Field X="0" Y="170" Text="Lot" Bold="True"/><Field X="120" Y="170" Text="Serial" Bold="True"/>
      <Field X="240" Y="170" Text="Grade" Bold="True"/><Field X="320" Y="170" Text="Description" Bold="True"/>
      <Field X="530" Y="170" Text="Units" Bold="True"/><Field X="580" Y="170" Text="Type" Bold="True"/>
      <Field X="670" Y="170" Text="Weight" Bold="True"/><Field X="730" Y="170" Column="WtUOM" Bold="True"/>
    </Header>
    <Detail Height="18">
      <Field X="0" Y="0" Column="LotNo"/><Field X="120" Y="0" Column="RollNo"/><Field X="240" Y="0" Column="GradeID"/>
      <Field X="320" Y="0" Column="Grade"/><Field X="530" Y="0" Column="Units"/><Field X="580" Y="0" Column="UnitType"/>
      <Field X="670" Y="0" Column="LineWt" Format="N0"/>
    </Detail>
    <Footer Height="40">
      <Field X="320" Y="15" Text="Total:" Bold="True"/><Field X="530" Y="15" Column="TotalUnits" Bold="True"/>
      <Field X="670" Y="15" Column="TotalWt" Format="N0" Bold="True"/>
    </Footer>
  </Report>
</Reports>
'),
(2004, 'EDOCKBOLSH', 'Bill of Lading', '<Reports>
  <Report Name="Bill of Lading" PaperKind="Letter" Orientation="Portrait">
    <Header Height="300">
      <Field X="0" Y="0" Text="BILL OF LADING" Size="18" Bold="True"/>
      <Field X="450" Y="5" Text="BOL No:" Size="12"/><Field X="550" Y="5" Column="BOL" Size="12" Bold="True"/>
      <Field X="0" Y="45" Text="Ticket No:"/><Field X="110" Y="45" Column="TicketNo" Bold="True"/>
      <Field X="400" Y="45" Text="Date:"/><Field X="480" Y="45" Column="TicketDt" Format="MM/dd/yyyy"/>
      <Field X="0" Y="75" Text="Ship from:" Bold="True"/><Field X="110" Y="75" Column="ShipFromNm"/><Field X="110" Y="93" Column="ShipFrom"/>
      <Field X="0" Y="120" Text="Ship to:" Bold="True"/><Field X="110" Y="120" Column="AccountNm"/><Field X="110" Y="138" Column="ShipTo"/>
      <Field X="400" Y="120" Text="Order/PO:"/><Field X="480" Y="120" Column="OrderNo"/><Field X="600" Y="120" Column="RefNo"/>
      <Field X="0" Y="165" Text="Carrier:"/><Field X="110" Y="165" Column="Carrier"/>
      <Field X="0" Y="185" Text="Truck:"/><Field X="110" Y="185" Column="TruckNo"/>
      <Field X="400" Y="185" Text="Seal:"/><Field X="480" Y="185" Column="SealNo"/><Field X="600" Y="185" Column="ContainerNo"/>
      <Field X="0" Y="215" Text="Gross:"/><Field X="110" Y="215" Column="GrossWt" Format="N0"/>
      <Field X="230" Y="215" Text="Tare:"/><Field X="300" Y="215" Column="TareWt" Format="N0"/>
      <Field X="420" Y="215" Text="Net:" Bold="True"/><Field X="480" Y="215" Column="NetWt" Format="N0" Bold="True"/><Field X="570" Y="215" Column="WtUOM"/>
      <Field X="0" Y="270" Text="Grade" Bold="True"/><Field X="100" Y="270" Text="Description" Bold="True"/>
      <Field X="400" Y="270" Text="Units" Bold="True"/><Field X="470" Y="270" Text="Packaging" Bold="True"/>
      <Field X="620" Y="270" Text="Weight" Bold="True"/>
    </Header>
    <Detail Height="18">
      <Field X="0" Y="0" Column="GradeID"/><Field X="100" Y="0" Column="Grade"/><Field X="400" Y="0" Column="Units"/>
      <Field X="470" Y="0" Column="UnitType"/><Field X="620" Y="0" Column="LineWt" Format="N0"/>
    </Detail>
    <Footer Height="120">
      <Field X="100" Y="15" Text="Total:" Bold="True"/><Field X="400" Y="15" Column="TotalUnits" Bold="True"/>
      <Field X="620" Y="15" Column="TotalWt" Format="N0" Bold="True"/>
      <Field X="0" Y="70" Text="Shipper signature: ____________________"/>
      <Field X="400" Y="70" Text="Carrier signature: ____________________"/>
    </Footer>
  </Report>
</Reports>
'),
(2005, 'EDOCKWHLL', 'Pick List', '<Reports>
  <Report Name="Pick List" PaperKind="Letter" Orientation="Portrait">
    <Header Height="150">
      <Field X="0" Y="0" Text="WAREHOUSE PICK LIST" Size="18" Bold="True"/>
      <Field X="0" Y="45" Text="Ticket No:"/><Field X="110" Y="45" Column="TicketNo" Bold="True"/>
      <Field X="400" Y="45" Text="Date:"/><Field X="480" Y="45" Column="TicketDt" Format="MM/dd/yyyy"/>
      <Field X="0" Y="65" Text="Customer:"/><Field X="110" Y="65" Column="AccountNm"/>
      <Field X="400" Y="65" Text="Order:"/><Field X="480" Y="65" Column="OrderNo"/>
      <Field X="0" Y="85" Text="Warehouse:"/><Field X="110" Y="85" Column="Warehouse"/>
      <Field X="400" Y="85" Text="Truck:"/><Field X="480" Y="85" Column="TruckNo"/>
      <Field X="0" Y="120" Text="Status" Bold="True"/><Field X="80" Y="120" Text="Loc" Bold="True"/><Field X="140" Y="120" Text="Bin" Bold="True"/>
      <Field X="200" Y="120" Text="Lot" Bold="True"/><Field X="320" Y="120" Text="Serial" Bold="True"/>
      <Field X="440" Y="120" Text="Grade" Bold="True"/><Field X="520" Y="120" Text="Units" Bold="True"/>
      <Field X="570" Y="120" Text="Type" Bold="True"/><Field X="660" Y="120" Text="Weight" Bold="True"/>
    </Header>
    <Detail Height="18">
      <Field X="0" Y="0" Column="PickStatus"/><Field X="80" Y="0" Column="Location"/><Field X="140" Y="0" Column="Bin"/>
      <Field X="200" Y="0" Column="LotNo"/><Field X="320" Y="0" Column="RollNo"/><Field X="440" Y="0" Column="GradeID"/>
      <Field X="520" Y="0" Column="Units"/><Field X="570" Y="0" Column="UnitType"/>
      <Field X="660" Y="0" Column="LineWt" Format="N0"/><Field X="720" Y="0" Column="WtUOM"/>
    </Detail>
  </Report>
</Reports>
'),
(2006, 'INBNDLABEL', 'Label', '<Reports>
  <Report Name="Label" Width="400" Height="300" Left="15" Top="15" Right="15" Bottom="15">
    <Detail Height="270" PageBreak="True">
      <Field X="0" Y="0" Column="WarehouseNm" Size="8"/><Field X="250" Y="0" Column="Received" Size="8"/>
      <Field X="0" Y="18" Text="LOT" Size="8"/><Field X="40" Y="14" Column="LotNo" Size="16" Bold="True"/>
      <Field X="0" Y="45" Column="LotNoBarcode" Font="Code39AzaleaRegular2" Size="28"/>
      <Field X="0" Y="100" Text="Grade:" Size="9"/><Field X="60" Y="100" Column="Grade" Size="9" Bold="True"/>
      <Field X="0" Y="118" Text="Serial:" Size="9"/><Field X="60" Y="118" Column="RollNo" Size="9"/>
      <Field X="0" Y="136" Text="Units:" Size="9"/><Field X="60" Y="136" Column="Units" Size="9"/><Field X="100" Y="136" Column="UnitType" Size="9"/>
      <Field X="0" Y="158" Text="Net:" Size="12" Bold="True"/><Field X="60" Y="158" Column="Net" Size="12" Bold="True"/><Field X="160" Y="158" Column="ScaleUOMNm" Size="12"/>
      <Field X="0" Y="180" Text="Gross:" Size="8"/><Field X="60" Y="180" Column="Gross" Size="8"/>
      <Field X="150" Y="180" Text="Tare:" Size="8"/><Field X="200" Y="180" Column="Tare" Size="8"/>
      <Field X="0" Y="198" Text="Ticket:" Size="8"/><Field X="60" Y="198" Column="BuySellNo" Size="8"/>
      <Field X="150" Y="198" Text="PO:" Size="8"/><Field X="200" Y="198" Column="PONo" Size="8"/>
      <Field X="0" Y="216" Column="Supplier" Size="8"/><Field X="0" Y="234" Column="Comments" Size="8"/>
    </Detail>
  </Report>
</Reports>
'),
(2007, 'EDOCKALTLB', 'EDOCK ALT LABEL', '<Reports>
  <Report Name="EDOCK ALT LABEL" Width="400" Height="200" Left="15" Top="15" Right="15" Bottom="15">
    <Detail Height="170" PageBreak="True">
      <Field X="0" Y="0" Column="LotNo" Size="16" Bold="True"/><Field X="230" Y="4" Column="Grade" Size="9"/>
      <Field X="0" Y="30" Column="LotNoBarcode" Font="Code39AzaleaRegular2" Size="24"/>
      <Field X="0" Y="80" Text="Serial:" Size="8"/><Field X="50" Y="80" Column="RollNo" Size="8"/>
      <Field X="200" Y="80" Text="Units:" Size="8"/><Field X="250" Y="80" Column="Units" Size="8"/><Field X="280" Y="80" Column="UnitType" Size="8"/>
      <Field X="0" Y="100" Text="Net:" Size="11" Bold="True"/><Field X="50" Y="100" Column="Net" Size="11" Bold="True"/><Field X="150" Y="100" Column="ScaleUOMNm" Size="11"/>
      <Field X="0" Y="122" Text="Ticket:" Size="8"/><Field X="50" Y="122" Column="BuySellNo" Size="8"/>
      <Field X="200" Y="122" Column="WarehouseNm" Size="8"/>
    </Detail>
  </Report>
</Reports>
');
INSERT IGNORE INTO xDocMaster (FormID, XMLMaster) VALUES
('ERCVBRKDN', '<Reports>
  <Report Name="EDOCK BREAKDOWN SHEET" PaperKind="Letter" Orientation="Landscape">
    <Header Height="210">
      <Field X="0" Y="0" Text="BREAKDOWN SHEET" Size="18" Bold="True"/>
      <Field X="600" Y="0" Column="TicketBarcode" Font="Code39AzaleaRegular2" Size="24"/>
      <Field X="0" Y="45" Text="Ticket No:"/><Field X="110" Y="45" Column="TicketNo" Bold="True"/>
      <Field X="400" Y="45" Text="Date:"/><Field X="480" Y="45" Column="TicketDt" Format="MM/dd/yyyy"/>
      <Field X="0" Y="65" Text="Supplier:"/><Field X="110" Y="65" Column="AccountID"/><Field X="220" Y="65" Column="AccountNm"/>
      <Field X="0" Y="85" Text="PO:"/><Field X="110" Y="85" Column="RefNo"/>
      <Field X="400" Y="85" Text="Warehouse:"/><Field X="480" Y="85" Column="Warehouse"/>
      <Field X="0" Y="105" Text="Carrier:"/><Field X="110" Y="105" Column="Carrier"/>
      <Field X="400" Y="105" Text="Truck:"/><Field X="480" Y="105" Column="TruckNo"/>
      <Field X="0" Y="135" Text="Gross:"/><Field X="110" Y="135" Column="GrossWt" Format="N0"/>
      <Field X="230" Y="135" Text="Tare:"/><Field X="300" Y="135" Column="TareWt" Format="N0"/>
      <Field X="420" Y="135" Text="Net:" Bold="True"/><Field X="480" Y="135" Column="NetWt" Format="N0" Bold="True"/><Field X="570" Y="135" Column="WtUOM"/>
      <Field X="0" Y="180" Text="Lot" Bold="True"/><Field X="130" Y="180" Text="Serial" Bold="True"/>
      <Field X="260" Y="180" Text="Grade" Bold="True"/><Field X="340" Y="180" Text="Description" Bold="True"/>
      <Field X="580" Y="180" Text="Units" Bold="True"/><Field X="640" Y="180" Text="Type" Bold="True"/>
      <Field X="740" Y="180" Text="Weight" Bold="True"/><Field X="840" Y="180" Text="Checked" Bold="True"/>
    </Header>
    <Detail Height="22">
      <Field X="0" Y="0" Column="LotNo"/><Field X="130" Y="0" Column="RollNo"/><Field X="260" Y="0" Column="GradeID"/>
      <Field X="340" Y="0" Column="Grade"/><Field X="580" Y="0" Column="Units"/><Field X="640" Y="0" Column="UnitType"/>
      <Field X="740" Y="0" Column="LineWt" Format="N0"/><Field X="840" Y="0" Text="______"/>
    </Detail>
  </Report>
</Reports>
');

-- Tickets to print: 2001 shipping (customer CUST01, carrier CARR01, two lots picked, weighed) and 2002
-- receiving (supplier SUPP01, two lines). PrintingTests prints them and removes what it attaches.
INSERT IGNORE INTO BuySell (BuySellNo, OrderType, OrderNo, CpID, WarehouseID, COID, RefPONo, Comment, WksStatus, ShippingOK,
  ShippingDt, CarrierID, RefEquipNo, BOL, SealNo, GrossWt, TareWt, NetWt, Units) VALUES
  ('2001', 'SHIPPING', 'SO20-001', 'CUST01', 'WH01', '01', 'PO-C2001', 'Load 20 ready', 'W', 'A', '2026-12-10', 'CARR01', 'TRL-20', 'BOL20-001', 'SEAL20',
   34390, 32000, 2390, 3),
  ('2002', 'RECEIVING', '', 'SUPP01', 'WH01', '01', 'PO-20002', 'Two grades in', 'W', 'S', NULL, 'CARR01', 'T-100', '', '',
   30150, 28000, 2150, 2);
INSERT IGNORE INTO Inventory (LotNo, RollNo, GradeID, UnitType, Units, NetWt, WtUOM, WarehouseCpID, WarehouseLocation, WarehouseBin,
  BuySellNo, PackingSlipNo, ReservePONumber) VALUES
  ('L20-0001', 'S20-0001', 'OCC', 'BALE', 1, 1210, 'LBS', 'WH01', 'E1', '01', '', '2001', 'SO20-001'),
  ('L20-0002', 'S20-0002', 'ONP', 'GAYLORD', 2, 1180, 'LBS', 'WH01', 'E1', '02', '', '2001', 'SO20-001'),
  ('L20-0003', 'S20-0003', 'MIX', 'BALE', 1, 1050, 'LBS', 'WH01', 'E2', '01', '', '', 'SO20-001'),
  ('L20-0011', 'S20-0011', 'OCC', 'BALE', 1, 1260, 'LBS', 'WH01', 'R1', '01', '2002', '', ''),
  ('L20-0012', 'S20-0012', 'MIX', 'BALE', 1, 890, 'LBS', 'WH01', 'R1', '02', '2002', '', '');
INSERT IGNORE INTO WksDetail (DetailID, BuySellNo, LotNo, GradeID, PWeight, SWeight, SWeightUOM, UnitType, Units, RollNo, TareWt, GrossWt) VALUES
  (2001, '2001', 'L20-0001', 'OCC', NULL, 1210, 'LBS', 'BALE', 1, 'S20-0001', NULL, NULL),
  (2002, '2001', 'L20-0002', 'ONP', NULL, 1180, 'LBS', 'GAYLORD', 2, 'S20-0002', NULL, NULL),
  (2011, '2002', 'L20-0011', 'OCC', 1260, NULL, NULL, 'BALE', 1, 'S20-0011', 45, 1305),
  (2012, '2002', 'L20-0012', 'MIX', 890, NULL, NULL, 'BALE', 1, 'S20-0012', 40, 930);
