-- Credit and debit notes against invoices (FrmCRDE): price overcharge/undercharge (C000002/D000002),
-- sales tax over/undercharge (C000003/D000003), scheme discount (C000005), price difference (C000017) and
-- interest on overdue invoices (D000004). A note is a SndDocument (DOC_TYPE CRNT credit, DBNT debit; requests
-- CNRQ/DNRQ sent for HO approval) with its billing elements (SndDocElement/SndDocTax) and account lines
-- (SndTransact: the customer and the notes' GL account); SndCNDN holds the note's header (reason, revised
-- price/tax/discount entered, reference, approval), SndCNDNDetail one row an invoice line it answers.
-- SndCNDN.APPROVAL_STATUS: Y a note, N a pending request, R a rejected one.
-- The one definition of both tables, shared with the miscellaneous notes, job-work invoices, price
-- difference notes and claim settlements of 67_cndn.sql (their columns and these, together):
-- MAIN_ID the invoice/challan a miscellaneous note names, TAX_BASE/BASE_AMOUNT/CGST…/RNDOFF/HSN_CODE its
-- GST split; AMOUNT the revised price/tax %/discount % entered on FrmCRDE; REQUEST_ID the request an
-- approved note came from. A request's own SndDocument row has no ACC_ID (it is no ledger entry):
-- the customer is SndCNDN.ACC_ID.
CREATE TABLE SndCNDN (DOC_ID TEXT PRIMARY KEY, COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, ACC_ID TEXT,
  CD_TYPE TEXT, REASON_ID TEXT, MISC_REASON_ID TEXT, DISC_REASON_ID TEXT, GL_ACC_ID TEXT, MAIN_ID TEXT,
  AMOUNT DOUBLE DEFAULT 0, REF_NO TEXT, REF_DATE DATETIME, TAX_BASE TEXT, BASE_AMOUNT DOUBLE DEFAULT 0,
  CGST DOUBLE DEFAULT 0, SGST DOUBLE DEFAULT 0, IGST DOUBLE DEFAULT 0, CGST_AMT DOUBLE DEFAULT 0, SGST_AMT DOUBLE DEFAULT 0,
  IGST_AMT DOUBLE DEFAULT 0, RNDOFF DOUBLE DEFAULT 0, HSN_CODE TEXT, DOC_VALUE DOUBLE DEFAULT 0, REMARKS TEXT, STATUS TEXT,
  APPROVAL_STATUS TEXT DEFAULT 'Y', APPROVED_BY TEXT, APPROVED_DATE DATETIME, REQUEST_ID TEXT,
  CURRENCY TEXT, EXCHANGE_RATE DOUBLE DEFAULT 1, CREATED_BY TEXT, CREATED_DATE DATETIME);
-- One row a line: the invoice line a note answers (FrmCRDE: price, tax, discount, special price,
-- interest on overdue invoices), a claim settlement's invoice line, a job-work challan line
-- (INV_RATE/NEW_RATE/RATE_DIFF/VALUE/NET_VALUE) or an institution's line (DOCTOR_ID, SP_DOC_ID); PARTY_NO/NAME/DATE
-- the special price reference a price difference line answers (FrmCRDENew, FrmCRDE_InstNew).
CREATE TABLE SndCNDNDetail (DOC_ID TEXT, SEQ_ID INTEGER, INV_ID TEXT, INV_NO TEXT, INV_DATE DATETIME, PROD_ID TEXT,
  BATCH_ID TEXT, QTY DOUBLE DEFAULT 0, FREE_QTY DOUBLE DEFAULT 0, PRICE DOUBLE DEFAULT 0, PRICE_DIFF DOUBLE DEFAULT 0,
  INV_RATE DOUBLE DEFAULT 0, NEW_RATE DOUBLE DEFAULT 0, RATE_DIFF DOUBLE DEFAULT 0, VALUE DOUBLE DEFAULT 0,
  STAX DOUBLE DEFAULT 0, STAX_DIFF DOUBLE DEFAULT 0, TAX_PER DOUBLE DEFAULT 0, TAX_AMT DOUBLE DEFAULT 0,
  DISC_RATE DOUBLE DEFAULT 0, DISC_RATE_DIFF DOUBLE DEFAULT 0, DISC_PRICE DOUBLE DEFAULT 0, OCTROI DOUBLE DEFAULT 0,
  MRP DOUBLE DEFAULT 0, PTS DOUBLE DEFAULT 0, CGST DOUBLE DEFAULT 0, SGST DOUBLE DEFAULT 0, IGST DOUBLE DEFAULT 0,
  CGST_AMT DOUBLE DEFAULT 0, SGST_AMT DOUBLE DEFAULT 0, IGST_AMT DOUBLE DEFAULT 0, DOC_VALUE DOUBLE DEFAULT 0, NET_VALUE DOUBLE DEFAULT 0,
  UED DOUBLE DEFAULT 0, SP_PRICE DOUBLE DEFAULT 0, STCK_MARGIN DOUBLE DEFAULT 0, OLD_PTD DOUBLE DEFAULT 0, NEW_PTD DOUBLE DEFAULT 0,
  OVERDUE_DAYS DOUBLE DEFAULT 0, INTEREST_RATE DOUBLE DEFAULT 0, OVERDUE_AMT DOUBLE DEFAULT 0, RECEIPT_ID TEXT,
  RECEIPT_DATE TEXT, RECEIPT_AMT DOUBLE DEFAULT 0, INV_AMT DOUBLE DEFAULT 0, CHQ_NO TEXT, CHQ_DD TEXT, INV_DUE_DATE DATETIME,
  DOCTOR_ID TEXT, SP_DOC_ID TEXT, PARTY_NO TEXT, PARTY_NAME TEXT, PARTY_DATE TEXT, REMARKS TEXT, PRIMARY KEY (DOC_ID, SEQ_ID));
-- Requests awaiting HO approval: the view SndCNDNApprovalData of 85_approvals.sql lists them.
-- The GL account that takes the other side of the notes.
INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, ACTIVE)
  VALUES ('GCNDN01', 'C01', NULL, NULL, 'GCNDN01', 'PRICE / TAX DIFFERENCE (CREDIT AND DEBIT NOTES)', 'G', 'Y');
-- Reasons of a scheme discount note (source W).
INSERT INTO SndHoReason (REASON_ID, REASON_NAME, SOURCE_ID) VALUES ('W000001', 'TRADE SCHEME', 'W'), ('W000002', 'QUANTITY DISCOUNT', 'W');
-- Parameters the note form reads, at the head office and the depot.
INSERT INTO SndIbisParameter SELECT 'C01', 'L01', L.LOC_ID, P.K, P.V FROM SndHoLocation L,
  (SELECT 'gstrSchemeCNForInvoice' AS K, 'FALSE' AS V UNION ALL SELECT 'gstrPTDVisible', 'FALSE'
   UNION ALL SELECT 'gblnIsRefNoMandatoryForSPPriceandPDCN', 'FALSE' UNION ALL SELECT 'gblnDebitNoteInterestOnReceiptAmt', 'FALSE'
   UNION ALL SELECT 'GSTforDeBitNoteInterest', '18' UNION ALL SELECT 'gstrRemarksMandatoryForCNDN', 'FALSE'
   UNION ALL SELECT 'gstrIntDBNTOnChqDt', 'FALSE' UNION ALL SELECT 'gblnCustomerCitywise', 'FALSE'
   UNION ALL SELECT 'gstrPrintingCompCode', '' UNION ALL SELECT 'gblnSchemeDiscCustomerwise', 'TRUE'
   UNION ALL SELECT 'gstrPriceDiff', '') P
  WHERE L.LOC_ID IN ('HDOF', 'PNDP')
    AND NOT EXISTS (SELECT 1 FROM SndIbisParameter X WHERE X.COM_ID = 'C01' AND X.LOB_ID = 'L01' AND X.LOC_ID = L.LOC_ID AND X.PARAM_ID = P.K);
-- The GST elements of price difference notes (bsCDMiscelleanousNew.BillingElements).
INSERT OR IGNORE INTO SndHoElement (ELE_ID, ELE_NAME, ELE_POSITION, EFFECT, BASIS4CAL, ACC_ID, IS_EDITABLE) VALUES
  ('21', 'CGST', 21, 'A', 'P', 'GG00000021', 'N'), ('22', 'SGST', 22, 'A', 'P', 'GG00000022', 'N'), ('23', 'IGST', 23, 'A', 'P', 'GG00000023', 'N');
-- Days after which an invoice's price difference note carries no GST (FrmCRDENew, FrmCRDE_InstNew read it as a number).
INSERT INTO SndIbisParameter SELECT 'C01', 'L01', L.LOC_ID, 'PricediffrenceInvDateLogindateDiff', '180' FROM SndHoLocation L
  WHERE L.LOC_ID IN ('HDOF', 'PNDP') AND NOT EXISTS (SELECT 1 FROM SndIbisParameter X WHERE X.LOC_ID = L.LOC_ID AND X.PARAM_ID = 'PricediffrenceInvDateLogindateDiff');
-- The price difference menu items of FrmCRDENew and FrmCRDE_InstNew that 01_core.sql lacks, with the rights
-- every user has on mnuCNPriceDiffInsti.
INSERT OR IGNORE INTO SndHoMenu (MENU_ITEM, MENU_CAPTION) VALUES ('mnuCNPriceDiffNew', 'Credit Note(Price Difference(NEW))'),
  ('mnuCNPDRequestNew', 'Credit Note(Price Difference Request(NEW))'), ('mnuCNPDRequestInsti', 'Credit Note(Price Difference Request Institution(NEW))');
INSERT INTO SndHoUserRights SELECT R.COM_ID, R.LOC_ID, R.LOB_ID, R.USER_ID, M.MENU_ITEM, R.CANADD, R.CANEDIT, R.CANFIND, R.CANDELETE, R.CANPRINT
  FROM SndHoUserRights R, (SELECT 'mnuCNPriceDiffNew' AS MENU_ITEM UNION ALL SELECT 'mnuCNPDRequestNew' UNION ALL SELECT 'mnuCNPDRequestInsti') M
  WHERE R.MENU_ITEM = 'mnuCNPriceDiffInsti'
    AND NOT EXISTS (SELECT 1 FROM SndHoUserRights X WHERE X.COM_ID = R.COM_ID AND X.LOC_ID = R.LOC_ID AND X.LOB_ID = R.LOB_ID AND X.USER_ID = R.USER_ID AND X.MENU_ITEM = M.MENU_ITEM);
