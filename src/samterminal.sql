-- The SAM Terminal database: unit credentials and poll results, under the table names that
-- System Setup's Browse stores. Make a database file with: sqlite3 samterminal.db < samterminal.sql
CREATE TABLE [modem credential] (
  [IMEI] TEXT,
  [IP Address] TEXT,
  [APN] TEXT,
  [Username] TEXT,
  [Password] TEXT,
  [Admin Username] TEXT,
  [Admin Password] TEXT
);
CREATE TABLE [sam4q poll] (
  [IP Address] TEXT,
  [Last Poll] TEXT,
  [Last Poll Received] TEXT,
  [Cell Info] TEXT,
  [Network Carrier] TEXT,
  [RAT] TEXT,
  [Band] TEXT,
  [Cell ID] TEXT,
  [PCID or LAC] TEXT,
  [RSRP or RSCP] INTEGER,
  [RSRQ or EICO] INTEGER,
  [RSSI] INTEGER
);
