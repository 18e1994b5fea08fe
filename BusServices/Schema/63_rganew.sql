-- The new sales return screen (frmRgaNew) keeps its returns and requests where the old
-- one does (57_rga.sql: SndRGA, SndRGADetail, the 'RG' SndDocument, stock in SndStockLedger/SndBatch).
-- It adds whether the CST of an other-state customer's return is reimbursed.
ALTER TABLE SndRGA ADD COLUMN CST_REIMBURSEMENT TEXT DEFAULT 'N';

-- The settings the new return screen reads that 57_rga.sql lacks, for every location that has none yet.
INSERT INTO SndIbisParameter SELECT 'C01', 'L01', L.LOC_ID, P.PARAM_ID, P.PARAM_VALUE FROM SndHoLocation L, (
  SELECT 'gintRGAInvoiceDateDifference' AS PARAM_ID, '0' AS PARAM_VALUE UNION ALL SELECT 'gblnSingleRGARequest', 'FALSE'
  UNION ALL SELECT 'gstrInactiveCustomersInRGA', 'FALSE' UNION ALL SELECT 'gstrCSTReimbursementInRGA', 'FALSE') P
  WHERE NOT EXISTS (SELECT 1 FROM SndIbisParameter X WHERE X.LOC_ID = L.LOC_ID AND X.PARAM_ID = P.PARAM_ID);

-- The FRC LR update screen (FrmFRCLrUpdate) keeps its LRs in SndDocDispatch (58_orderprocess.sql)
-- against the FRC documents (SndSamHeader DOC_TYPE SAMF/SAMR, 56_sam.sql); it caps the FRCs listed.
INSERT INTO SndIbisParameter SELECT 'C01', 'L01', L.LOC_ID, P.PARAM_ID, P.PARAM_VALUE FROM SndHoLocation L, (
  SELECT 'gintMaxNoInvoice' AS PARAM_ID, '50' AS PARAM_VALUE UNION ALL SELECT 'gblnCustomerCitywise', 'FALSE') P
  WHERE NOT EXISTS (SELECT 1 FROM SndIbisParameter X WHERE X.LOC_ID = L.LOC_ID AND X.PARAM_ID = P.PARAM_ID);
