-- Printing (issue 20): report templates, label document values and documents attached to tickets.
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


CREATE OR REPLACE PROCEDURE xDoc_GetDocValues(p_DocID INT)
BEGIN
  SELECT * FROM xDocLabelValues WHERE DocID = p_DocID;
END//

CREATE OR REPLACE PROCEDURE xDoc_DeleteDoc(p_DocID INT)
BEGIN
  DELETE FROM xDocLabelValues WHERE DocID = p_DocID;
  DELETE FROM xDocument WHERE DocID = p_DocID;
END//

-- A document attached to a ticket goes into the image store (valneFen_Documents), gzip-compressed.
CREATE OR REPLACE PROCEDURE q_InsertDocFromFile(p_DocID BIGINT, p_RefID VARCHAR(50), p_RefType VARCHAR(20), p_DocName VARCHAR(255),
  p_DocType VARCHAR(20), p_CreatedDt DATETIME, p_CreatedBy VARCHAR(30), p_Desc1 VARCHAR(255), p_FileExt VARCHAR(10),
  p_IsCompressed CHAR(1), p_Blob_Image LONGBLOB, p_Blob_Size INT, p_IncludeOnReport CHAR(1))
BEGIN
  INSERT INTO valneFen_Documents.DocumentImage (DocID, RefID, RefType, DocName, DocType, CreatedDt, CreatedBy, Desc1, FileExt,
    IsCompressed, Blob_Image, Blob_Size, IncludeOnReport)
  VALUES (p_DocID, p_RefID, p_RefType, p_DocName, p_DocType, p_CreatedDt, p_CreatedBy, p_Desc1, p_FileExt,
    p_IsCompressed, p_Blob_Image, p_Blob_Size, p_IncludeOnReport);
END//

DELIMITER ;
