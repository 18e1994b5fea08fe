-- frmPacklistNew (pack lists of invoices, STNs, stockist / retailer / no-tax invoices, non-saleable STNs).
-- Its pack lists are SndPackList rows with TRAN_TYPE ININ; a non-saleable STN keeps its reason.
ALTER TABLE SndPackList ADD COLUMN REASON_ID TEXT;
ALTER TABLE SndPackList ADD COLUMN IS_NONSALEABLE TEXT DEFAULT 'N';
-- Approval requests the stop-supply checks raise for an order and team: APPROVAL_TYPE C credit limit,
-- O overdue, B bounced cheque, 6 free value, 7 territory free value; STATUS P pending, A approved, R rejected.
CREATE TABLE SndStopSupplyApproval (COMP_DOC_ID TEXT, COM_ID TEXT, LOC_ID TEXT, LOB_ID TEXT, ACC_ID TEXT, APPROVAL_TYPE TEXT,
  MESSAGE TEXT, ORDER_VALUE DOUBLE DEFAULT 0, STATUS TEXT DEFAULT 'P', USER_ID TEXT, LOG_DATE DATETIME);
-- Products budgeted for free goods (read when gstrApprovalMandatoryFreeLimit is TRUE).
CREATE TABLE IF NOT EXISTS SndBudProduct (COM_ID TEXT, YEAR_ID TEXT, PROD_ID TEXT);
-- Settings frmPacklistNew reads (each only if no earlier file set it).
INSERT INTO SndIbisParameter SELECT 'C01', 'L01', 'HDOF', k, v FROM (
  SELECT 'gstrLeastPriceForInvoice' AS k, 'FALSE' AS v UNION ALL SELECT 'gstrSpPriceAndScheme', 'FALSE'
  UNION ALL SELECT 'gstrSpPriceAndSchemeRateElderOnly', 'FALSE' UNION ALL SELECT 'gstrChqAmtInOrderEntry', 'FALSE'
  UNION ALL SELECT 'gstrFreeQtyforInv', 'TRUE' UNION ALL SELECT 'gstrCashTradeDiscCustwise', 'FALSE'
  UNION ALL SELECT 'gblnDBDetailsSelectioInPklist', 'FALSE' UNION ALL SELECT 'gblnAttachedDBInPklist', 'FALSE'
  UNION ALL SELECT 'gstrFreeQtyforStn', 'FALSE' UNION ALL SELECT 'gstrApprovalMandatoryFreeLimit', 'FALSE'
  UNION ALL SELECT 'gstrApprovalMandatoryTerritoryFreeLimit', 'FALSE' UNION ALL SELECT 'gstrApprovalMandatoryDispatchLimit', 'FALSE'
  UNION ALL SELECT 'gstrMTPrice', 'FALSE' UNION ALL SELECT 'gstTaxesForNonSaleableSTN', 'TRUE'
  UNION ALL SELECT 'gdblFreeValueLimit', '0' UNION ALL SELECT 'gdblTerritoryFreeValueLimit', '0')
  WHERE NOT EXISTS (SELECT 1 FROM SndIbisParameter p WHERE p.PARAM_ID = k AND p.LOC_ID = 'HDOF');
