-- Retail sales: FrmRetailOrderEntry. A sale is scanned by bar code and saved as an
-- invoice: SndDocument (DOC_TYPE IN, DOC_SUB_TYPE RS), SndDocDetail, SndDocElement, SndDocTax,
-- SndStockLedger and SndBatch.QTY (later files), through bsPackList.PostDocument.

-- What a scan needs of the product: its bar code, whether tax is worked back from the MRP, and
-- the turnover tax (TOT) and surcharge percentages.
ALTER TABLE SndHoProduct ADD COLUMN BAR_CODE TEXT;
ALTER TABLE SndHoProduct ADD COLUMN TAX_ON_MRP TEXT DEFAULT 'N';
ALTER TABLE SndHoProduct ADD COLUMN TOT_PER DOUBLE DEFAULT 0;
ALTER TABLE SndHoProduct ADD COLUMN SURCHG_PER DOUBLE DEFAULT 0;

-- Colour codes: the twelfth character of a scanned bar code (CODE) names the batch (NAME) to sell.
CREATE TABLE SndHoColorCode (CODE TEXT PRIMARY KEY, NAME TEXT);

-- The billing elements a location works out on a retail sale, in ELE_POSITION order (EFFECT A
-- adds to the value, L lessens it): 01 gross, 02 free goods, 03 product discount, 10 net amount,
-- 11 sales tax, 25 TOT, 99 surcharge, 98 rounding.
CREATE TABLE SndHoLocElement (COM_ID TEXT, LOC_ID TEXT, ELE_ID TEXT, ELE_NAME TEXT, ELE_POSITION INTEGER, EFFECT TEXT,
  BASIS4CAL TEXT, ROUNDING TEXT DEFAULT 'N', ACC_ID TEXT, PRODUCT_DEPENDENT TEXT DEFAULT 'N', PRIMARY KEY (LOC_ID, ELE_ID));
INSERT INTO SndHoLocElement (COM_ID, LOC_ID, ELE_ID, ELE_NAME, ELE_POSITION, EFFECT, BASIS4CAL, ROUNDING, ACC_ID, PRODUCT_DEPENDENT) VALUES
  ('C01', 'HDOF', '01', 'GROSS VALUE', 1, 'A', 'V', 'N', '', 'Y'), ('C01', 'HDOF', '02', 'QTY DISCOUNT', 2, 'L', 'V', 'N', '', 'Y'),
  ('C01', 'HDOF', '03', 'PRODUCT DISCOUNT', 3, 'L', 'P', 'N', '', 'Y'), ('C01', 'HDOF', '10', 'NET AMOUNT', 10, 'A', 'V', 'N', '', 'Y'),
  ('C01', 'HDOF', '11', 'SALES TAX', 11, 'A', 'P', 'N', '', 'Y'), ('C01', 'HDOF', '25', 'TOT', 25, 'A', 'P', 'N', '', 'Y'),
  ('C01', 'HDOF', '99', 'SURCHARGE', 99, 'A', 'P', 'N', '', 'Y'), ('C01', 'HDOF', '98', 'ROUNDING OFF', 98, 'A', 'V', 'Y', '', 'N');
INSERT INTO SndHoLocElement SELECT COM_ID, 'PNDP', ELE_ID, ELE_NAME, ELE_POSITION, EFFECT, BASIS4CAL, ROUNDING, ACC_ID, PRODUCT_DEPENDENT
  FROM SndHoLocElement WHERE LOC_ID = 'HDOF';
-- MenuItem10 opens retail sales asking for its rights under mnuRetailSaleOrder.
INSERT INTO SndHoMenu (MENU_ITEM, MENU_CAPTION) VALUES ('mnuRetailSaleOrder', 'Retail Sales');
INSERT INTO SndHoUserRights SELECT COM_ID, LOC_ID, LOB_ID, USER_ID, 'mnuRetailSaleOrder', CANADD, CANEDIT, CANFIND, CANDELETE, CANPRINT
  FROM SndHoUserRights WHERE MENU_ITEM = 'mnuRetailSales';
-- The seeded products' bar codes (no form writes them).
UPDATE SndHoProduct SET BAR_CODE = '8901111000011' WHERE PROD_ID = 'P00001';
UPDATE SndHoProduct SET BAR_CODE = '8902222000021' WHERE PROD_ID = 'P00002';
