-- Pack lists and the invoices / stock transfers they become, and the billing elements of documents.
-- Sales orders are written by order entry (50_orders.sql); the two order tables below are created
-- only if missing, with the columns the pack-list services read and write.
CREATE TABLE IF NOT EXISTS SndOrder (SO_ID TEXT PRIMARY KEY, COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, ORDER_NO TEXT,
  ORDER_DT DATETIME, ACC_ID TEXT, DOC_TYPE TEXT, DOC_SUB_TYPE TEXT, SO_STATUS TEXT DEFAULT 'O', SO_VALUE REAL DEFAULT 0,
  INST_ID TEXT, USER_ID TEXT, LOG_DATE DATETIME);
CREATE TABLE IF NOT EXISTS SndOrderDetail (SO_ID TEXT, PROD_ID TEXT, QTY REAL DEFAULT 0, FREEQTY REAL DEFAULT 0,
  RATE REAL DEFAULT 0, DISCOUNT REAL DEFAULT 0, ALLOCATED_QTY REAL DEFAULT 0);
-- A pack list: STATUS P packed (open), I invoiced, C cancelled; INV_DOC_ID the document it became.
CREATE TABLE SndPackList (PKL_ID TEXT PRIMARY KEY, COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, PKL_NO INTEGER, PKL_DATE DATETIME,
  ACC_ID TEXT, SO_ID TEXT, TRAN_TYPE TEXT, DOC_SUB_TYPE TEXT, STATUS TEXT DEFAULT 'P', PKL_VALUE REAL DEFAULT 0,
  TRANSPORTER_ID TEXT, INV_DOC_ID TEXT, USER_ID TEXT, LOG_DATE DATETIME);
CREATE TABLE SndPackListDetail (PKL_ID TEXT, LINE_NO INTEGER, SO_ID TEXT, PROD_ID TEXT, BATCH_ID TEXT, QTY REAL DEFAULT 0,
  FREE_QTY REAL DEFAULT 0, RATE REAL DEFAULT 0, DISC_PER REAL DEFAULT 0, TAX_PER REAL DEFAULT 0, AMOUNT REAL DEFAULT 0);
-- Lines of a document in SndDocument (invoices, transfers, returns).
CREATE TABLE IF NOT EXISTS SndDocDetail (DOC_ID TEXT, LINE_NO INTEGER, PROD_ID TEXT, BATCH_ID TEXT, QTY REAL DEFAULT 0,
  FREE_QTY REAL DEFAULT 0, RATE REAL DEFAULT 0, DISC_PER REAL DEFAULT 0, TAX_PER REAL DEFAULT 0, TAX_AMT REAL DEFAULT 0,
  AMOUNT REAL DEFAULT 0);
-- Billing elements of a document (gross, discount, tax, rounding, net) and its tax rows (PROD_ID '' for the
-- document's rate-wise rows, else one row a product line).
CREATE TABLE IF NOT EXISTS SndDocElement (DOC_ID TEXT, EL_ID TEXT, EL_DESC TEXT, EL_POS TEXT, BASIS4CAL TEXT, EL_PC REAL,
  EL_VAL REAL, EFFECT TEXT, NET_VAL REAL);
CREATE TABLE IF NOT EXISTS SndDocTax (DOC_ID TEXT, PROD_ID TEXT, BATCH_ID TEXT, EL_ID TEXT, BASE_VAL REAL, PC REAL,
  EL_VAL REAL, EL_TYPE TEXT);
-- A product's sales tax rate by bill base (TAX_BASE '' for any).
CREATE TABLE IF NOT EXISTS SndHoProductTax (COM_ID TEXT, PROD_ID TEXT, TAX_BASE TEXT, TAX_PER REAL DEFAULT 0);
INSERT INTO SndHoProductTax VALUES ('C01', 'P0001', '', 12), ('C01', 'P0002', '', 5);
INSERT INTO SndIbisParameter VALUES ('C01', 'L01', 'HDOF', 'gstrValidateChequeAmount', 'FALSE');
INSERT INTO SndIbisParameter VALUES ('C01', 'L01', 'HDOF', 'gblnIsChequeMandatoryForOrder', 'FALSE');
INSERT INTO SndIbisParameter VALUES ('C01', 'L01', 'HDOF', 'gstrAllowFreeProductsAllocationEdit', 'TRUE');
INSERT INTO SndIbisParameter VALUES ('C01', 'L01', 'HDOF', 'gstrFreeAllocationWithLessQty', 'TRUE');
