-- The customer master (FrmCustomer): the account master SndAccounts (ACC_TYPE 'D' = customer), its
-- billing/delivery addresses, its credit terms per team, bank accounts, field officers, legal
-- partners, hierarchy and MT margins, and the small lists the form's combos offer.

-- The account master itself, SndAccounts (ACC_TYPE: D customer, G ledger, C supplier), is in 01_core.sql.

-- Business (B) and delivery (D) address of an account.
CREATE TABLE SndAccAddress (ACC_ID TEXT, ACC_ADDR_ID TEXT, COM_ID TEXT, PERSON TEXT, ADD1 TEXT, ADD2 TEXT, CITY TEXT,
  STATE_ID TEXT, PIN TEXT, TEL_NO TEXT, FAX_NO TEXT, EMAIL_ID TEXT, URL TEXT, GSTNO TEXT, GST_TYPE TEXT, DISTANCE TEXT,
  PRIMARY KEY (ACC_ID, ACC_ADDR_ID));

-- Credit terms of a customer for a team (LOB) at a location.
CREATE TABLE SndCustLimit (ACC_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, COM_ID TEXT, CUST_CREDIT_LIMIT DOUBLE DEFAULT 0,
  CUST_CREDIT_DAYS DOUBLE DEFAULT 0, CUST_MIN_DESP_LIMIT DOUBLE DEFAULT 0, CUST_MAX_INV_LIMIT DOUBLE DEFAULT 0,
  OCTROI DOUBLE DEFAULT 0, OVERDUE_INTEREST DOUBLE DEFAULT 0, TRANSPORTER_ID TEXT, BANK_ACC_ID TEXT,
  CUST_MKTH_ANAL_ID TEXT, CQ_DD TEXT DEFAULT 'N', ISACTIVE TEXT DEFAULT 'Y', PRIMARY KEY (ACC_ID, LOB_ID));

CREATE TABLE SndAccBankDetails (ACC_ID TEXT, SR_NO INTEGER, COM_ID TEXT, BANK_NAME TEXT, BANK_BRANCH TEXT, BANK_ACCNO TEXT);

-- Field officers (salesmen) of a customer for a team, with their share.
CREATE TABLE SndCustFSO (ACC_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, SMAN_ID TEXT, RATIO DOUBLE DEFAULT 0);

-- Legal tab: partners / proprietors of a customer.
CREATE TABLE SndCustPartner (ACC_ID TEXT, PARTNER_ID INTEGER, PARTNER_NAME TEXT, PARTNER_TYPEID TEXT, ADD1 TEXT, ADD2 TEXT,
  TEL_NO1 TEXT, TEL_NO2 TEXT, EMAIL_ID TEXT);
CREATE TABLE SndCustHierarchy (ACC_ID TEXT, LOC_ID TEXT, PROD_ANAL_ID TEXT, MKTH_ANAL_ID TEXT);
CREATE TABLE SndCustMTMargin (ACC_ID TEXT, COM_ID TEXT, LOC_ID TEXT, PROD_ID TEXT, MT_MARGIN DOUBLE, STCK_MARGIN DOUBLE);

-- Lists.
CREATE TABLE SndHoCustType (KEY_ID TEXT PRIMARY KEY, CUST_TYPE TEXT, ATTB_ID TEXT, ATTB_NAME TEXT, COM_ID TEXT);
CREATE TABLE SndHoCustSubType (TYPE_ID TEXT PRIMARY KEY, TYPE_NAME TEXT);
CREATE TABLE SndHoPartnerType (PARTNER_TYPEID TEXT PRIMARY KEY, PARTNER_TYPE TEXT);
CREATE TABLE SndHoCustSTaxType (STAXTYPE_ID TEXT PRIMARY KEY, STAXTYPE TEXT);
CREATE TABLE SndHoCity (CITY_ID TEXT PRIMARY KEY, CITY_NAME TEXT, STATE_ID TEXT);
-- The marketing analysis entries (zones, DM areas, territories; managers, field officers), the one
-- definition: shared with the transporter master and the MIS hierarchies (70_mis.sql), whose columns
-- from SMAN_POOL on are theirs.
CREATE TABLE SndHoMkthAnalysis (MKTH_ANAL_ID TEXT PRIMARY KEY, MKTH_ANAL_CODE TEXT, MKTH_ANAL_NAME TEXT,
  MKTH_ANAL_SHORT TEXT, MKTH_ATTB_ID TEXT, MKTH_ANAL_PARENT TEXT, LOB_ID TEXT, COM_ID TEXT,
  SMAN_POOL TEXT, NO_OF_SMAN INTEGER, IS_ACTIVE TEXT DEFAULT 'Y', PHONE_NO TEXT, EMAIL_ID TEXT, HQ_ID TEXT,
  FREE_LIMIT DOUBLE DEFAULT 0, FREE_LIMIT_PER DOUBLE DEFAULT 0, LOC_ID TEXT, USER_ID TEXT, LOG_DATE DATETIME, SYSTEM_IP TEXT);

-- The order-entry menus list the customers whose type is their sub type (retailer 01, stockist 02,
-- cash memo CM); type n is priced at RATEn (1 PTR, 2 PTS). The cash memo key is text, hence a TEXT key.
INSERT INTO SndHoCustType VALUES ('1', 'RETAILER', '01', 'RETAILER', 'C01'), ('2', 'STOCKIST', '02', 'STOCKIST', 'C01'),
  ('3', 'INSTITUTION', '03', 'INSTITUTION', 'C01'), ('4', 'HOSPITAL', '04', 'HOSPITAL', 'C01'),
  ('5', 'SUB STOCKIST', '05', 'SUB STOCKIST', 'C01'), ('6', 'MODERN TRADE', '6', 'MODERN TRADE', 'C01'), ('CM', 'CASH MEMO', 'CM', 'CASH MEMO', 'C01');
INSERT INTO SndHoCustSubType VALUES ('S1', 'PRIVATE'), ('S2', 'GOVERNMENT');
INSERT INTO SndHoPartnerType VALUES ('P', 'PROPRIETOR'), ('R', 'PARTNER'), ('D', 'DIRECTOR');
INSERT INTO SndHoCustSTaxType VALUES ('1', 'VAT'), ('2', 'CST');
INSERT INTO SndHoCity VALUES ('PUN', 'PUNE', 'MH'), ('MUM', 'MUMBAI', 'MH');
INSERT OR IGNORE INTO SndHoState (STATE_ID, STATE_NAME, COM_ID, ZONE, STATE_SHORT) VALUES ('GJ', 'GUJARAT', 'C01', 'WEST', 'GJ');
INSERT OR IGNORE INTO SndTransporter (TRANSPORTER_ID, TRANSPORTER_NAME, COM_ID, LOC_ID, CITY, STATE_ID)
  VALUES ('TR0001', 'SAFE EXPRESS', 'C01', 'HDOF', 'PUNE', 'MH'), ('TR0002', 'VRL LOGISTICS', 'C01', 'HDOF', 'MUMBAI', 'MH');
-- Territories (attribute TER, the last region attribute) and field officers under them (FSO).
INSERT OR IGNORE INTO SndHoMkthAnalysis (MKTH_ANAL_ID, MKTH_ANAL_CODE, MKTH_ANAL_NAME, MKTH_ATTB_ID, MKTH_ANAL_PARENT, LOB_ID, COM_ID) VALUES
  ('T001', 'T001', 'PUNE CITY', 'TER', '', 'L01', 'C01'), ('T002', 'T002', 'MUMBAI WEST', 'TER', '', 'L01', 'C01'),
  ('F001', 'F001', 'RAHUL DESHMUKH', 'FSO', 'T001', 'L01', 'C01'), ('F002', 'F002', 'ANIL PATIL', 'FSO', 'T002', 'L01', 'C01');

INSERT INTO SndIbisParameter VALUES
  ('C01', 'L01', 'HDOF', 'gblnFSORatio', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrLastRegionAttribute', 'TER'),
  ('C01', 'L01', 'HDOF', 'gstrLastMarketingAttribute', 'FSO'),
  ('C01', 'L01', 'HDOF', 'FieldOfficer', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gStrFSO_Caption', 'FIELD OFFICER'),
  ('C01', 'L01', 'HDOF', 'gstrTaxDiscAutoGenerated', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnShowBankBookOnCustomerMaster', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrSpecialDiscount', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrShowTaxTypeOnCustMaster', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gblnFillCityFromCMSMaster', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrProdAttribute', 'BRAND'),
  ('C01', 'L01', 'HDOF', 'gstrViewLegalTabinCustomerMaster', 'TRUE'),
  ('C01', 'L01', 'HDOF', 'gstrViewHierarchyTabinCustomerMaster', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gdblInterestRate', '18'),
  ('C01', 'L01', 'HDOF', 'gstrMTPrice', 'TRUE'),
  ('C01', 'L01', 'HDOF', 'gstrViewMTMarginTabinCustomerMaster', 'FALSE');
