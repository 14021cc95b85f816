USE eDock;
-- Settings tab: scale set-up procedures and seed scales (stubs/Scale answers on 127.0.0.1:5001).

DELIMITER //

-- Scale_Add (frmScale): a new scale; its ScaleID is the one value returned (ExecuteScalar).
CREATE OR REPLACE PROCEDURE q_InsertScaleSetting(p_ScaleNm VARCHAR(100), p_ScaleType VARCHAR(20), p_BaudRate VARCHAR(10),
  p_Parity VARCHAR(10), p_StopBits DOUBLE, p_DataBits DOUBLE, p_IPAddress VARCHAR(50), p_IPPort VARCHAR(10),
  p_StartChar VARCHAR(10), p_EndChar VARCHAR(10), p_ComPort VARCHAR(10))
BEGIN
  INSERT INTO ScaleSetting (ScaleNm, ScaleType, BaudRate, Parity, StopBits, DataBits, IPAddress, IPPort, StartChar, EndChar, ComPort)
  VALUES (p_ScaleNm, p_ScaleType, p_BaudRate, p_Parity, p_StopBits, p_DataBits, p_IPAddress, p_IPPort, p_StartChar, p_EndChar, p_ComPort);
  SELECT LAST_INSERT_ID() AS ScaleID;
END//

-- Scale_Edit (frmScale): every field of scale p_ScaleID.
CREATE OR REPLACE PROCEDURE q_UpdateScaleSetting(p_ScaleID INT, p_ScaleNm VARCHAR(100), p_ScaleType VARCHAR(20), p_BaudRate VARCHAR(10),
  p_Parity VARCHAR(10), p_StopBits DOUBLE, p_DataBits DOUBLE, p_IPAddress VARCHAR(50), p_IPPort VARCHAR(10),
  p_StartChar VARCHAR(10), p_EndChar VARCHAR(10), p_ComPort VARCHAR(10))
BEGIN
  UPDATE ScaleSetting SET ScaleNm = p_ScaleNm, ScaleType = p_ScaleType, BaudRate = p_BaudRate, Parity = p_Parity,
    StopBits = p_StopBits, DataBits = p_DataBits, IPAddress = p_IPAddress, IPPort = p_IPPort, StartChar = p_StartChar,
    EndChar = p_EndChar, ComPort = p_ComPort
  WHERE ScaleID = p_ScaleID;
END//

-- Scale_Delete: the scale p_ScaleID.
CREATE OR REPLACE PROCEDURE q_DeleteScaleSetting(p_ScaleID INT)
BEGIN
  DELETE FROM ScaleSetting WHERE ScaleID = p_ScaleID;
END//

DELIMITER ;

-- One truck scale and one floor scale on the scale stand-in (stubs/Scale, started by start-edock.sh
-- on port 5001), network type; the start and end characters are the stand-in's defaults (STX, CR).
INSERT IGNORE INTO ScaleSetting (ScaleID, ScaleNm, ScaleType, BaudRate, Parity, StopBits, DataBits, IPAddress, IPPort,
                                 StartChar, EndChar, ComPort) VALUES
  (1801, 'TRUCK SCALE', 'IP', '', '', 0, 0, '127.0.0.1', '5001', '<2STX>', '<13CR>', ''),
  (1802, 'FLOOR SCALE', 'IP', '', '', 0, 0, '127.0.0.1', '5001', '<2STX>', '<13CR>', '');
