-- Sales returns: return goods advices (RGA, DOC_SUB_TYPE 'RG') and RGA requests
-- (DOC_SUB_TYPE 'OA', sent for HO approval). Header in SndRGA, lines in SndRGADetail. An RGA is also
-- a SndDocument row (DOC_TYPE 'RG') with its paid/free quantities in SndDocDetail (what the billing
-- dialog reads for the credit note, bsBilling.AssignParametersRGA); saleable lines (reason
-- UPDATE_STOCK 'Y') take the stock back: SndStockLedger +QTY and SndBatch.QTY. The credit note (DOC_TYPE
-- CRNT) is posted by bsRGA.InsertTaxes and marks the RGA converted (CN_DOC_ID, ADJ_STATUS 'Y').
-- STATUS: Y active, N cancelled. APPROVAL_STATUS: Y approved, N pending, R rejected.
CREATE TABLE SndRGA (DOC_ID TEXT PRIMARY KEY, COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, DOC_TYPE TEXT DEFAULT 'RGAN',
  DOC_SUB_TYPE TEXT, DOC_NO INTEGER, USER_DOC_NO TEXT, DOC_DATE DATETIME, ACC_ID TEXT, REF_NO TEXT, REF_DATE DATETIME,
  CUST_LR_NO TEXT, CUST_LR_DATE DATETIME, RGA_FRC_VALUE DOUBLE DEFAULT 0, FRIEGHT DOUBLE DEFAULT 0, REMARKS TEXT,
  STATUS TEXT DEFAULT 'Y', APPROVAL_STATUS TEXT DEFAULT 'Y', ADJ_STATUS TEXT DEFAULT 'N', IS_CONVERTED TEXT DEFAULT 'N',
  CN_DOC_ID TEXT DEFAULT '', IS_PRE_GST TEXT DEFAULT 'N', IS_VAT TEXT DEFAULT 'N', CARTON_REF_NO TEXT, NO_OF_CARTONS TEXT,
  NO_OF_CASES TEXT, RECEIVED_DATE DATETIME, REQUEST_ID TEXT, SCAN_DOC_ID TEXT, USER_ID TEXT, LOG_DATE DATETIME,
  MODIFIED_BY TEXT, MODIFIED_DATE DATETIME);
-- One line a product batch and invoice. MAIN_ID is the invoice (SndDocument DOC_TYPE 'IN') it is returned
-- against, OLD_INV_NO its number ('Inv' for a return without invoice); dates as the grid shows them.
CREATE TABLE SndRGADetail (DOC_ID TEXT, SEQ_ID INTEGER, PROD_ID TEXT, BATCH_ID TEXT, LOB_ID TEXT, BATCH_ITEM TEXT DEFAULT 'Y',
  MAIN_ID TEXT, OLD_INV_NO TEXT, OLD_DATE TEXT, INV_SEQ_ID TEXT, UOM TEXT, MFG_DATE TEXT, EXP_DATE TEXT,
  INV_QTY DOUBLE DEFAULT 0, INV_FQTY DOUBLE DEFAULT 0, QTY DOUBLE DEFAULT 0, FQTY DOUBLE DEFAULT 0, MRP DOUBLE DEFAULT 0,
  PRICE DOUBLE DEFAULT 0, STAX_RATE DOUBLE DEFAULT 0, DISC_RATE DOUBLE DEFAULT 0, DISC_PRICE DOUBLE DEFAULT 0, DISC_PER DOUBLE DEFAULT 0,
  SP_DISC DOUBLE DEFAULT 0, OCT_RATE DOUBLE DEFAULT 0, PROD_VALUE DOUBLE DEFAULT 0, REASON_ID TEXT, UPDATE_STOCK TEXT DEFAULT 'N',
  CARTON_REF_NO TEXT, NO_OF_CARTONS TEXT, VAT_REIMBURSE TEXT, IS_BILLTOAGENCY TEXT, CGST DOUBLE DEFAULT 0,
  SGST DOUBLE DEFAULT 0, IGST DOUBLE DEFAULT 0, MISC_CHARGE DOUBLE DEFAULT 0, PRIMARY KEY (DOC_ID, SEQ_ID));
-- Scanned documents attached to a request (FrmRGAScan).
CREATE TABLE SndRGAScanDoc (DOC_ID TEXT, SR_NO INTEGER, FILE_NAME TEXT, FILE_DATA BLOB);
-- The MRP of the invoice lines (pack lists post rate, discount and tax only).
ALTER TABLE SndDocDetail ADD COLUMN MRP DOUBLE DEFAULT 0;

-- Return reasons (source R). UPDATE_STOCK Y: saleable, the stock goes back to the batch. The form's
-- own rules know R000001 expired, R000002 near expiry, R000003/4 saleable, R000005-8 damages.
INSERT OR IGNORE INTO SndHoReason (REASON_ID, REASON_NAME, SOURCE_ID, UPDATE_STOCK) VALUES
  ('R000001', 'EXPIRED GOODS', 'R', 'N'), ('R000003', 'SALEABLE RETURN', 'R', 'Y'),
  ('R000005', 'DAMAGED IN TRANSIT', 'R', 'N');

-- The right to turn a return into a credit note (the return screen reads it as menu item RGAtoCN),
-- for every user who has the sales return menu.
INSERT OR IGNORE INTO SndHoMenu (MENU_ITEM, MENU_CAPTION) VALUES ('RGAtoCN', 'Sales Return to Credit Note');
INSERT INTO SndHoUserRights SELECT COM_ID, LOC_ID, LOB_ID, USER_ID, 'RGAtoCN', CANADD, CANEDIT, CANFIND, CANDELETE, CANPRINT
  FROM SndHoUserRights WHERE MENU_ITEM = 'mnuRGA';

-- The settings the sales return screens read, for every location that has none yet.
INSERT INTO SndIbisParameter SELECT 'C01', 'L01', L.LOC_ID, P.PARAM_ID, P.PARAM_VALUE FROM SndHoLocation L, (
  SELECT 'AttachScanDocForRGA' AS PARAM_ID, 'TRUE' AS PARAM_VALUE UNION ALL SELECT 'GSTBatchRateforOldInvoiceReturn', 'FALSE'
  UNION ALL SELECT 'GSTCreditDateForSaleableReturn', '' UNION ALL SELECT 'GSTInvoiceDateForNonSaleableReturn', '01/07/2017'
  UNION ALL SELECT 'GSTMiscChargeForNonSaleableReturn', 'FALSE' UNION ALL SELECT 'GSTTaxCreditDate', '30/09'
  UNION ALL SELECT 'GSTTaxForNonSaleableReturn', 'FALSE' UNION ALL SELECT 'GSTforOldInvoiceReturn', 'FALSE'
  UNION ALL SELECT 'RateEditableForRGAWithInvRef', 'FALSE' UNION ALL SELECT 'SaleableRGAInvoiceDate', '01/01/2000'
  UNION ALL SELECT 'gblnAllowExpiryReturnCurrenrtMonth', 'FALSE' UNION ALL SELECT 'gblnApplyGSTTaxCreditDate', 'FALSE'
  UNION ALL SELECT 'gblnCustomerCitywise', 'FALSE' UNION ALL SELECT 'gblnExpiredRGAPrivodor', 'FALSE'
  UNION ALL SELECT 'gblnIsBatchComboVisible', 'FALSE' UNION ALL SELECT 'gblnIsMultiReasonRGA', 'FALSE'
  UNION ALL SELECT 'gblnIsRGAOnMRP', 'FALSE' UNION ALL SELECT 'gblnLocationWisePricing', 'FALSE'
  UNION ALL SELECT 'gblnMRPgreaterthenPTS', 'TRUE' UNION ALL SELECT 'gblnRGACreditNoteDirect', 'FALSE'
  UNION ALL SELECT 'gblnRgaReturnFreeQty', 'TRUE' UNION ALL SELECT 'gblnShowIsPreGSTTagtoviewInvoicesInRGA', 'FALSE'
  UNION ALL SELECT 'gdblMonthExpiry', '-1' UNION ALL SELECT 'gintDamageInvDateRgaLrDateDiffLimit', '9999'
  UNION ALL SELECT 'gintDamageInvDateRgaLrDateDiffTaxLimit', '9999' UNION ALL SELECT 'gintExpiryExpDateRgaLrDateDiffLimit', '9999'
  UNION ALL SELECT 'gintExpiryExpDateRgaLrDateDiffTaxLimit', '9999' UNION ALL SELECT 'gintExpiryInvDateRgaLrDateDiffLimit', '9999'
  UNION ALL SELECT 'gintExpiryInvDateRgaLrDateDiffTaxLimit', '9999' UNION ALL SELECT 'gintInTransitLRRGAValidation', '9999'
  UNION ALL SELECT 'gintNearExpiryInvDateRgaLrDateDiffLimit', '9999' UNION ALL SELECT 'gintNearExpiryInvDateRgaLrDateDiffTaxLimit', '9999'
  UNION ALL SELECT 'gintNearNearExpiryInvDateRgaLrDateDiffLimit', '9999' UNION ALL SELECT 'gintNearNearExpiryInvDateRgaLrDateDiffTaxLimit', '9999'
  UNION ALL SELECT 'gintRGAExpDateDifference', '9999' UNION ALL SELECT 'gintRGALRDateDifference', '60'
  UNION ALL SELECT 'gintSalableInvDateRgaLrDateDiffLimit', '9999' UNION ALL SELECT 'gintSalableInvDateRgaLrDateDiffTaxLimit', '9999'
  UNION ALL SELECT 'gstrAVGRateforLegacyRGA', 'FALSE' UNION ALL SELECT 'gstrActiveProductsOfMasterinRGA', 'TRUE'
  UNION ALL SELECT 'gstrActiveProductsinRGA', 'TRUE' UNION ALL SELECT 'gstrAllowDecimalInQty', 'FALSE'
  UNION ALL SELECT 'gstrAllowLegacyReturn', 'FALSE' UNION ALL SELECT 'gstrAllowLegacySaleableReturn', 'FALSE'
  UNION ALL SELECT 'gstrAllowSchemeOnRGALegacyInv', 'FALSE' UNION ALL SELECT 'gstrAllowToEditTaxInRGA', 'FALSE'
  UNION ALL SELECT 'gstrApprovalForNonSaleableRGA', 'FALSE' UNION ALL SELECT 'gstrApprovalForSaleableRGA', 'FALSE'
  UNION ALL SELECT 'gstrBatchSelection', 'FALSE' UNION ALL SELECT 'gstrCartonDetailsMandatory', 'FALSE'
  UNION ALL SELECT 'gstrCartonDetailsinRGA', 'FALSE' UNION ALL SELECT 'gstrCheckExpiryDateRgaLrDateDiffForLegacy', 'FALSE'
  UNION ALL SELECT 'gstrDeleteConvertedRGA', 'FALSE' UNION ALL SELECT 'gstrDiscPerInRGA', 'FALSE'
  UNION ALL SELECT 'gstrFreeQtyForExpiredDamageReturn', 'FALSE' UNION ALL SELECT 'gstrFreeQtyLowRound', 'FALSE'
  UNION ALL SELECT 'gstrHideVatForCompany', 'TRUE' UNION ALL SELECT 'gstrInstitutionLobs', ''
  UNION ALL SELECT 'gstrInstitutionRGAAcrossLOB', 'FALSE' UNION ALL SELECT 'gstrIsProductRatioAndOfferReqd', 'TRUE'
  UNION ALL SELECT 'gstrLastInvoiceReturnFirst', 'FALSE' UNION ALL SELECT 'gstrMasterAsPerSYTENIA', 'FALSE'
  UNION ALL SELECT 'gstrMultipleRGARequests', 'FALSE' UNION ALL SELECT 'gstrPacklistAcrossLOB', 'FALSE'
  UNION ALL SELECT 'gstrPrintingCompCode', 'C01' UNION ALL SELECT 'gstrRGAMultipleDamage', 'TRUE'
  UNION ALL SELECT 'gstrReasonsForRGAApproval', '' UNION ALL SELECT 'gstrSpCashDiscountInRGA', 'FALSE'
  UNION ALL SELECT 'gstrTaxForAllRGA', 'FALSE' UNION ALL SELECT 'gstrViewReasonTypeComboOnRGAHeader', 'FALSE') P
  WHERE NOT EXISTS (SELECT 1 FROM SndIbisParameter X WHERE X.LOC_ID = L.LOC_ID AND X.PARAM_ID = P.PARAM_ID);
