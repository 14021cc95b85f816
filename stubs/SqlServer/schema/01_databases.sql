-- Schema of the SQL Server stand-in (MariaDB dialect; the server runs with sql_mode=MSSQL and
-- lower_case_table_names=1). Stands in for eDock's SQL Server databases, which can't be had here:
-- valneFen_sys (only opened at start-up), valneFen_Documents (image store) and the main database eDock.
-- Run the files of this folder in order, e.g.: for f in schema/*.sql; do mariadb < $f; done
CREATE DATABASE IF NOT EXISTS valneFen_sys;
CREATE DATABASE IF NOT EXISTS valneFen_Documents;
CREATE DATABASE IF NOT EXISTS eDock;

-- Images and documents attached to tickets (q_InsertDocFromFile / q_eDock_InsertDocFromFile columns).
CREATE TABLE IF NOT EXISTS valneFen_Documents.DocumentImage (
  DocID BIGINT NOT NULL PRIMARY KEY,
  RefID VARCHAR(50), RefType VARCHAR(20), DocName VARCHAR(255), DocType VARCHAR(20),
  CreatedDt DATETIME, CreatedBy VARCHAR(30), Desc1 VARCHAR(255), FileExt VARCHAR(10),
  IsCompressed CHAR(1), Blob_Image LONGBLOB, Blob_Size INT, IncludeOnReport CHAR(1),
  KEY (RefID)
);
