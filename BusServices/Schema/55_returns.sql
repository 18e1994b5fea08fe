-- Returns: non-saleable stock, its transfer to another location and receipt there, issue to
-- scrap, division transfer and purchase returns.
-- Non-saleable stock at a location, one row a document line that brought it in (a customer's return
-- and its credit note CN_ID, or a non-saleable receipt): QTY came in, OUT_QTY has since been sent on
-- (to another location or to scrap); STORAGE_ID 'NS' non-saleable.
CREATE TABLE SndNonSaleableStock (COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, DOC_ID TEXT, DOC_NO TEXT, USER_DOC_NO TEXT,
  DOC_DATE DATETIME, ACC_ID TEXT, CN_ID TEXT, PROD_ID TEXT, BATCH_ID TEXT, REASON_ID TEXT, STORAGE_ID TEXT DEFAULT 'NS',
  QTY DOUBLE DEFAULT 0, OUT_QTY DOUBLE DEFAULT 0);
-- A non-saleable stock transfer note (TRAN_TYPE L, SndDocument NSTN: TO_LOC_ID the receiving location),
-- its receipt (R, SndDocument NSRC: TO_LOC_ID the sending location, STN_ID the note received) or an
-- issue to scrap (I, SndDocument ISCR). STN_STATUS of a note: P pending, R received.
CREATE TABLE SndNSTransfer (DOC_ID TEXT PRIMARY KEY, COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, TRAN_TYPE TEXT,
  STORAGE_ID TEXT, TO_LOC_ID TEXT, REF_NO TEXT, REF_DATE DATETIME, STN_ID TEXT, STN_STATUS TEXT DEFAULT 'P',
  LR_NO TEXT, LR_DATE DATETIME, TRANSPORTER TEXT, CASE_NO TEXT, USER_ID TEXT, LOG_DATE DATETIME);
-- Its lines: SRC_DOC_ID the stock row's document (SndNonSaleableStock.DOC_ID) or, on a receipt, the
-- note's; OUT_QTY sent, REF_QTY the note's quantity and IN_QTY received on a receipt.
CREATE TABLE SndNSTransferDetail (DOC_ID TEXT, SEQ_ID INTEGER, SRC_DOC_ID TEXT, SRC_DOC_NO TEXT, SRC_USER_DOC_NO TEXT,
  SRC_DOC_DATE DATETIME, ACC_ID TEXT, CN_ID TEXT, PROD_ID TEXT, BATCH_ID TEXT, REASON_ID TEXT,
  OUT_QTY DOUBLE DEFAULT 0, REF_QTY DOUBLE DEFAULT 0, IN_QTY DOUBLE DEFAULT 0, PRIMARY KEY (DOC_ID, SEQ_ID));
-- The issue-to-scrap screen's scrap quantity starts at 0 (the user enters it), at both locations.
INSERT INTO SndIbisParameter SELECT 'C01', 'L01', L.LOC_ID, 'gstrScrapQtyasAvlQty', 'FALSE' FROM SndHoLocation L
  WHERE L.LOC_ID IN ('HDOF', 'PNDP') AND NOT EXISTS (SELECT 1 FROM SndIbisParameter X WHERE X.LOC_ID = L.LOC_ID AND X.PARAM_ID = 'gstrScrapQtyasAvlQty');
