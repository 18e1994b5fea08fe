-- Order processing: what the order-process form adds to an invoice or stock transfer (SndDocument,
-- made by pack lists) after it is posted: LR details, shippers, transporter, freight, cash
-- discount, bank and insurance details, road permit, vehicle, issue/dispatch dates (one row a
-- document), the shipper number of each line, and the loading rate per shipper of a location.
CREATE TABLE SndDocDispatch (DOC_ID TEXT PRIMARY KEY, COM_ID TEXT, LOC_ID TEXT, LR_NO TEXT, LR_DATE DATETIME,
  PACKAGES DOUBLE DEFAULT 0, LOADING_RATE DOUBLE DEFAULT 0, LOADING_CHARGES DOUBLE DEFAULT 0, TRANSPORTER_ID TEXT,
  INSURANCE_COVERED TEXT DEFAULT 'N', INSURANCE_TEXT TEXT, BANK_NAME TEXT, BANK_BRANCH TEXT, BANK_AC TEXT, REMARKS TEXT,
  ROAD_PERMIT TEXT, VEHICLE_NO TEXT, FREIGHT DOUBLE DEFAULT 0, CASH_DISC DOUBLE DEFAULT 0, CASH_DISC_PER DOUBLE DEFAULT 0,
  CASH_DISC_BASE DOUBLE DEFAULT 0, TAX_DISC DOUBLE DEFAULT 0, ISSUE_DATE DATETIME, DISPATCH_DATE DATETIME,
  MODIFIED_BY TEXT, MODIFIED_DATE DATETIME);
ALTER TABLE SndDocDetail ADD COLUMN SHIPPER_NO TEXT;
CREATE TABLE SndPlanLoadingRate (COM_ID TEXT, LOC_ID TEXT, LOADING_RATE DOUBLE DEFAULT 0, PRIMARY KEY (COM_ID, LOC_ID));
INSERT INTO SndPlanLoadingRate VALUES ('C01', 'HDOF', 5);
-- The print class a location uses for a document kind (WsOrdProcess.getClassName).
CREATE TABLE SndDosPrintClass (LOC_ID TEXT, DOC_KIND TEXT, CLASS_NAME TEXT, PRIMARY KEY (LOC_ID, DOC_KIND));
-- Order-process parameters (each only if no earlier file set it; gblnAttachorAdjust, gblnSingleInvoice,
-- gblnDirectClearance come from 62_receipts.sql, gblnCustomerCitywise from 60_cheques.sql).
INSERT INTO SndIbisParameter SELECT 'C01', 'L01', 'HDOF', k, v FROM (
  SELECT 'gstrInvOrderToPackListLobWise' AS k, 'FALSE' AS v UNION ALL SELECT 'gstrSTNOrderToPackListLobWise', 'FALSE'
  UNION ALL SELECT 'gstrInvoiceReversalAfterMonthClose', 'FALSE' UNION ALL SELECT 'gstrIsProformaInvoice', 'FALSE'
  UNION ALL SELECT 'gstrCashDiscountOn', 'INVVALUE' UNION ALL SELECT 'gstrRoadPermitFromMaster', 'FALSE'
  UNION ALL SELECT 'gstrAllowCashDiscEntry', 'TRUE' UNION ALL SELECT 'gstrPrintUnadjustedInvoices', 'TRUE'
  UNION ALL SELECT 'gstrHideCashDiscinOrderProcess', 'FALSE' UNION ALL SELECT 'gstrInvoiceReversalAfterDayClose', 'FALSE'
  UNION ALL SELECT 'gblnCommissionMenu', 'FALSE' UNION ALL SELECT 'gstrCashDisFixPerInOrderProcess', '0'
  UNION ALL SELECT 'gblnAllowFixCashDiscPerInOrderProcess', 'FALSE' UNION ALL SELECT 'gstrAllowFreightEntry', 'TRUE'
  UNION ALL SELECT 'gblnCashDiscCrNote', 'FALSE' UNION ALL SELECT 'gblnLRUpdationMandatory', 'FALSE'
  UNION ALL SELECT 'gstrPrintingCompCode', 'C01' UNION ALL SELECT 'gstrExciseInvoice', 'FALSE')
  WHERE NOT EXISTS (SELECT 1 FROM SndIbisParameter p WHERE p.PARAM_ID = k AND p.LOC_ID = 'HDOF');
-- Invoice lines credited to an agent (commission link from order processing).
