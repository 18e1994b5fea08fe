-- Credit and debit notes: miscellaneous notes with and without tax, their requests, job-work
-- service invoices, price difference notes (institutions too) and claim settlements.
-- A note is a SndDocument row (DOC_TYPE CRNT credit note, DBNT debit note, CNRQ/DNRQ a request;
-- DOC_SUB_TYPE the menu's sub type: CN, DN, GS, CA, DA, GA, JI, CS …) with one SndCNDN row (the
-- customer, reasons, amounts and GST split, the request's approval status), its account lines in
-- SndTransact (notes only, not requests), its elements in SndDocElement (tax and price difference
-- notes) and its product lines in SndCNDNDetail (price difference, claim settlement, job work).
-- A request's SndDocument row has no ACC_ID, so it never stands in a customer's ledger.
-- SndCNDN and SndCNDNDetail (one definition for all the note forms) are created in 66_crde.sql.

-- Reasons of notes: SOURCE_ID C credit note / D debit note, IS_MISC Y the miscellaneous ones
-- (FrmCNDN lists them), FRM_TYPE JI those of job-work service invoices; SOURCE_ID L the claims settled with suppliers;
-- IS_SYSTEM Y a reason raised only by the program itself (the form refuses it).
ALTER TABLE SndHoReason ADD COLUMN IS_SYSTEM TEXT DEFAULT 'N';
INSERT OR IGNORE INTO SndHoReason (REASON_ID, REASON_NAME, SOURCE_ID, IS_MISC, FRM_TYPE, IS_SYSTEM) VALUES
  ('C000101', 'MISC PRICE ADJUSTMENT', 'C', 'Y', NULL, 'N'),
  ('C000102', 'TURNOVER DISCOUNT', 'C', 'Y', NULL, 'N'),
  ('D000101', 'INTEREST ON LATE PAYMENT', 'D', 'Y', NULL, 'N'),
  ('D000102', 'FREIGHT RECOVERY', 'D', 'Y', NULL, 'N'),
  ('DU00999', 'JOB WORK CHARGES', 'D', 'N', 'JI', 'N'),
  ('DU01000', 'LABOUR CHARGES', 'D', 'N', 'JI', 'N'),
  ('L00001', 'FREE GOODS CLAIM', 'L', 'N', 'CS', 'N'),
  ('L00002', 'SCHEME CLAIM', 'L', 'N', 'CS', 'N');

-- The ledger accounts a note posts to: customer ledger for miscellaneous notes, and the GST
-- output accounts.
INSERT OR IGNORE INTO SndAccounts (ACC_ID, COM_ID, ACC_CODE, ACC_NAME, ACC_TYPE) VALUES
  ('GG00000013', 'C01', 'GG00000013', 'MISCELLANEOUS INCOME / EXPENSE', 'G'),
  ('GG00000021', 'C01', 'GG00000021', 'CGST OUTPUT', 'G'),
  ('GG00000022', 'C01', 'GG00000022', 'SGST OUTPUT', 'G'),
  ('GG00000023', 'C01', 'GG00000023', 'IGST OUTPUT', 'G');

INSERT INTO SndIbisParameter SELECT 'C01', 'L01', 'HDOF', k, v FROM (
  SELECT 'gstrRemarksMandatoryForCNDN' AS k, 'FALSE' AS v UNION ALL SELECT 'gstrPrintingCompCode', 'C01'
  UNION ALL SELECT 'gstrEnableDocDateForUsers', '' UNION ALL SELECT 'gstrAllowDecimalInQty', 'FALSE'
  UNION ALL SELECT 'gblnCustomerCitywise', 'FALSE')
  WHERE NOT EXISTS (SELECT 1 FROM SndIbisParameter p WHERE p.PARAM_ID = k AND p.LOC_ID = 'HDOF');
