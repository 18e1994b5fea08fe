-- Purchase returns, payments and OS VAT, barcodes.

-- A purchase return is an RGA of type RGAP (sub type PR; PQ for a request awaiting approval): its
-- transporter and the supplier it goes to, beside the sales returns' columns.
ALTER TABLE SndRGA ADD COLUMN TRANSPORTER_NAME TEXT;
ALTER TABLE SndRGA ADD COLUMN TOLOC_ID TEXT;

-- Settings the purchase return reads: the batch rate a return without receipt is priced at, and
-- whether expired goods go back without tax.
INSERT INTO SndIbisParameter SELECT 'C01', 'L01', L.LOC_ID, P.PARAM_ID, P.PARAM_VALUE FROM SndHoLocation L,
  (SELECT 'gStrPurchaseReturnRate' AS PARAM_ID, 'RATE1' AS PARAM_VALUE UNION ALL SELECT 'gstrNoTaxForExpiredPurchaseReturn', 'TRUE') P
  WHERE L.LOC_ID IN ('HDOF', 'PNDP')
    AND NOT EXISTS (SELECT 1 FROM SndIbisParameter X WHERE X.LOC_ID = L.LOC_ID AND X.PARAM_ID = P.PARAM_ID);

-- The purchase return request screen checks its rights under the key its menu handler passes.
INSERT OR IGNORE INTO SndHoMenu (MENU_ITEM, MENU_CAPTION) VALUES ('MnuPurchaseReturnNew', 'Purchase Returns Request');
INSERT INTO SndHoUserRights SELECT COM_ID, LOC_ID, LOB_ID, USER_ID, 'MnuPurchaseReturnNew', CANADD, CANEDIT, CANFIND, CANDELETE, CANPRINT
  FROM SndHoUserRights WHERE MENU_ITEM = 'MnuPurchaseReturnRequest';

-- OS-VAT with held: the outstanding or VAT amount held back on an agent's invoices; PAY_ID is the
-- payment (SndPayment) that paid it back.
CREATE TABLE SndCommissionOSVAT (COMMISSIONOSVAT_ID INTEGER PRIMARY KEY AUTOINCREMENT, ACC_ID TEXT, DOC_DATE DATETIME, CREATED_DATE DATETIME);
CREATE TABLE SndCommissionOSVATDtls (COMMISSIONOSVAT_ID INTEGER, DOC_ID TEXT, USER_DOC_NO TEXT, DOC_DATE DATETIME, ACC_ID TEXT,
  VAT_AMOUNT DOUBLE DEFAULT 0, DOC_VALUE DOUBLE DEFAULT 0, IS_OS TEXT DEFAULT 'False', IS_VAT TEXT DEFAULT 'False', OSVAT_AMOUNT DOUBLE DEFAULT 0,
  IS_FORM_RECEIVED TEXT DEFAULT 'False', RECEIVED_DATE DATETIME, PAY_ID TEXT);

-- Batch barcodes: the brand letter (its team and receiving location), the product's two-character
-- code within its brand (SndHoProduct.MFG_ID is the brand), and the month and year letters.
CREATE TABLE SndHoBrand (BRAND_CODE TEXT, COM_ID TEXT, BRAND_ID TEXT, BRAND_NAME TEXT, LOB_ID TEXT, LOC_ID TEXT, PRIMARY KEY (COM_ID, BRAND_CODE));
ALTER TABLE SndHoProduct ADD COLUMN BARCODE_CODE TEXT;
CREATE TABLE SndHoMonthMask (MASK_CHAR TEXT PRIMARY KEY, MONTH_NO TEXT);
INSERT INTO SndHoMonthMask VALUES ('A', '01'), ('B', '02'), ('C', '03'), ('D', '04'), ('E', '05'), ('F', '06'),
  ('G', '07'), ('H', '08'), ('I', '09'), ('J', '10'), ('K', '11'), ('L', '12');
CREATE TABLE SndHoYearMask (MASK_CHAR TEXT PRIMARY KEY, YEAR_NO TEXT);
INSERT INTO SndHoYearMask VALUES ('0', '2020'), ('1', '2021'), ('2', '2022'), ('3', '2023'), ('4', '2024'), ('5', '2025'),
  ('6', '2026'), ('7', '2027'), ('8', '2028'), ('9', '2029');
