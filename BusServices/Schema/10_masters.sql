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
