-- Masters: states (short name and audit columns on 01_core's SndHoState), reasons, transporters,
-- suppliers and sales tax forms.
ALTER TABLE SndHoState ADD COLUMN STATE_SHORT TEXT;
ALTER TABLE SndHoState ADD COLUMN USER_ID TEXT;
ALTER TABLE SndHoState ADD COLUMN LOG_DATE DATETIME;
ALTER TABLE SndHoState ADD COLUMN SYSTEM_IP TEXT;
UPDATE SndHoState SET STATE_SHORT = 'MH' WHERE STATE_ID = 'MH';
