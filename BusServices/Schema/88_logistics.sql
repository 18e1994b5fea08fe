-- Logistics and finished goods: dispatch confirmation, LR update, F and C forms,
-- finished goods entry and approval.
-- Invoices (DOC_TYPE 'IN') and stock transfer notes ('ST') are SndDocument rows; their dispatch
-- details live on that row: the LR (lorry receipt) number and date and the transporter, the
-- issue and dispatch dates, the e-way bill, the gate pass number given at dispatch, and the
-- C form number received from the customer.
ALTER TABLE SndDocument ADD COLUMN LR_NO TEXT;
ALTER TABLE SndDocument ADD COLUMN LR_DT DATETIME;
ALTER TABLE SndDocument ADD COLUMN TRANSPORTER_ID TEXT;
ALTER TABLE SndDocument ADD COLUMN ISSUE_DATE DATETIME;
ALTER TABLE SndDocument ADD COLUMN DISPATCH_DATE DATETIME;
ALTER TABLE SndDocument ADD COLUMN EWAY_NO TEXT;
ALTER TABLE SndDocument ADD COLUMN EWAY_DATE DATETIME;
ALTER TABLE SndDocument ADD COLUMN GATE_PASS_NO TEXT;
ALTER TABLE SndDocument ADD COLUMN C_FORM_NO TEXT;
-- The F form number received for a transfer GRN (SndFGRN, 54_purchases.sql).
ALTER TABLE SndFGRN ADD COLUMN F_FORM_NO TEXT;

-- Each change made by the LR update screen: the old and new LR and the user's remark.
CREATE TABLE SndLRUpdateLog (DOC_ID TEXT, OLD_LR_NO TEXT, OLD_LR_DT DATETIME, NEW_LR_NO TEXT, NEW_LR_DT DATETIME,
  REMARKS TEXT, LOG_DATE DATETIME);

-- Finished goods received from a supplier (a SndDocument row DOC_TYPE 'FGEN', sub type 'FG'),
-- waiting for quality approval. FG_STATUS: N pending, A approved, D rejected, C cancelled.
-- COA: the certificate of analysis uploaded at approval.
CREATE TABLE SndFinishedGoods (DOC_ID TEXT PRIMARY KEY, COM_ID TEXT, LOC_ID TEXT, LOB_ID TEXT, YEAR_ID TEXT,
  REF_NO TEXT, REF_DATE DATETIME, SUPPLIER_NAME TEXT, FG_STATUS TEXT DEFAULT 'N', APPROVAL_REMARKS TEXT,
  EMAIL_ID TEXT, COA_FILE BLOB, APPROVED_BY TEXT, APPROVED_DATE DATETIME, SYSTEM_IP TEXT, SYSTEM_NAME TEXT,
  CURRENCY_ID TEXT, EXCHANGE_RATE TEXT, USER_ID TEXT, LOG_DATE DATETIME);
CREATE TABLE SndFinishedGoodsDetail (DOC_ID TEXT, SEQ_ID INTEGER, PROD_ID TEXT, BATCH_ID TEXT, QTY DOUBLE DEFAULT 0,
  SAMPLING_QTY DOUBLE DEFAULT 0, LAB_NAME TEXT, REMARKS TEXT, PRIMARY KEY (DOC_ID, SEQ_ID));

-- The finished goods entry menu item is missing from 01_core's menu list, and the F form handler
-- passes the key 'menuFForm' (the C form one passes 'mnuCForm'): both get the rights of their
-- siblings.
INSERT OR IGNORE INTO SndHoMenu (MENU_ITEM, MENU_CAPTION) VALUES ('menuFGoodsEntry', ''), ('menuFForm', 'F Form');
INSERT INTO SndHoUserRights SELECT COM_ID, LOC_ID, LOB_ID, USER_ID, 'menuFGoodsEntry', CANADD, CANEDIT, CANFIND, CANDELETE, CANPRINT
  FROM SndHoUserRights WHERE MENU_ITEM = 'mnuFGoodsApproval';
INSERT INTO SndHoUserRights SELECT COM_ID, LOC_ID, LOB_ID, USER_ID, 'menuFForm', CANADD, CANEDIT, CANFIND, CANDELETE, CANPRINT
  FROM SndHoUserRights WHERE MENU_ITEM = 'mnuFForm';
