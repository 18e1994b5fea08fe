-- Cheques: the blank, post-dated and intransit cheque register (SndBlankcheque, the table the
-- PDC form's own filter names), the invoices a post-dated cheque is attached to, the pay-in slip
-- kinds, and the cheque lines of the bank receipts that depositing a PDC makes (cleared and
-- renumbered by the clearance and cheque number forms). Tables that other areas share (accounts,
-- bank books, documents, pay-in slip lines) are created only if missing: the columns below are
-- those the cheque services read and write.
CREATE TABLE IF NOT EXISTS SndDocument (DOC_ID TEXT PRIMARY KEY, COM_ID TEXT, LOC_ID TEXT, LOB_ID TEXT, DOC_TYPE TEXT,
  DOC_SUB_TYPE TEXT, DOC_NO INTEGER, USER_DOC_NO TEXT, DOC_DATE DATETIME, ACC_ID TEXT, DOC_AMT DOUBLE, DUE_DATE DATETIME,
  ORDER_NO TEXT, ORDER_DATE DATETIME, ORDER_REF_NO TEXT, ORDER_REF_DATE DATETIME, BANK_ID TEXT, REMARKS TEXT,
  STATUS TEXT, CREATED_BY TEXT, CREATED_DATE DATETIME);
CREATE TABLE IF NOT EXISTS SndPayInSlipData (DOC_ID TEXT, COM_ID TEXT, LOC_ID TEXT, LOB_ID TEXT, ACC_ID TEXT,
  BC_PD_DD TEXT, CHQ_NO TEXT, CHQ_DT DATETIME, CHQ_AMT DOUBLE, BANK_NAME TEXT, BANK_BRANCH TEXT, BANK_ID TEXT,
  PAYINSLIPID TEXT, PAY_IN_SLIP_NO TEXT, PAY_IN_SLIP_DATE DATETIME, CLEARING_DATE DATETIME, PDC_DOC_ID TEXT,
  MODIFIED_BY TEXT, MODIFIED_DATE DATETIME);
CREATE TABLE IF NOT EXISTS SndPayInSlip (PAYINSLIPID INTEGER PRIMARY KEY, SLIPNAME TEXT);
INSERT OR IGNORE INTO SndPayInSlip VALUES (1, 'Local'), (2, 'OutStation');

-- One row a cheque. DOC_SUB_TYPE: BC blank, PD post-dated, TC intransit. STATUS: N not yet used,
-- Y used (a PDC converted into a bank receipt). ACTIVE: Y/N. BANK_ID: the bank book (SndCashBank.ACC_ID).
CREATE TABLE SndBlankcheque (DOC_ID TEXT PRIMARY KEY, COM_ID TEXT, LOC_ID TEXT, LOB_ID TEXT, DOC_TYPE TEXT,
  DOC_SUB_TYPE TEXT, DOC_NO INTEGER, USER_DOC_NO TEXT, DOC_DATE DATETIME, ACC_ID TEXT, CHQ_NO TEXT, CHQ_DT DATETIME,
  CHQ_AMT DOUBLE, BANK_NAME TEXT, BANK_BRANCH TEXT, BANK_ACCNO TEXT, PAYINSLIPID INTEGER, REMARKS TEXT, ACTIVE TEXT,
  STATUS TEXT, EXPECTED_DT DATETIME, BANK_ID TEXT, PAY_IN_SLIP_NO TEXT, PAY_IN_SLIP_DATE DATETIME,
  CREATED_BY TEXT, CREATED_DATE DATETIME, MODIFIED_BY TEXT, MODIFIED_DATE DATETIME, SYSTEM_IP TEXT);
-- The invoices a post-dated cheque settles and the amount it settles on each.
CREATE TABLE SndPDCInvoice (DOC_ID TEXT, SEQ_ID INTEGER, INV_ID TEXT, INV_AMT DOUBLE, ADJAMT DOUBLE, UNADJAMT DOUBLE);

INSERT INTO SndIbisParameter VALUES
  ('C01', 'L01', 'HDOF', 'gstrChequeNoLength', '6'),
  ('C01', 'L01', 'HDOF', 'gblnCustomerCitywise', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrInvLobwiseInPDC', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrPayinSlipNoMandatory', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrBankBookMandatoryInChqDeposit', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrEditReceiptsDocDate', 'FALSE');
