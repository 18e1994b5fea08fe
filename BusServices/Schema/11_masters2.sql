-- Masters II: doctors (institutions) and their customers, bank books, road permits and the
-- location master's extra columns.

-- Accounts (shared: customers ACC_TYPE 'D', suppliers 'C', ledgers 'G', banks 'B'); only if no
-- earlier file made it. The doctor master lists a location's customers from it; the bank book
-- master lists the ledger accounts.
CREATE TABLE IF NOT EXISTS SndAccounts (ACC_ID TEXT PRIMARY KEY, COM_ID TEXT, LOC_ID TEXT, ACC_CODE TEXT, ACC_NAME TEXT,
  ACC_TYPE TEXT DEFAULT 'D', ACTIVE TEXT DEFAULT 'Y');

-- Doctors / institutions of a location (STATUS Y active, N deleted), with one customer (CUST_ID)
-- or, with gstrMultipleCustomersInDoctorMstr TRUE, several (SndInstitutionCustomer).
CREATE TABLE SndInstitution (ACC_ID TEXT PRIMARY KEY, COM_ID TEXT, LOC_ID TEXT, ACC_CODE TEXT, ACC_NAME TEXT,
  ADDRESS1 TEXT, ADDRESS2 TEXT, PHONE TEXT, CITY TEXT, PIN TEXT, STATE_ID TEXT, E_MAIL TEXT, FAX TEXT,
  CUST_ID TEXT, STATUS TEXT DEFAULT 'Y', USER_ID TEXT, LOG_DATE DATETIME, SYSTEM_IP TEXT);
CREATE TABLE SndInstitutionCustomer (ACC_ID TEXT, CUST_ID TEXT, COM_ID TEXT, LOC_ID TEXT);
INSERT INTO SndIbisParameter VALUES ('C01', 'L01', 'HDOF', 'gstrMultipleCustomersInDoctorMstr', 'FALSE');

-- Bank books (CASHBANK B) of a location: BANKCODE the key, BANK_ACC the code the user gives,
-- ACC_ID the ledger account the bank posts to.
CREATE TABLE SndCashBank (BANKCODE TEXT PRIMARY KEY, COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, ACC_ID TEXT, BANKNAME TEXT,
  BANK_ACC TEXT, CASHBANK TEXT DEFAULT 'B', BANKADD1 TEXT, BANKADD2 TEXT, BANKACCOUNT TEXT, BANKACCOUNTTYPE TEXT,
  USER_ID TEXT, LOG_DATE DATETIME, SYSTEM_IP TEXT);
INSERT INTO SndIbisParameter VALUES ('C01', 'L01', 'HDOF', 'gblnCMSAccType', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrISCompanyName', 'CALDEMEX');
