USE eDock;
-- Open Tickets tab: find a ticket by number, search by order number, and the seed the
-- list's filters, the warehouse change and the warehouse group need (tickets 1100-1199, WH02).

DELIMITER //

-- Ticket by number for txtSearch: (ticket, RECEIVING/SHIPPING, warehouse name, WksStatus), or a
-- single 'No Results' row. Serial mode finds worksheets; bulk mode finds shipping worksheets (its
-- receiving tickets are plant receiving tickets: the lead joins 14_plant_receiving.sql's table here).
CREATE OR REPLACE PROCEDURE q_eDock_WksLookup(p_Search VARCHAR(30), p_Recycling VARCHAR(5))
BEGIN
  IF EXISTS (SELECT 1 FROM BuySell WHERE BuySellNo = TRIM(p_Search)
             AND (IFNULL(p_Recycling, '0') <> '1' OR OrderType = 'SHIPPING')) THEN
    SELECT b.BuySellNo, b.OrderType, IFNULL(w.Type, '') AS Warehouse, b.WksStatus
    FROM BuySell b LEFT JOIN Address w ON w.CpID = '(INV)' AND w.WarehouseID = b.WarehouseID
    WHERE b.BuySellNo = TRIM(p_Search) AND (IFNULL(p_Recycling, '0') <> '1' OR b.OrderType = 'SHIPPING');
  ELSEIF IFNULL(p_Recycling, '0') = '1' AND EXISTS (SELECT 1 FROM PlantRcvTicket WHERE ScaleTicketNo = TRIM(p_Search)) THEN
    -- bulk mode: a plant receiving ticket (14_plant_receiving.sql); 'W' while it is not posted
    SELECT ScaleTicketNo, 'RECEIVING', IFNULL(WarehouseNm, ''), IF(Status = 'POSTED', 'P', 'W')
    FROM PlantRcvTicket WHERE ScaleTicketNo = TRIM(p_Search);
  ELSE
    SELECT 'No Results' AS BuySellNo, '' AS OrderType, '' AS Warehouse, '' AS WksStatus;
  END IF;
END//

-- Order number search (frmSearchPOSO): one code of the open worksheets in the warehouse that carry
-- the order: R = receiving, S = shipping, P = a purchase order (on receiving), C = a customer order
-- (on shipping); 'E' when none.
CREATE OR REPLACE PROCEDURE q_eDock_CheckOrderNo(p_WarehouseNm VARCHAR(100), p_OrderNo VARCHAR(30))
BEGIN
  SELECT IF(COUNT(*) = 0, 'E', CONCAT(IF(SUM(b.OrderType = 'RECEIVING') > 0, 'R', ''), IF(SUM(b.OrderType = 'SHIPPING') > 0, 'S', ''),
                                      IF(SUM(b.OrderType = 'RECEIVING') > 0, 'P', ''), IF(SUM(b.OrderType = 'SHIPPING') > 0, 'C', ''))) AS Result
  FROM BuySell b LEFT JOIN Address w ON w.CpID = '(INV)' AND w.WarehouseID = b.WarehouseID
  WHERE b.WksStatus = 'W' AND b.OrderNo = TRIM(p_OrderNo)
    AND (IFNULL(p_WarehouseNm, '') = '' OR w.Type = p_WarehouseNm);
END//

DELIMITER ;

-- Seed: a second warehouse, in the group MAIN with WH01, and open tickets of both types, several
-- statuses (ShippingOK '(' open, 'S' scaled, 'A' started, 'R' completed, 'G' graded) and ages.
INSERT IGNORE INTO Counterparty (CpID, CompanyNm, Role, ActiveStatus, COID) VALUES ('WH02', 'North Warehouse', 'W', 'A', '01');
INSERT IGNORE INTO Address (CpID, Type, WarehouseID, WarehouseGroup, Address1, City, State, Zip) VALUES
  ('(INV)', 'North Warehouse', 'WH02', 'MAIN', '9 North Road', 'Peoria', 'IL', '61602');

INSERT IGNORE INTO BuySell (BuySellNo, OrderType, OrderNo, CreateDt, CpID, WarehouseID, COID, RefPONo, RefEquipNo, Comment, WksStatus, ShippingOK) VALUES
  ('1101', 'RECEIVING', 'PO-1101', NOW(), 'SUPP01', 'WH01', '01', 'REF-1101', 'TRL-1101', 'Open today', 'W', '('),
  ('1102', 'RECEIVING', 'PO-1102', NOW() - INTERVAL 3 DAY, 'SUPP01', 'WH01', '01', 'REF-1102', 'TRL-1102', 'Scaled 3 days ago', 'W', 'S'),
  ('1103', 'RECEIVING', 'PO-1103', NOW() - INTERVAL 20 DAY, 'SUPP01', 'WH01', '01', 'REF-1103', 'TRL-1103', 'Started 20 days ago', 'W', 'A'),
  ('1104', 'RECEIVING', 'PO-1104', NOW() - INTERVAL 60 DAY, 'SUPP01', 'WH01', '01', 'REF-1104', 'TRL-1104', 'Completed 60 days ago', 'W', 'R'),
  ('1105', 'SHIPPING', 'SO-1105', NOW(), 'CUST01', 'WH01', '01', 'REF-1105', 'TRL-1105', 'Open today', 'W', '('),
  ('1106', 'SHIPPING', 'SO-1106', NOW() - INTERVAL 3 DAY, 'CUST01', 'WH01', '01', 'REF-1106', 'TRL-1106', 'Started 3 days ago', 'W', 'A'),
  ('1107', 'SHIPPING', 'SO-1107', NOW() - INTERVAL 20 DAY, 'CUST01', 'WH01', '01', 'REF-1107', 'TRL-1107', 'Graded 20 days ago', 'W', 'G'),
  ('1108', 'RECEIVING', 'PO-1108', NOW(), 'SUPP01', 'WH02', '01', 'REF-1108', 'TRL-1108', 'North, open today', 'W', '('),
  ('1109', 'SHIPPING', 'SO-1109', NOW(), 'CUST01', 'WH02', '01', 'REF-1109', 'TRL-1109', 'North, open today', 'W', '('),
  ('1110', 'RECEIVING', 'PO-1110', NOW() - INTERVAL 5 DAY, 'SUPP01', 'WH01', '01', 'REF-1110', 'TRL-1110', 'Invoiced', 'I', 'R'),
  ('1111', 'SHIPPING', 'SO-1111', NOW() - INTERVAL 5 DAY, 'CUST01', 'WH01', '01', 'REF-1111', 'TRL-1111', 'Invoiced', 'I', 'R'),
  ('1112', 'SHIPPING', 'PO-1101', NOW(), 'CUST01', 'WH01', '01', 'REF-1112', 'TRL-1112', 'Same order as 1101', 'W', '(');
