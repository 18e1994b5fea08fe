-- Masters: reasons, transporters, suppliers and sales tax forms. The states master works on
-- 01_core's SndHoState (short name and audit columns there).

-- Reasons (SOURCE_ID A write off/back, B batch transfer, C credit note, D debit note, R RGA,
-- S scheme type, M manufacturing types) and receivers (SOURCE_ID I).
CREATE TABLE SndHoReason (REASON_ID TEXT PRIMARY KEY, REASON_NAME TEXT, SOURCE_ID TEXT, UPDATE_STOCK TEXT DEFAULT 'N',
  IS_MISC TEXT DEFAULT 'N', FRM_TYPE TEXT, LOC_ID TEXT, USER_ID TEXT, LOG_DATE DATETIME, SYSTEM_IP TEXT);

-- Transporters of a location.
CREATE TABLE SndTransporter (TRANSPORTER_ID TEXT PRIMARY KEY, TRANSPORTER_NAME TEXT, PERSON TEXT, ADD1 TEXT, ADD2 TEXT,
  CITY TEXT, PIN TEXT, STATE_ID TEXT, TEL_NO TEXT, FAX_NO TEXT, EMAIL_ID TEXT, URL TEXT, GST_NO TEXT,
  COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, USER_ID TEXT, LOG_DATE DATETIME, SYSTEM_IP TEXT);

-- Suppliers are rows of the shared account master SndAccounts (01_core.sql) with ACC_TYPE 'C'.

-- Tax bases (L local, O outside the state, X exempt) and the sales tax forms of each location.
CREATE TABLE SndTaxBase (TAX_BASE TEXT PRIMARY KEY, TAX_BASE_DESC TEXT);
INSERT INTO SndTaxBase VALUES ('L', 'LOCAL'), ('O', 'OUTSIDE STATE'), ('X', 'EXEMPT');
CREATE TABLE SndTaxForm (TAX_FORM_ID TEXT PRIMARY KEY, TAX_FORM_NAME TEXT, LOC_ID TEXT, TAX_BASE TEXT, TAX_RATE DOUBLE DEFAULT 0,
  TAX_FORM_REQD TEXT DEFAULT 'N', TaxOnMaster TEXT DEFAULT 'Y', TaxOnMRP TEXT DEFAULT '', TaxOnFree TEXT DEFAULT '',
  USER_ID TEXT, LOG_DATE DATETIME, SYSTEM_IP TEXT);
