-- Sales and transfer orders: order header and lines, the branch where orders are entered
-- (order entry refuses the head office), and the parameters the order forms read.

-- One row an order. COMP_DOC_ID = company, team, location, year (12 characters) + DOC_TYPE + number,
-- as FrmOrderApproval reads it (substring(SND_DOC_ID,13,4) = 'SOIN'). TRAN_TYPE INV/STN, DOC_TYPE
-- SOIN/SOST/SOCM, DOC_SUB_TYPE SI/01/02/GS/G1/GN/ST/CM/NT. ACC_ID: the customer, or the receiving
-- location for transfers. SO_STATUS: P pending, E executed, C cancelled.
CREATE TABLE SndSalesOrder (COMP_DOC_ID TEXT PRIMARY KEY, COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, YEAR_ID TEXT,
  TRAN_TYPE TEXT, DOC_TYPE TEXT, DOC_SUB_TYPE TEXT, COMP_DOC_NO INTEGER, DOC_NO TEXT, DOC_DATE DATETIME,
  ORDER_NO TEXT, ORDER_DT DATETIME, ACC_ID TEXT, PROD_ANAL_ID TEXT, SO_VALUE DOUBLE DEFAULT 0, SO_STATUS TEXT DEFAULT 'P',
  REMARKS TEXT, IF_OCTROI TEXT DEFAULT 'N', IF_SP_PRICE TEXT DEFAULT 'N', TAX_FORM_ID TEXT, CHQ_NO TEXT,
  CHQ_AMT DOUBLE DEFAULT 0, IF_INST_VIA_STK TEXT DEFAULT 'N', INST_ID TEXT, PF_ACC_ID TEXT, SMAN_ID TEXT,
  IF_CASHDISC TEXT DEFAULT 'N', CASH_DISCPER DOUBLE DEFAULT 0, SP_DISCPER DOUBLE, BULK_PURCHASE_DISCPER DOUBLE,
  TRADE_DISCPER DOUBLE, CREDIT_DAYS DOUBLE, IS_SERVICE_STN TEXT DEFAULT '-', IS_BILLTOAGENCY TEXT DEFAULT 'N',
  CURRENCY TEXT, EXCHANGE_RATE DOUBLE DEFAULT 1, CREATED_BY TEXT, CREATED_DATE DATETIME, MODIFIED_BY TEXT,
  MODIFIED_DATE DATETIME);
-- The lines of an order (DataSet table SOD). ALLOCATED_QTY: what pack lists have taken so far.
CREATE TABLE SndSOD (COMP_DOC_ID TEXT, SEQ_NO INTEGER, PROD_ID TEXT, LOB_ID TEXT, BATCH_ID TEXT, QTY DOUBLE DEFAULT 0,
  FREE_QTY DOUBLE DEFAULT 0, ALLOCATED_QTY DOUBLE DEFAULT 0, DELI_DATE DATETIME, RATE DOUBLE DEFAULT 0, DISCOUNT DOUBLE DEFAULT 0,
  OCTROI DOUBLE DEFAULT 0, NEAR_EXPIRY TEXT DEFAULT 'N', DOCTOR_ID TEXT, PRIMARY KEY (COMP_DOC_ID, SEQ_NO));

-- Schemes (45_schemes.sql) as order entry and pack lists read them: one row per slab.
CREATE VIEW SndHoSchemeFlat AS SELECT S.SCHEME_NO, S.COM_ID, S.LOB_ID, S.LOC_ID,
  IFNULL(NULLIF(L.SCHEME_TYPE, ''), S.SCHEME_TYPE) AS SCHEME_TYPE, S.SCHEME_DESC, S.PROD_ID, S.ACC_ID, S.INST_ID,
  S.CUST_TYPE_ID, S.TAX_BASE, S.FROM_DT, S.UPTO_DT, IFNULL(L.FROM_SLAB, 0) AS FROM_SLAB,
  IFNULL(L.UPTO_SLAB, 999999999) AS UPTO_SLAB, IFNULL(L.BASE_VALUE, 0) AS BASE_VALUE, IFNULL(L.FREE_VALUE, 0) AS FREE_VALUE,
  IFNULL(L.IS_EXCLUSIVE, S.IS_EXCLUSIVE) AS IS_EXCLUSIVE, IFNULL(NULLIF(L.FREE_PROD_ID, ''), S.FREE_PROD_ID) AS FREE_PROD_ID, S.ISACTIVE
  FROM SndHoScheme S LEFT JOIN SndHoSchemeSlab L ON L.SCHEME_NO = S.SCHEME_NO;
CREATE TABLE IF NOT EXISTS SndHoSchemeType (SCHEME_TYPE TEXT PRIMARY KEY, SCHEME_TYPE_NAME TEXT);
INSERT OR IGNORE INTO SndHoSchemeType VALUES ('S000001', 'QUANTITY SCHEME'), ('S000002', 'QUANTITY SCHEME (SLAB)'),
  ('S000003', 'OCTROI'), ('S000005', 'DISCOUNT %'), ('S000006', 'VALUE DISCOUNT');

-- Doctors / institutions (the doctor master's tables; created here only if that area's file has not).

-- Order entry refuses the head office ("Transaction entries are not allowed at Head Office"): orders
-- are entered at a branch, which takes these parameters from the head office's rows (see README).
INSERT INTO SndIbisParameter VALUES
  ('C01', 'L01', 'HDOF', 'gstrIsProformaInvoice', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnInvProdCategoryRequired', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrCashTradeDiscCustwise', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrTerritoryMandatory', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrFSOInOrderEntry', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrPacklistAcrossLOB', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrChqAmtInOrderEntry', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnIsChequeNoVisible', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrCategoryType', 'A02'),
  ('C01', 'L01', 'HDOF', 'gstrInvProdCategory', 'A02'),
  ('C01', 'L01', 'HDOF', 'gstrTaxOnProductCategory', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrCashDiscAtOrderEntry', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrValidateDispatchLimit', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnIsShowSTNTypeInOrderEntry', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrAllowDecimalInQty', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrAllowhundredpercentInFreeQty', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrDisplayOrderValue', 'TRUE'),
  ('C01', 'L01', 'HDOF', 'gblnBlockOrderIfLRPending', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrInstitutionLobs', ''),
  ('C01', 'L01', 'HDOF', 'gblnPopupforDD', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrApprovalMandatoryFreeLimit', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrBillToAgency', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnIsChequeMandatoryForOrder', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrCustomerBasedDoctor', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrAdditionalDisc', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrCreditDays', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblncheckDLNoExpired', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnCashDiscEditableAtOrderEntry', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrDoctorListOnOrderDetails', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrLastDayOfMonthCheckServerDateORLoginDate', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrLastDayOfMonth', '2099-12-31'),
  ('C01', 'L01', 'HDOF', 'gstrFillAlllocationInSTN', 'TRUE'),
  ('C01', 'L01', 'HDOF', 'gstrFreeQtyforStn', 'TRUE'),
  ('C01', 'L01', 'HDOF', 'gstrFreeQtyforInv', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrSpPriceEditableForSpProdOnlyElder', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrISSpPriceEditable', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrISSpPriceMandatory', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrSpecialPriceforStn', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrSTNRate', 'TRF'),
  ('C01', 'L01', 'HDOF', 'gstrTotOn', 'PTR'),
  ('C01', 'L01', 'HDOF', 'gstrDiscSchemeOnQty', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnSchemeSlabOrdQtyWise', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'ValidateCustActiveForProdDivision', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnLSTaxonFreePTS', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnSTaxonFreeMrpUCP', 'FALSE');


-- Billing elements whose names order entry shows as its discount labels (94, 95, 96).
CREATE TABLE SndHoElement (ELE_ID TEXT PRIMARY KEY, ELE_NAME TEXT, LOC_ID TEXT, ELE_POSITION INTEGER, EFFECT TEXT, BASIS4CAL TEXT,
  ACC_ID TEXT, IS_EDITABLE TEXT DEFAULT 'N');
INSERT OR IGNORE INTO SndHoElement (ELE_ID, ELE_NAME) VALUES ('94', 'TRADE DISCOUNT %'), ('95', 'SPECIAL DISCOUNT %'),
  ('96', 'BULK PURCHASE DISCOUNT %');
-- The non-saleable STN order menu (mnuNSOrderEntry) asks for its rights under mnuNSSaleOrder.
INSERT INTO SndHoMenu (MENU_ITEM, MENU_CAPTION) VALUES ('mnuNSSaleOrder', 'Order Entry(Non Salebale STN)');
INSERT INTO SndHoUserRights SELECT COM_ID, LOC_ID, LOB_ID, USER_ID, 'mnuNSSaleOrder', CANADD, CANEDIT, CANFIND, CANDELETE, CANPRINT
  FROM SndHoUserRights WHERE MENU_ITEM = 'mnuNSOrderEntry';
