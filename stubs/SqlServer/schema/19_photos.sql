USE eDock;
-- Ticket photos: the main database's own DocumentImage table, the photo procedures of
-- frmPictureHomevb (General.WebcamLocksAndImages.vb WebcamSave, GetTicketImages, DeleteImage) and tickets to try them on.
-- The documents are kept in valneFen_Documents.DocumentImage when that database exists (eDock's own
-- test for GUSEIMAGEDATABASE, General.SetUp.vb), else in this database's DocumentImage.

CREATE TABLE IF NOT EXISTS DocumentImage (
  DocID BIGINT NOT NULL PRIMARY KEY,
  RefID VARCHAR(50), RefType VARCHAR(20), DocName VARCHAR(255), DocType VARCHAR(20),
  CreatedDt DATETIME, CreatedBy VARCHAR(30), Desc1 VARCHAR(255), FileExt VARCHAR(10),
  IsCompressed CHAR(1), Blob_Image LONGBLOB, Blob_Size INT, IncludeOnReport CHAR(1),
  KEY (RefID)
);

DELIMITER //

-- 1 when the documents database is there (documents go to valneFen_Documents.DocumentImage).
CREATE OR REPLACE FUNCTION eDock_UseImageDatabase() RETURNS INT READS SQL DATA
BEGIN
  RETURN EXISTS (SELECT 1 FROM information_schema.SCHEMATA WHERE SCHEMA_NAME = 'valnefen_documents');
END//

-- The photos of a ticket (images only: attached PDFs have the same RefID). Read by ordinal:
-- 0 = DocID (the key DeleteImage gets), 11 = stored file name (NULL for photos: the reader names
-- the file ~<ticket>_eDockImg<DocID>.<ext>), 12 = extension; Blob_Image and Blob_Size by name.
CREATE OR REPLACE PROCEDURE q_eDock_GetDocumentImage(p_TicketNo INT)
BEGIN
  IF eDock_UseImageDatabase() THEN
    SELECT DocID, RefID, RefType, DocType, CreatedDt, CreatedBy, Desc1, IsCompressed, IncludeOnReport,
           Blob_Size, Blob_Image, DocName, FileExt
    FROM valneFen_Documents.DocumentImage
    WHERE TRIM(RefID) = CONCAT(p_TicketNo) AND LOWER(FileExt) IN ('jpg', 'jpeg', 'png', 'gif', 'bmp', 'tif', 'tiff')
    ORDER BY DocID;
  ELSE
    SELECT DocID, RefID, RefType, DocType, CreatedDt, CreatedBy, Desc1, IsCompressed, IncludeOnReport,
           Blob_Size, Blob_Image, DocName, FileExt
    FROM DocumentImage
    WHERE TRIM(RefID) = CONCAT(p_TicketNo) AND LOWER(FileExt) IN ('jpg', 'jpeg', 'png', 'gif', 'bmp', 'tif', 'tiff')
    ORDER BY DocID;
  END IF;
END//

-- Number of photos of a ticket (the Images column of the open-ticket list).
CREATE OR REPLACE FUNCTION eDock_TicketImageCount(p_RefID VARCHAR(50)) RETURNS INT READS SQL DATA
BEGIN
  IF eDock_UseImageDatabase() THEN
    RETURN (SELECT COUNT(*) FROM valneFen_Documents.DocumentImage WHERE TRIM(RefID) = TRIM(p_RefID)
            AND LOWER(FileExt) IN ('jpg', 'jpeg', 'png', 'gif', 'bmp', 'tif', 'tiff'));
  END IF;
  RETURN (SELECT COUNT(*) FROM DocumentImage WHERE TRIM(RefID) = TRIM(p_RefID)
          AND LOWER(FileExt) IN ('jpg', 'jpeg', 'png', 'gif', 'bmp', 'tif', 'tiff'));
END//

-- A photo from the webcam (gzip blob; Blob_Size is the length before compression).
CREATE OR REPLACE PROCEDURE q_eDock_InsertDocFromFile(p_DocID BIGINT, p_RefID VARCHAR(50), p_RefType VARCHAR(20),
  p_DocName VARCHAR(255), p_DocType VARCHAR(20), p_CreatedDt DATETIME, p_CreatedBy VARCHAR(30), p_Desc1 VARCHAR(255),
  p_FileExt VARCHAR(10), p_IsCompressed CHAR(1), p_Blob_Image LONGBLOB, p_Blob_Size INT, p_IncludeOnReport CHAR(1),
  p_UserID VARCHAR(30))
BEGIN
  IF eDock_UseImageDatabase() THEN
    INSERT INTO valneFen_Documents.DocumentImage (DocID, RefID, RefType, DocName, DocType, CreatedDt, CreatedBy, Desc1,
      FileExt, IsCompressed, Blob_Image, Blob_Size, IncludeOnReport)
    VALUES (p_DocID, p_RefID, p_RefType, p_DocName, p_DocType, p_CreatedDt, IFNULL(p_CreatedBy, p_UserID), p_Desc1,
      p_FileExt, p_IsCompressed, p_Blob_Image, p_Blob_Size, p_IncludeOnReport);
  ELSE
    INSERT INTO DocumentImage (DocID, RefID, RefType, DocName, DocType, CreatedDt, CreatedBy, Desc1,
      FileExt, IsCompressed, Blob_Image, Blob_Size, IncludeOnReport)
    VALUES (p_DocID, p_RefID, p_RefType, p_DocName, p_DocType, p_CreatedDt, IFNULL(p_CreatedBy, p_UserID), p_Desc1,
      p_FileExt, p_IsCompressed, p_Blob_Image, p_Blob_Size, p_IncludeOnReport);
  END IF;
END//

-- Deletes one photo; DeleteImage passes the DocID (column 0 of q_eDock_GetDocumentImage) as @RefNo.
CREATE OR REPLACE PROCEDURE q_eDock_DeleteDocumentImage(p_RefNo VARCHAR(50))
BEGIN
  IF eDock_UseImageDatabase() THEN
    DELETE FROM valneFen_Documents.DocumentImage WHERE DocID = p_RefNo;
  ELSE
    DELETE FROM DocumentImage WHERE DocID = p_RefNo;
  END IF;
END//

DELIMITER ;

-- Open tickets to take photos on: 1901 receiving and 1902 shipping for trying by hand,
-- 1903 receiving and 1904 shipping for PhotoTests (which leave them without photos).
INSERT IGNORE INTO BuySell (BuySellNo, OrderType, OrderNo, CpID, ShipFromID, WarehouseID, COID, RefPONo, Comment) VALUES
  ('1901', 'RECEIVING', 'PO-1901', 'SUPP01', 'SUPP01', 'WH01', '01', 'R1901', 'Photo ticket (receiving)'),
  ('1902', 'SHIPPING', 'SO-1902', 'CUST01', 'WH01', 'WH01', '01', 'S1902', 'Photo ticket (shipping)'),
  ('1903', 'RECEIVING', 'PO-1903', 'SUPP01', 'SUPP01', 'WH01', '01', 'R1903', 'Photo test ticket'),
  ('1904', 'SHIPPING', 'SO-1904', 'CUST01', 'WH01', 'WH01', '01', 'S1904', 'Photo test ticket');
