-- Stand-in for the cyber cafe program's data. That program (another product, not to be had here)
-- records each customer's computer session in its own database; the report screen's SyncCyberSales
-- reads the sessions through the _ccpcon setting (Data Source=CyberCafe.db) and copies the new ones
-- into tbCYBER. This SQL makes a small SQLite file with its sessions table and a few sessions, e.g.
--   python3 -c "import sqlite3; sqlite3.connect('CyberCafe.db').executescript(open('stubs/CyberCafe.sql').read())"
-- SessionID: the session's number; Minutes: time used; StartTime: when it began; Operator: the user
-- id that served it; Discount, Tax, Amount (net); Station: the computer used.
CREATE TABLE Sessions (SessionID TEXT PRIMARY KEY, Minutes DOUBLE, StartTime DATETIME, Operator TEXT, Discount DOUBLE, Tax DOUBLE, Amount DOUBLE, Station TEXT);
INSERT INTO Sessions VALUES ('S1001', 30, '2026-12-14 09:15:00', 'admin', 0, 0.25, 5.25, 'PC-01');
INSERT INTO Sessions VALUES ('S1002', 60, '2026-12-14 10:40:00', 'admin', 1, 0.5, 9.5, 'PC-03');
INSERT INTO Sessions VALUES ('S1003', 15, '2026-12-15 14:05:00', 'admin', 0, 0, 2.5, 'PC-02');
