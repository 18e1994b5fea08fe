-- Batch holds and stock opening balances. SndBatch, SndBatchRate (40_batches)
-- and SndStockLedger (30_products) are shared: opening balances are SndStockLedger rows with
-- DOC_TYPE OPBAL (DOC_ID OPBAL/<location>); stock is the sum of a batch's SndStockLedger QTY.
-- Hold and release history of the batch hold screen (Q quantity-wise, G global, L location-wise);
-- the latest remark of a product is shown again.
CREATE TABLE SndBatchHold (COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, PROD_ID TEXT, BATCH_ID TEXT, HOLD_TYPE TEXT,
  ACTION TEXT, QTY DOUBLE DEFAULT 0, RATE DOUBLE DEFAULT 0, REMARKS TEXT, CURRENCY TEXT, EXCHANGE_RATE TEXT,
  USER_ID TEXT, LOG_DATE DATETIME, SYSTEM_IP TEXT, SYSTEM_NAME TEXT);
ALTER TABLE SndStockLedger ADD COLUMN DOC_TYPE TEXT;
ALTER TABLE SndStockLedger ADD COLUMN USER_ID TEXT;
ALTER TABLE SndStockLedger ADD COLUMN LOG_DATE DATETIME;
INSERT INTO SndIbisParameter VALUES ('C01', 'L01', 'HDOF', 'gStrBatchHoldRate', 'NRP');
