-- Masters: states (short name and audit columns on 01_core's SndHoState), reasons, transporters,
-- suppliers and sales tax forms.
ALTER TABLE SndHoState ADD COLUMN STATE_SHORT TEXT;
ALTER TABLE SndHoState ADD COLUMN USER_ID TEXT;
ALTER TABLE SndHoState ADD COLUMN LOG_DATE DATETIME;
ALTER TABLE SndHoState ADD COLUMN SYSTEM_IP TEXT;
UPDATE SndHoState SET STATE_SHORT = 'MH' WHERE STATE_ID = 'MH';

-- Reasons (SOURCE_ID A write off/back, B batch transfer, C credit note, D debit note, R RGA,
-- S scheme type, M manufacturing types) and receivers (SOURCE_ID I).
CREATE TABLE SndHoReason (REASON_ID TEXT PRIMARY KEY, REASON_NAME TEXT, SOURCE_ID TEXT, UPDATE_STOCK TEXT DEFAULT 'N',
  IS_MISC TEXT DEFAULT 'N', FRM_TYPE TEXT, LOC_ID TEXT, USER_ID TEXT, LOG_DATE DATETIME, SYSTEM_IP TEXT);

-- Transporters of a location.
CREATE TABLE SndTransporter (TRANSPORTER_ID TEXT PRIMARY KEY, TRANSPORTER_NAME TEXT, PERSON TEXT, ADD1 TEXT, ADD2 TEXT,
  CITY TEXT, PIN TEXT, STATE_ID TEXT, TEL_NO TEXT, FAX_NO TEXT, EMAIL_ID TEXT, URL TEXT, GST_NO TEXT,
  COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, USER_ID TEXT, LOG_DATE DATETIME, SYSTEM_IP TEXT);

-- Accounts (shared: customers ACC_TYPE 'D', suppliers 'C', general ledger 'G'); the columns the
-- supplier master and the account lists it calls need.

-- Tax bases (L local, O outside the state, X exempt) and the sales tax forms of each location.
CREATE TABLE SndTaxBase (TAX_BASE TEXT PRIMARY KEY, TAX_BASE_DESC TEXT);
INSERT INTO SndTaxBase VALUES ('L', 'LOCAL'), ('O', 'OUTSIDE STATE'), ('X', 'EXEMPT');
CREATE TABLE SndTaxForm (TAX_FORM_ID TEXT PRIMARY KEY, TAX_FORM_NAME TEXT, LOC_ID TEXT, TAX_BASE TEXT, TAX_RATE REAL DEFAULT 0,
  TAX_FORM_REQD TEXT DEFAULT 'N', TaxOnMaster TEXT DEFAULT 'Y', TaxOnMRP TEXT DEFAULT '', TaxOnFree TEXT DEFAULT '',
  USER_ID TEXT, LOG_DATE DATETIME, SYSTEM_IP TEXT);
