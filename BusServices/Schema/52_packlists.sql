-- Pack lists and the invoices / stock transfers they become, and the billing elements of documents.
-- Sales orders are written by order entry (50_orders.sql: SndSalesOrder, SndSOD); they are created here
-- only if missing, with the columns the pack-list services read and write.
-- A pack list: PKL_DOC_TYPE PLIN / PLCM / PLST; STATUS P packed (open), I invoiced, C reversed; INV_DOC_ID
-- the document it became.
CREATE TABLE SndPackList (PKL_ID TEXT PRIMARY KEY, COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, PKL_NO INTEGER, PKL_DATE DATETIME,
  ACC_ID TEXT, SO_ID TEXT, TRAN_TYPE TEXT, PKL_DOC_TYPE TEXT, DOC_SUB_TYPE TEXT, STATUS TEXT DEFAULT 'P', PKL_VALUE DOUBLE DEFAULT 0,
  TRANSPORTER_ID TEXT, INV_DOC_ID TEXT, USER_ID TEXT, LOG_DATE DATETIME);
CREATE TABLE SndPackListDetail (PKL_ID TEXT, LINE_NO INTEGER, SO_ID TEXT, SEQ_NO INTEGER, PROD_ID TEXT, LOB_ID TEXT, BATCH_ID TEXT, QTY DOUBLE DEFAULT 0,
  FREE_QTY DOUBLE DEFAULT 0, RATE DOUBLE DEFAULT 0, DISC_PER DOUBLE DEFAULT 0, TAX_PER DOUBLE DEFAULT 0, AMOUNT DOUBLE DEFAULT 0);
-- Lines of a document in SndDocument (invoices, transfers, returns).
CREATE TABLE IF NOT EXISTS SndDocDetail (DOC_ID TEXT, LINE_NO INTEGER, PROD_ID TEXT, BATCH_ID TEXT, QTY DOUBLE DEFAULT 0,
  FREE_QTY DOUBLE DEFAULT 0, RATE DOUBLE DEFAULT 0, DISC_PER DOUBLE DEFAULT 0, TAX_PER DOUBLE DEFAULT 0, TAX_AMT DOUBLE DEFAULT 0,
  AMOUNT DOUBLE DEFAULT 0);
-- Billing elements of a document (gross, discount, tax, rounding, net) and its tax rows (PROD_ID '' for the
-- document's rate-wise rows, else one row a product line).
CREATE TABLE IF NOT EXISTS SndDocElement (DOC_ID TEXT, EL_ID TEXT, EL_DESC TEXT, EL_POS TEXT, BASIS4CAL TEXT, EL_PC DOUBLE,
  EL_VAL DOUBLE, EFFECT TEXT, NET_VAL DOUBLE);
CREATE TABLE IF NOT EXISTS SndDocTax (DOC_ID TEXT, PROD_ID TEXT, BATCH_ID TEXT, EL_ID TEXT, BASE_VAL DOUBLE, PC DOUBLE,
  EL_VAL DOUBLE, EL_TYPE TEXT);
-- A product's tax at a location: its sales tax rate by bill base (TAX_PER, TAX_BASE '' for any),
-- and the local (LTAX_RATE) and central (CST_RATE) rates a GRN line needs.
CREATE TABLE SndHoProductTax (COM_ID TEXT, LOC_ID TEXT, PROD_ID TEXT, TAX_BASE TEXT DEFAULT '', TAX_PER DOUBLE DEFAULT 0,
  LTAX_RATE DOUBLE DEFAULT 0, CST_RATE DOUBLE DEFAULT 0);
INSERT INTO SndHoProductTax (COM_ID, LOC_ID, PROD_ID, TAX_PER, LTAX_RATE, CST_RATE) VALUES ('C01', 'HDOF', 'P00001', 12, 12, 2), ('C01', 'HDOF', 'P00002', 5, 5, 2);
INSERT INTO SndIbisParameter VALUES ('C01', 'L01', 'HDOF', 'gstrValidateChequeAmount', 'FALSE');
INSERT INTO SndIbisParameter VALUES ('C01', 'L01', 'HDOF', 'gblnIsChequeMandatoryForOrder', 'FALSE');
INSERT INTO SndIbisParameter VALUES ('C01', 'L01', 'HDOF', 'gstrAllowFreeProductsAllocationEdit', 'TRUE');
INSERT INTO SndIbisParameter VALUES ('C01', 'L01', 'HDOF', 'gstrFreeAllocationWithLessQty', 'TRUE');
-- Pack-list parameters (each only if no earlier file set it). The drug-licence check stays in force.
INSERT INTO SndIbisParameter SELECT 'C01', 'L01', 'HDOF', k, v FROM (
  SELECT 'gblnAllowAllocationEdit' AS k, 'TRUE' AS v UNION ALL SELECT 'gstrPrintingCompCode', 'C01'
  UNION ALL SELECT 'gstrMasterAsPerADGEL', 'FALSE' UNION ALL SELECT 'gstrAllowDecimalInQty', 'FALSE'
  UNION ALL SELECT 'gblnPopupforDD', 'FALSE' UNION ALL SELECT 'gstrExciseInvoice', 'FALSE'
  UNION ALL SELECT 'gstrShowPacklistValueBtn', 'FALSE' UNION ALL SELECT 'gblncheckDLNoExpired', 'TRUE'
  UNION ALL SELECT 'ViewOrderPacklistSort', 'ProdName')
  WHERE NOT EXISTS (SELECT 1 FROM SndIbisParameter p WHERE p.PARAM_ID = k AND p.LOC_ID = 'HDOF');
