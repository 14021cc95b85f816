USE eDock;
-- Settings tab (issue 18): scale set-up procedures and seed scales (stubs/Scale answers on 127.0.0.1:5001).

-- One truck scale and one floor scale on the scale stand-in (stubs/Scale, started by start-edock.sh
-- on port 5001), network type; the start and end characters are the stand-in's defaults (STX, CR).
INSERT IGNORE INTO ScaleSetting (ScaleID, ScaleNm, ScaleType, BaudRate, Parity, StopBits, DataBits, IPAddress, IPPort,
                                 StartChar, EndChar, ComPort) VALUES
  (1801, 'TRUCK SCALE', 'IP', '', '', 0, 0, '127.0.0.1', '5001', '<2STX>', '<13CR>', ''),
  (1802, 'FLOOR SCALE', 'IP', '', '', 0, 0, '127.0.0.1', '5001', '<2STX>', '<13CR>', '');
