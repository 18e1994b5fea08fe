-- Leftovers of the product and batch areas: product tax details per location (FrmProdInfo) with the
-- location's other taxes (each naming the SndHoProdInfo column that holds its rate).
CREATE TABLE IF NOT EXISTS SndHoProdInfo (INFO_PROD_ID INTEGER PRIMARY KEY AUTOINCREMENT, COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, PROD_ID TEXT,
  ROQ REAL DEFAULT 0, LocalTaxRate REAL DEFAULT 0, CentralTaxRate REAL DEFAULT 0, OldSalesTax REAL DEFAULT 0, OCT_RATE REAL DEFAULT 0,
  Tax1 REAL DEFAULT 0, TaxPG TEXT DEFAULT 'N', TaxOnMrp TEXT DEFAULT 'N', TaxOnFree TEXT DEFAULT 'N', EXCISE_RATE REAL DEFAULT 0,
  ExciseOnMRP TEXT DEFAULT 'N', EXCISE_ABT_PER REAL DEFAULT 0, LegRtnTaxOnMRP TEXT DEFAULT 'N', LegRtnTaxOnFree TEXT DEFAULT 'N',
  TaxNetDisc TEXT DEFAULT 'N', CGST REAL DEFAULT 0, SGST REAL DEFAULT 0, IGST REAL DEFAULT 0,
  Tax2 REAL DEFAULT 0, Tax3 REAL DEFAULT 0, Tax4 REAL DEFAULT 0, Tax5 REAL DEFAULT 0, Tax6 REAL DEFAULT 0, Tax7 REAL DEFAULT 0,
  Tax8 REAL DEFAULT 0, Tax9 REAL DEFAULT 0, Tax10 REAL DEFAULT 0,
  MODIFIED_BY TEXT, MODIFIED_DATE DATETIME, LOGIN_LOC_ID TEXT, SYSTEM_IP TEXT);
CREATE TABLE IF NOT EXISTS SndHoOtherTax (COM_ID TEXT, LOC_ID TEXT, TAX_NAME TEXT, TAX_COLUMN_ID TEXT);
INSERT INTO SndHoOtherTax VALUES ('C01', 'HDOF', 'ENTRY TAX', 'Tax2');
-- Special (institutional) prices (frmRateInsti): one row per product of a price list, a list being a
-- location, customer (ACC_ID), doctor (INST_ID, SndInstitution), reference and validity dates.
CREATE TABLE IF NOT EXISTS SndHoInstPrice (COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, ACC_ID TEXT, INST_ID TEXT, REF_NO TEXT, REF_DATE DATETIME,
  PROD_ID TEXT, FROM_DATE DATETIME, TO_DATE DATETIME, INST_PRICE REAL DEFAULT 0, MODIFIED_BY TEXT, MODIFIED_DATE DATETIME,
  LOGIN_LOC_ID TEXT, SYSTEM_IP TEXT);
INSERT INTO SndIbisParameter VALUES ('C01', 'L01', 'HDOF', 'gblnLobwiseSpecialPrice', 'FALSE');
INSERT INTO SndIbisParameter VALUES ('C01', 'L01', 'HDOF', 'gblnIsRefNoMandatoryForSPPriceandPDCN', 'FALSE');
INSERT INTO SndIbisParameter VALUES ('C01', 'L01', 'HDOF', 'gblnCustomerwiseSpecialPrice', 'TRUE');
-- Batch import (FrmBatchImport): the supplier code the sheet gives for a batch.
ALTER TABLE SndBatch ADD COLUMN SUPP_CODE TEXT;
