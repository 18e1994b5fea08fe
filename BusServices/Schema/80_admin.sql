-- Administration: user groups and their rights per menu item, the locations, divisions and
-- groups of each user (SndHoUserRights is worked out from them), the month close of each
-- location, and the log of data exchanged between a branch and head office (HDOF).
CREATE TABLE SndHoGroup (GROUP_ID TEXT PRIMARY KEY, GROUPNAME TEXT, GROUPDESCRIPTION TEXT,
  CREATED_BY TEXT, CREATED_ON DATETIME, LOC_ID TEXT);
CREATE TABLE SndHoGroupRights (GROUP_ID TEXT, FORM_ID TEXT, CANADD TEXT, CANEDIT TEXT, CANDELETE TEXT,
  CANFIND TEXT, CANREFRESH TEXT, CANPRINT TEXT, PRIMARY KEY (GROUP_ID, FORM_ID));
CREATE TABLE SndHoUserLocation (COM_ID TEXT, USER_ID TEXT, LOC_ID TEXT, PRIMARY KEY (COM_ID, USER_ID, LOC_ID));
CREATE TABLE SndHoUserLob (COM_ID TEXT, USER_ID TEXT, LOB_ID TEXT, PRIMARY KEY (COM_ID, USER_ID, LOB_ID));
CREATE TABLE SndHoUserGroup (COM_ID TEXT, USER_ID TEXT, LOC_ID TEXT, GROUP_ID TEXT, PRIMARY KEY (COM_ID, USER_ID, LOC_ID, GROUP_ID));
-- One row a month and location; STATUS O = open, B = transactions blocked, C = closed,
-- N = opened again later (after "open previous month").
CREATE TABLE SndHoMonthClose (COM_ID TEXT, LOC_ID TEXT, YEAR_ID TEXT, PERIOD_ID TEXT, CURRENT_MONTH TEXT,
  MONTH_FROM DATETIME, END_DATE DATETIME, STATUS TEXT, MODIFIED_BY TEXT, MODIFIED_ON DATETIME,
  PRIMARY KEY (COM_ID, LOC_ID, MONTH_FROM));
-- What each close did (MONTH, YEAR, CUSTOMER) for a location and division.
CREATE TABLE SndMonthCloseLog (COM_ID TEXT, LOC_ID TEXT, LOB_ID TEXT, CLOSE_TYPE TEXT, CURRENT_MONTH TEXT,
  TAGS TEXT, CLOSED_BY TEXT, CLOSED_ON DATETIME);
-- One row for every batch of data a location has taken in (EXCH_NO counts the batches into TO_LOC).
CREATE TABLE SndDataExchange (COM_ID TEXT, FROM_LOC TEXT, TO_LOC TEXT, EXCH_NO INTEGER, TAG_NO TEXT,
  ROW_COUNT INTEGER, DONE_ON DATETIME);

INSERT INTO SndHoGroup VALUES ('0001', 'ADMINISTRATOR', 'All rights on every menu item', 'ADM', '2026-04-01 00:00:00', 'HDOF');
INSERT INTO SndHoGroupRights SELECT '0001', MENU_ITEM, 'Y', 'Y', 'Y', 'Y', 'Y', 'Y' FROM SndHoMenu;
INSERT INTO SndHoUserLocation VALUES ('C01', 'ADM', 'HDOF');
INSERT INTO SndHoUserLob VALUES ('C01', 'ADM', 'L01');
INSERT INTO SndHoUserGroup VALUES ('C01', 'ADM', 'HDOF', '0001');
INSERT INTO SndHoMonthClose VALUES ('C01', 'HDOF', '2026', 'P2026', 'APR-2026', '2026-04-01 00:00:00', '2026-04-30 00:00:00', 'O', 'ADM', '2026-04-01 00:00:00');
INSERT INTO SndIbisParameter VALUES
  ('C01', 'L01', 'HDOF', 'gblnAutoMonthClose', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gStrTags_Company', 'C01'),
  ('C01', 'L01', 'HDOF', 'gstrIsLRReqdMnthCls', 'N'),
  ('C01', 'L01', 'HDOF', 'gstrMonClOrderCancellation', 'N'),
  ('C01', 'L01', 'HDOF', 'gblnAutoCustMonthClose', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrExportTables', '');
