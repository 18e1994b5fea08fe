-- Reports and the query builder.
-- IBISReports: the report tree of the reports screen (FrmReports, through WsReport) and the report
-- catalogue of the report rights screen (which reads it from SQL Server); Parentid is the ReportID
-- of the group a report sits in (NULL at the top), ModuleName the module the tree is asked for,
-- LOC_ID a LIKE pattern of the locations that see it (NULL or '' for all).
CREATE TABLE IBISReports (ReportID TEXT PRIMARY KEY, ReportName TEXT, Parentid TEXT, ReportServerUrl TEXT, ReportPath TEXT,
  ExternalServerUrl TEXT, ModuleName TEXT, LOC_ID TEXT, OrderBy INTEGER);
INSERT INTO IBISReports VALUES
  ('1', 'Sales Reports', NULL, '', '', '', 'SND', NULL, 1),
  ('2', 'Daily Sales Register', '1', 'http://localhost/ReportServer', '/CALDEMEX/DailySalesRegister', 'http://localhost/ReportServer', 'SND', NULL, 1),
  ('3', 'Product Wise Sales', '1', 'http://localhost/ReportServer', '/CALDEMEX/ProductWiseSales', 'http://localhost/ReportServer', 'SND', NULL, 2),
  ('4', 'Accounts Reports', NULL, '', '', '', 'SND', NULL, 2),
  ('5', 'Customer Outstanding', '4', 'http://localhost/ReportServer', '/CALDEMEX/CustomerOutstanding', 'http://localhost/ReportServer', 'SND', NULL, 1);

-- ReportHeaderDetails: the stored queries of the query builder (frmQueryParameter caches these
-- rows as Data\ReportHeaderDetails.xml). A row without QUERY is a group; GROUP_BY is the QUERY_ID
-- of the group a row sits in (0 at the top), ORDER_BY its place there. QUERY, LIST_CRITERIA1/2 and
-- PROC_NAME hold @COM_ID, @UID, @LOC_ID, @LOB_ID, @FROMDATE, @TODATE (quote these two),
-- @CRITERIA1/2 (the lists' " IN (...)" or "Like '%'"); the screen upper-cases the whole text
-- before it runs. A list query returns key, text, second column. CRITERIA: DATERANGE, ASONDATE or
-- ''. LIST_DEPENDENT 'Y': list 2 is filled (View) from the keys checked in list 1. ISACROSSLOB
-- 'Y' or 'A' offers "All Team" (@LOB_ID = '%'). PROC_NAME: statements run before the query (the
-- stored procedure's work; SQLite has none). LOC_ID: LIKE pattern of the locations that see it.
CREATE TABLE ReportHeaderDetails (QUERY_ID INTEGER PRIMARY KEY, TITLE TEXT, GROUP_BY INTEGER DEFAULT 0, ORDER_BY INTEGER DEFAULT 0,
  QUERY TEXT, CRITERIA TEXT DEFAULT '', LIST_CRITERIA1 TEXT, LIST_CRITERIA2 TEXT, LIST_DEPENDENT TEXT DEFAULT 'N', ISACROSSLOB TEXT DEFAULT 'N',
  PROC_NAME TEXT, COMMENT1 TEXT, COMMENT2 TEXT, PAGE_WIDTH INTEGER DEFAULT 80, PAGE_LENGTH INTEGER DEFAULT 66, LOC_ID TEXT DEFAULT '%');
INSERT INTO ReportHeaderDetails (QUERY_ID, TITLE, GROUP_BY, ORDER_BY, QUERY, CRITERIA, LIST_CRITERIA1, LIST_CRITERIA2, LIST_DEPENDENT, ISACROSSLOB, PROC_NAME, COMMENT1, COMMENT2, PAGE_WIDTH, PAGE_LENGTH) VALUES
  (1, 'Masters', 0, 1, NULL, '', NULL, NULL, 'N', 'N', NULL, NULL, NULL, 80, 66),
  (2, 'Location List', 1, 1,
   'SELECT L.LOC_ID AS [Code], L.LOC_NAME AS [Location], L.LOC_CITY AS [City], S.STATE_NAME AS [State] FROM SndHoLocation L LEFT JOIN SndHoState S ON S.STATE_ID = L.LOC_STATE WHERE L.COM_ID = @COM_ID AND L.LOC_STATE @CRITERIA1 ORDER BY L.LOC_NAME',
   '', 'SELECT STATE_ID, STATE_NAME AS [State], STATE_ID AS [Code] FROM SndHoState WHERE COM_ID = @COM_ID ORDER BY STATE_NAME', NULL, 'N', 'N', NULL, 'Locations by state', NULL, 80, 66),
  (3, 'User Rights', 1, 2,
   'SELECT R.USER_ID AS [User], R.MENU_ITEM AS [Menu], R.CANADD AS [Add], R.CANEDIT AS [Edit], R.CANFIND AS [Find], R.CANDELETE AS [Delete], R.CANPRINT AS [Print] FROM SndHoUserRights R WHERE R.COM_ID = @COM_ID AND R.LOC_ID = @LOC_ID AND R.LOB_ID LIKE @LOB_ID AND R.USER_ID @CRITERIA1 AND UPPER(R.MENU_ITEM) @CRITERIA2 ORDER BY R.USER_ID, R.MENU_ITEM',
   '', 'SELECT USER_ID, USER_NAME AS [User], USER_ID AS [Code] FROM SndHoUser WHERE COM_ID = @COM_ID AND LOC_ID = @LOC_ID ORDER BY USER_NAME',
   'SELECT DISTINCT UPPER(MENU_ITEM), MENU_ITEM AS [Menu], USER_ID AS [User] FROM SndHoUserRights WHERE COM_ID = @COM_ID AND LOC_ID = @LOC_ID AND USER_ID @CRITERIA1 ORDER BY MENU_ITEM',
   'Y', 'Y', NULL, NULL, NULL, 132, 66),
  (10, 'Accounts', 0, 2, NULL, '', NULL, NULL, 'N', 'N', NULL, NULL, NULL, 80, 66),
  (11, 'Post Dated Cheques', 10, 1,
   'SELECT CHQ_NO AS [Cheque No], CHQ_DATE AS [Cheque Date], BANK_NAME AS [Bank], CHQ_AMT AS [Amount], STATUS AS [Status] FROM SndPDCheques WHERE COM_ID = @COM_ID AND LOC_ID = @LOC_ID AND LOB_ID LIKE @LOB_ID AND CHQ_DATE BETWEEN ''@FROMDATE'' AND ''@TODATE'' ORDER BY CHQ_DATE, CHQ_NO',
   'DATERANGE', NULL, NULL, 'N', 'Y', NULL, 'Cheques dated in the period', NULL, 80, 66),
  (12, 'Cheques Pending As On', 10, 2,
   'SELECT B.BANK_NAME AS [Bank], B.CHEQUES AS [Cheques], B.AMOUNT AS [Amount] FROM SndRptPDCBankSummary B WHERE B.USER_ID = @UID ORDER BY B.BANK_NAME',
   'ASONDATE', NULL, NULL, 'N', 'N',
   'DELETE FROM SndRptPDCBankSummary WHERE USER_ID = @UID; INSERT INTO SndRptPDCBankSummary (USER_ID, BANK_NAME, CHEQUES, AMOUNT) SELECT @UID, BANK_NAME, COUNT(*), SUM(CHQ_AMT) FROM SndPDCheques WHERE COM_ID = @COM_ID AND LOC_ID = @LOC_ID AND STATUS = ''P'' AND CHQ_DATE <= ''@TODATE'' GROUP BY BANK_NAME',
   'Pending post dated cheques by bank', NULL, 80, 66);

-- The work table that the preparatory step of "Cheques Pending As On" fills for its user.
CREATE TABLE SndRptPDCBankSummary (USER_ID TEXT, BANK_NAME TEXT, CHEQUES INTEGER, AMOUNT DOUBLE);

-- The main window opens the query builder in process when its path parameter holds this marker,
-- and the reports screen in process for ONLINE. NetworkCredentials: user,password,domain for the
-- report server.
UPDATE SndIbisParameter SET PARAM_VALUE = 'Parameter Not Found' WHERE PARAM_ID = 'gstrQueryBuilderExePath';
UPDATE SndIbisParameter SET PARAM_VALUE = 'reports,reports,CALDEMEX' WHERE PARAM_ID = 'NetworkCredentials';
INSERT INTO SndIbisParameter VALUES ('C01', 'L01', 'HDOF', 'gstrReportApplicationType', 'ONLINE');
