-- Seed data of the SQL Server stand-in (MariaDB dialect): what a new installation needs to log in
-- and load SetUp's lists. User admin / password admin, one department, one warehouse, short lists.
USE eDock;

INSERT IGNORE INTO UserDef (UserID, UserNm, Password, Active, DefDept, DeptLocked, DefaultTradeType, DefaultWhseID, SecurityGroupID)
VALUES ('admin', 'Dock Admin', 'admin', 1, '01', 0, 'STANDARD', 'WH01', 0);
INSERT IGNORE INTO UserPermissions (UserID, Permission, Value) VALUES
  ('admin', 'Admin', '1'), ('admin', 'DeptLocked', '0'), ('admin', 'WhseLocked', '0'), ('admin', 'DispGrade', '1'),
  ('admin', 'DoReceiving', '1'), ('admin', 'DispPerform', '1'), ('admin', 'PerformShipping', '1');

INSERT IGNORE INTO SystemOptions (OptionCd, OptionValue) VALUES
  ('DisablePlantInv', '0'), ('DoNotMatchWt', '0'), ('UseExactMatchPORcvTicket', '0'), ('InvForceWtDecimal', '0'),
  ('UseInvReceiptNo', '0'), ('InvReceiptPrefix', ''), ('InvoiceWeight', '0'), ('LimitTrucksByWarehouse', '0'),
  ('OrderPrefix', ''), ('ScaleWtUOM', 'LBS'), ('AlternateCSMPricing', '0'), ('OrdersByDept', '0'),
  ('eDockRecycMode', '0'), ('EDockPessimisticLocking', '0'), ('RestrictBookNoOnShipForm', '0'), ('WhseLocked', '0');
INSERT IGNORE INTO SystemInfo (ID, CurrCode, DoClosing) VALUES ('00', 'USD', 0);
INSERT IGNORE INTO CompanyInfo (COID, CompanyNm, CompanyDesc) VALUES ('01', 'Demo Recycling Inc', 'Main Department');

INSERT IGNORE INTO Counterparty (CpID, CompanyNm, Role, ActiveStatus, COID, GLAcct) VALUES
  ('WH01', 'Main Warehouse', 'W', 'A', '01', NULL), ('CUST01', 'Demo Customer', 'C', 'A', '01', NULL),
  ('SUPP01', 'Demo Supplier', 'S', 'A', '01', NULL), ('CARR01', 'Demo Carrier', 'D', 'A', '01', '5100');
INSERT IGNORE INTO Address (CpID, Type, WarehouseID, WarehouseGroup, Address1, City, State, Zip) VALUES
  ('(INV)', 'Main Warehouse', 'WH01', 'MAIN', '1 Dock Road', 'Springfield', 'IL', '62701'),
  ('CUST01', 'MAIN', NULL, NULL, '2 Market St', 'Springfield', 'IL', '62702'),
  ('SUPP01', 'MAIN', NULL, NULL, '3 Mill Ave', 'Decatur', 'IL', '62521');

INSERT IGNORE INTO Grade (GradeID, Description) VALUES ('OCC', 'Old Corrugated Containers'), ('ONP', 'Old Newsprint'), ('MIX', 'Mixed Paper');
INSERT IGNORE INTO UnitType (TypeID, UnitType, TareWtUOM, TareWt, PropertySet) VALUES
  ('BALE', 'Bale', 'LBS', 0, ''), ('ROLL', 'Roll', 'LBS', 0, 'Roll'), ('GAYLORD', 'Gaylord', 'LBS', 45, 'Plastic');
INSERT IGNORE INTO UnitTypeWarehouse (TypeID, WarehouseID, TareWt) VALUES ('GAYLORD', 'WH01', 45);
INSERT IGNORE INTO ConvertingEquipment (EquipmentNm) VALUES ('Baler 1');
INSERT IGNORE INTO Colors (Color) VALUES ('Brown'), ('White');
INSERT IGNORE INTO InvClass (InvClass, Description) VALUES ('A', 'First quality'), ('B', 'Second quality');
INSERT IGNORE INTO TradeType (TradeType, Description) VALUES ('STANDARD', 'Standard'), ('TOLL', 'Toll processing');
INSERT IGNORE INTO Drivers (DriverNm) VALUES ('John Driver');
INSERT IGNORE INTO EquipmentType (EqType) VALUES ('Trailer'), ('Container');
INSERT IGNORE INTO SheetSize (SheetSize) VALUES ('24 x 36'), ('28 x 40');
INSERT IGNORE INTO `Condition` (`Condition`) VALUES ('New'), ('Used');
INSERT IGNORE INTO Finish (Finish) VALUES ('Gloss'), ('Matte');
INSERT IGNORE INTO Grain (Grain) VALUES ('Long'), ('Short');
INSERT IGNORE INTO Trucks (TruckNo, WarehouseCpID) VALUES ('T-100', 'WH01');
