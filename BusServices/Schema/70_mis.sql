-- MIS and field force: the marketing (M, field) and sales (D, region) hierarchies, the MIS
-- designation levels and the monthly employee hierarchy, employees, MIS customer territories,
-- sales and MIS targets, performance and doctor free limits.

-- Levels of the two hierarchies (ATTRIBUTE_ID M field / D sales), LEVEL_NO orders them from the root.
CREATE TABLE SndHoMkthAttribute (MKTH_ATTB_ID TEXT PRIMARY KEY, MKTH_ATTB_NAME TEXT, MKTH_ATTB_PARENT TEXT,
  ATTRIBUTE_ID TEXT, LEVEL_NO INTEGER, LOB_ID TEXT, COM_ID TEXT);
-- The entries of each level (zones, DM areas, territories; managers, field officers) are
-- SndHoMkthAnalysis, defined once in 20_customer.sql with the columns the MIS forms use.

-- MIS designation levels (FrmHierarchy ATTB) and the employee hierarchy of a month (EMP).
CREATE TABLE SndMISAttribute (MKTH_ATTB_ID TEXT PRIMARY KEY, MKTH_ATTB_NAME TEXT, MKTH_ATTB_PARENT TEXT,
  NO_OF_PERSON INTEGER DEFAULT 0, LOB_ID TEXT, COM_ID TEXT);
CREATE TABLE SndMISEmpHierarchy (COM_ID TEXT, LOB_ID TEXT, YEAR_ID TEXT, PERIOD_ID TEXT, MKTH_ANAL_ID TEXT,
  MKTH_ANAL_NAME TEXT, MKTH_ANAL_CODE TEXT, MKTH_ANAL_PARENT TEXT, MKTH_ATTB_ID TEXT, TERRITORY_ID TEXT,
  NO_OF_PERSON INTEGER, USERROLE TEXT);
CREATE TABLE SndHoUserRole (ROLE_ID TEXT PRIMARY KEY, ROLE_NAME TEXT);
-- Employees (frmEmployee): designation = an MIS level, HQ = a territory.
CREATE TABLE SndHoEmployee (EMP_ID TEXT PRIMARY KEY, COM_ID TEXT, LOB_ID TEXT, EMP_CODE TEXT, EMP_NAME TEXT,
  DESIGNATION_ID TEXT, USER_ROLE TEXT, DOJ DATETIME, HQ_ID TEXT, PHONE_NO TEXT, EMAIL_ID TEXT, IS_ACTIVE TEXT DEFAULT 'Y',
  USER_ID TEXT, LOG_DATE DATETIME);

-- Customers and doctors (shared masters: only the columns read here, if no earlier file made them).
-- Products (shared master: only the columns read here).

-- Territory of each customer in a month (FrmMISCustomerHierarchy).
CREATE TABLE SndMISCustHierarchy (COM_ID TEXT, LOB_ID TEXT, YEAR_ID TEXT, PERIOD_ID TEXT, LOC_ID TEXT, ACC_CODE TEXT, MKTH_ANAL_ID TEXT);
-- Monthly product targets of a territory: sales (FrmTarget) and MIS by sale type with a rate (FrmMISTarget).
CREATE TABLE SndSalesTarget (COM_ID TEXT, LOB_ID TEXT, YEAR_ID TEXT, TERRITORY_ID TEXT, PROD_ID TEXT,
  M1 DOUBLE, M2 DOUBLE, M3 DOUBLE, M4 DOUBLE, M5 DOUBLE, M6 DOUBLE, M7 DOUBLE, M8 DOUBLE, M9 DOUBLE, M10 DOUBLE, M11 DOUBLE, M12 DOUBLE);
CREATE TABLE SndMISTarget (COM_ID TEXT, LOB_ID TEXT, YEAR_ID TEXT, TYPE_ID TEXT, TERRITORY_ID TEXT, PROD_ID TEXT, RATE DOUBLE,
  M1 DOUBLE, M2 DOUBLE, M3 DOUBLE, M4 DOUBLE, M5 DOUBLE, M6 DOUBLE, M7 DOUBLE, M8 DOUBLE, M9 DOUBLE, M10 DOUBLE, M11 DOUBLE, M12 DOUBLE);
CREATE TABLE SndHoSaleType (TYPE_ID TEXT PRIMARY KEY, SALE_TYPE TEXT);
-- Achievement against target of each employee of an HQ in a month (FrmPerformance).
CREATE TABLE SndPerformance (COM_ID TEXT, LOB_ID TEXT, YEAR_ID TEXT, PERIOD_ID TEXT, HQ_CODE TEXT, EMPLOYEE_ID TEXT,
  FROM_DATE DATETIME, UPTO_DATE DATETIME, NET_VALUE DOUBLE, TARGET_VALUE DOUBLE, ACH DOUBLE);
-- Free value limit of a doctor for a team at a location (FrmDoctorFreeLimit).
CREATE TABLE SndDoctorFreeLimit (COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, ACC_ID TEXT, FREE_LIMIT DOUBLE,
  USER_ID TEXT, LOG_DATE DATETIME, SYSTEM_IP TEXT);

INSERT INTO SndHoMkthAttribute VALUES
  ('ZON', 'ZONE', NULL, 'D', 1, 'L01', 'C01'), ('08', 'DM AREA', 'ZON', 'D', 2, 'L01', 'C01'),
  ('TER', 'TERRITORY', '08', 'D', 3, 'L01', 'C01'),
  ('RSM', 'REGIONAL MANAGER', NULL, 'M', 1, 'L01', 'C01'), ('ABM', 'AREA MANAGER', 'RSM', 'M', 2, 'L01', 'C01'),
  ('FSO', 'FIELD OFFICER', 'ABM', 'M', 3, 'L01', 'C01');
INSERT OR IGNORE INTO SndHoMkthAnalysis (MKTH_ANAL_ID, MKTH_ANAL_CODE, MKTH_ANAL_NAME, MKTH_ATTB_ID, MKTH_ANAL_PARENT, LOB_ID, COM_ID) VALUES
  ('Z01', 'Z01', 'WEST ZONE', 'ZON', NULL, 'L01', 'C01'), ('D01', 'D01', 'PUNE DM', '08', 'Z01', 'L01', 'C01'),
  ('T001', 'T001', 'PUNE CITY', 'TER', 'D01', 'L01', 'C01'), ('T002', 'T002', 'MUMBAI WEST', 'TER', 'D01', 'L01', 'C01');
UPDATE SndHoMkthAnalysis SET MKTH_ANAL_PARENT = 'D01' WHERE MKTH_ANAL_ID IN ('T001', 'T002') AND IFNULL(MKTH_ANAL_PARENT, '') = '';
INSERT INTO SndMISAttribute VALUES ('E1', 'ZONAL MANAGER', NULL, 1, 'L01', 'C01'), ('E2', 'AREA MANAGER', 'E1', 2, 'L01', 'C01'),
  ('E3', 'MEDICAL REPRESENTATIVE', 'E2', 0, 'L01', 'C01');
INSERT INTO SndHoUserRole VALUES ('MGR', 'MANAGER'), ('REP', 'REPRESENTATIVE'), ('TRN', 'TRAINEE');
INSERT INTO SndHoSaleType VALUES ('P', 'PRIMARY'), ('S', 'SECONDARY');
-- A branch: the doctor free limit master at head office lists the other locations.
INSERT OR IGNORE INTO SndHoLocation (LOC_ID, LOC_NAME, COM_ID, LOC_STATE, LOC_TYPE_ID, LOC_CITY)
  VALUES ('PNB1', 'PUNE BRANCH', 'C01', 'MH', 'B', 'PUNE');

INSERT INTO SndIbisParameter SELECT 'C01', 'L01', 'HDOF', 'gstrLastRegionAttribute', 'TER'
  WHERE NOT EXISTS (SELECT 1 FROM SndIbisParameter WHERE LOC_ID = 'HDOF' AND PARAM_ID = 'gstrLastRegionAttribute');
INSERT INTO SndIbisParameter SELECT 'C01', 'L01', 'HDOF', 'gstrLastMarketingAttribute', 'FSO'
  WHERE NOT EXISTS (SELECT 1 FROM SndIbisParameter WHERE LOC_ID = 'HDOF' AND PARAM_ID = 'gstrLastMarketingAttribute');
