-- Stock adjustments: shortage, excess, sample, breakage, expiry, batch transfer, stand-alone
-- FRC and sales return to free replacement. One header a document (or approval entry), one line a
-- product batch. A document posts its lines to SndBatch.QTY and SndStockLedger (40_batches, 30_products).
-- IS_ENTRY 'Y': an entry (request) made from an entry menu; STATUS P pending approval, A approved
-- (turned into document APPROVED_DOC_ID). IS_ENTRY 'N': a document; STATUS 'A' (stock posted),
-- ENTRY_ID the entry it was made from.
CREATE TABLE SndSamHeader (DOC_ID TEXT PRIMARY KEY, COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, DOC_TYPE TEXT,
  SAM_TYPE TEXT, IS_ENTRY TEXT DEFAULT 'N', DOC_NO INTEGER, DOC_DATE DATETIME, REASON_ID TEXT, ACC_ID TEXT,
  REF_NO TEXT, REF_DATE DATETIME, REMARKS TEXT, STATUS TEXT, ENTRY_ID TEXT, APPROVED_DOC_ID TEXT,
  APPROVED_BY TEXT, APPROVED_DATE DATETIME, TOTAL_QTY DOUBLE DEFAULT 0, USER_ID TEXT, LOG_DATE DATETIME, SYSTEM_IP TEXT);
-- QTY is the quantity entered (positive); STOCK_QTY what the line did to FROM batch (signed), and for a
-- batch transfer TO_BATCH_ID took +QTY.
CREATE TABLE SndSamDetail (DOC_ID TEXT, SR_NO INTEGER, PROD_ID TEXT, BATCH_ID TEXT, TO_BATCH_ID TEXT,
  QTY DOUBLE DEFAULT 0, STOCK_QTY DOUBLE DEFAULT 0, AVL_QTY DOUBLE DEFAULT 0, PRIMARY KEY (DOC_ID, SR_NO));

-- The write off/back reasons that the stock adjustment menus pass (mstrSamReason), and one for expiry.
INSERT OR IGNORE INTO SndHoReason (REASON_ID, REASON_NAME, SOURCE_ID, UPDATE_STOCK) VALUES
  ('A000001', 'SAMPLE', 'A', 'Y'), ('A000002', 'SHORTAGE', 'A', 'Y'), ('A000003', 'EXCESS', 'A', 'Y'),
  ('A000005', 'BREAKAGE/DAMAGE', 'A', 'Y'), ('A000006', 'EXPIRED STOCK', 'A', 'Y'),
  ('B000001', 'BATCH MIX-UP', 'B', 'Y');
