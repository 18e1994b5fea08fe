-- Receipts: bank receipts (SndDocument DOC_TYPE 'BR', the cheque line in SndPayInSlipData, as the
-- cheque area's PDC deposit writes them), the account lines of every receipt (SndTransact: one
-- row an account, the bank book's row included), the adjustments between documents that FrmArap
-- makes (SndArap), bounced-cheque invoices (SndBounceInv) and confirmation letters (SndBounceChq).
-- Dr/Cr of a document of another area that has no SndTransact rows: DR_CR if set, else by type.
ALTER TABLE SndDocument ADD COLUMN DR_CR TEXT;
ALTER TABLE SndDocument ADD COLUMN RECEIVED_FROM TEXT;
ALTER TABLE SndDocument ADD COLUMN IS_RTGS TEXT;
ALTER TABLE SndDocument ADD COLUMN REVERSAL_DATE DATETIME;
ALTER TABLE SndDocument ADD COLUMN MODIFIED_BY TEXT;
ALTER TABLE SndDocument ADD COLUMN MODIFIED_DATE DATETIME;
-- One row a line of a receipt/payment: DR_AMT debits the account, CR_AMT credits it.
CREATE TABLE SndTransact (TRANSACT_ID TEXT, SEQ_ID INTEGER, COM_ID TEXT, LOC_ID TEXT, LOB_ID TEXT, ACC_ID TEXT,
  DOC_DATE DATETIME, DR_AMT DOUBLE DEFAULT 0, CR_AMT DOUBLE DEFAULT 0, NARRATION TEXT, INV_NO TEXT, ARAP TEXT);
-- One row a matching: AMOUNT of the credit entry (CR_ID, CR_SEQ) set against the debit entry
-- (DR_ID, DR_SEQ); TRANSACT_ID is the document whose save made it.
CREATE TABLE SndArap (TRANSACT_ID TEXT, SEQ_ID INTEGER, COM_ID TEXT, LOC_ID TEXT, LOB_ID TEXT, ACC_ID TEXT,
  DR_ID TEXT, DR_SEQ INTEGER, CR_ID TEXT, CR_SEQ INTEGER, AMOUNT DOUBLE, DISCOUNT DOUBLE DEFAULT 0, ADJ_DATE DATETIME,
  CREATED_BY TEXT, CREATED_DATE DATETIME, REVERSED TEXT DEFAULT 'N');
-- Receipts of a bounced cheque's invoice (FrmReceipts): the new cheque and the charges.
CREATE TABLE SndBounceInv (REF_NO TEXT, REF_DATE DATETIME, INV_ID TEXT, BOUNCE_DOC_ID TEXT, COM_ID TEXT, LOC_ID TEXT, CHQ_NO TEXT,
  CHQ_DATE DATETIME, CHQ_AMT DOUBLE, BOUNCE_CHRG DOUBLE, INTEREST_CHRG DOUBLE, CASH_DISC DOUBLE, CREATED_BY TEXT, CREATED_DATE DATETIME,
  MODIFIED_BY TEXT, MODIFIED_DATE DATETIME);
-- Confirmation letters of bounced cheques (the table the forms' find conditions name) and their reminders.
CREATE TABLE BOUNCE_LETTER (LETTER_NO TEXT, LETTER_DATE DATETIME, BOUNCE_DOC_ID TEXT, COM_ID TEXT, LOC_ID TEXT,
  REMINDER_DATE1 DATETIME, REMINDER1_NO TEXT, REMINDER_DATE2 DATETIME, REMINDER2_NO TEXT, CREATED_BY TEXT, CREATED_DATE DATETIME,
  MODIFIED_BY TEXT, MODIFIED_DATE DATETIME);
-- The customer ledger FrmArap lists: the account lines of receipts/payments, and the documents of
-- other areas (invoices, notes) that have none; a return (RG) converted to a credit note is credited by the note.
-- Its zeroes are 0.0: Mono types a computed column by its first row, and an integer 0 there rounds the amounts below it.
CREATE VIEW SndArapLedger AS
  SELECT t.TRANSACT_ID, t.SEQ_ID, t.COM_ID, t.LOC_ID, t.LOB_ID, t.ACC_ID, d.DOC_TYPE, d.DOC_SUB_TYPE, d.USER_DOC_NO,
    d.DOC_DATE, d.DUE_DATE, IFNULL(t.DR_AMT, 0.0) AS DR_AMT, IFNULL(t.CR_AMT, 0.0) AS CR_AMT, IFNULL(d.STATUS, 'N') AS STATUS
  FROM SndTransact t JOIN SndDocument d ON d.DOC_ID = t.TRANSACT_ID
  UNION ALL
  SELECT d.DOC_ID, 1, d.COM_ID, d.LOC_ID, d.LOB_ID, d.ACC_ID, d.DOC_TYPE, d.DOC_SUB_TYPE, d.USER_DOC_NO, d.DOC_DATE, d.DUE_DATE,
    CASE WHEN IFNULL(d.DR_CR, CASE WHEN d.DOC_TYPE IN ('CN', 'RG', 'SR', 'CRNT') THEN 'C' ELSE 'D' END) = 'D' THEN IFNULL(d.DOC_AMT, 0.0) ELSE 0.0 END,
    CASE WHEN IFNULL(d.DR_CR, CASE WHEN d.DOC_TYPE IN ('CN', 'RG', 'SR', 'CRNT') THEN 'C' ELSE 'D' END) = 'C' THEN IFNULL(d.DOC_AMT, 0.0) ELSE 0.0 END,
    IFNULL(d.STATUS, 'N')
  FROM SndDocument d WHERE d.DOC_TYPE NOT IN ('BR', 'BP', 'CR') AND d.ACC_ID IS NOT NULL
    AND NOT EXISTS (SELECT 1 FROM SndTransact t WHERE t.TRANSACT_ID = d.DOC_ID)
    AND NOT EXISTS (SELECT 1 FROM SndRGA r WHERE r.DOC_ID = d.DOC_ID AND IFNULL(r.CN_DOC_ID, '') <> '');

INSERT INTO SndIbisParameter VALUES
  ('C01', 'L01', 'HDOF', 'gBlnSystemDocDate', 'TRUE'),
  ('C01', 'L01', 'HDOF', 'gblnAttachorAdjust', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnCashDiscPerForARAP', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnCashDiscountForARAP', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnDBInterestOnOverDueAdjust', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnDirectClearance', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnPayinslipSyatemGenerated', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnReversalDBNote', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnSingleInvoice', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gdblReversalValue', '0'),
  ('C01', 'L01', 'HDOF', 'gstrAllRecieptsForSearch', 'TRUE'),
  ('C01', 'L01', 'HDOF', 'gstrAutoAdustmentsofReceipts', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrCashDiscountGL', ''),
  ('C01', 'L01', 'HDOF', 'gstrCheckDivisionforChequeBounce', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrChequeReversalReason', ''),
  ('C01', 'L01', 'HDOF', 'gstrEnableDocDateForUsers', ''),
  ('C01', 'L01', 'HDOF', 'gstrGLAccountsInReceipts', 'TRUE'),
  ('C01', 'L01', 'HDOF', 'gstrIntDBNTOnChqDt', 'FALSE');

