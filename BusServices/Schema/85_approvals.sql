-- Approvals: the head office approves what the branches send for approval.
--  * stop-supply requests of sales orders (SndStopSupplyApproval, 53_packlist_new.sql: STATUS P pending,
--    A approved, R rejected; APPROVAL_TYPE C credit limit, O overdue, B bounced cheque, 6/7 free value);
--  * RGA requests (SndRGA DOC_SUB_TYPE 'OA', APPROVAL_STATUS N pending, Y approved, R rejected);
--  * credit / debit note requests (SndDocument DOC_TYPE CNRQ / DNRQ, job work DBNT/DA) and purchase
--    return requests (SndDocument DBNT/PQ): their approval is kept in SndDocRequestApproval (no row:
--    pending). Approving a CN/DN request posts the note itself (CRNT / DBNT).
-- FrmOrderApproval (one step) reads the views SndOrderApproval and SndCNDNApprovalData; FrmApproval
-- (levels of SndApprovalMatrix, LEVEL_ID 1, 2 …) reads the view SndApproval and logs each level's
-- approval in SndApprovalLog; the last level of the matrix approves the document as above.

-- Approval details of a stop-supply request.
ALTER TABLE SndStopSupplyApproval ADD COLUMN APPROVAL_NO TEXT;
ALTER TABLE SndStopSupplyApproval ADD COLUMN APPROVAL_DATE DATETIME;
ALTER TABLE SndStopSupplyApproval ADD COLUMN APPROVED_BY TEXT;
ALTER TABLE SndStopSupplyApproval ADD COLUMN REMARKS TEXT;
ALTER TABLE SndStopSupplyApproval ADD COLUMN CREDIT_LIMIT_INC DOUBLE DEFAULT 0;
ALTER TABLE SndStopSupplyApproval ADD COLUMN MODIFIED_BY TEXT;
ALTER TABLE SndStopSupplyApproval ADD COLUMN MODIFIED_DATE DATETIME;
-- Approval details of an RGA request.
ALTER TABLE SndRGA ADD COLUMN APPROVAL_NO TEXT;
ALTER TABLE SndRGA ADD COLUMN APPROVAL_DATE DATETIME;
ALTER TABLE SndRGA ADD COLUMN APPROVED_BY TEXT;
ALTER TABLE SndRGA ADD COLUMN APPROVAL_REMARKS TEXT;

-- Approval of a request kept in SndDocument (CN/DN, purchase return). NOTE_DOC_ID: the note posted.
CREATE TABLE SndDocRequestApproval (DOC_ID TEXT PRIMARY KEY, APPROVAL_STATUS TEXT, APPROVAL_NO TEXT,
  APPROVAL_DATE DATETIME, APPROVED_BY TEXT, REMARKS TEXT, NOTE_DOC_ID TEXT, USER_ID TEXT, LOG_DATE DATETIME);

-- Each level's approval (STATUS A) or rejection (R) of a document in FrmApproval.
CREATE TABLE SndApprovalLog (COM_ID TEXT, LOB_ID TEXT, LOC_ID TEXT, DOC_TYPE TEXT, DOC_SUB_TYPE TEXT, DOC_ID TEXT,
  LEVEL_ID INTEGER, STATUS TEXT, APPROVAL_NO TEXT, APPROVAL_DATE DATETIME, APPROVED_BY TEXT, REMARKS TEXT,
  USER_ID TEXT, LOG_DATE DATETIME);

-- Sales order (and RGA request) approvals as FrmOrderApproval's own filter names them. SND_DOC_ID of an
-- order is its COMP_DOC_ID (company, team, location, year: 12 characters, then SOIN); an RGA request
-- gets the same 12-character head and RGAN before its own DOC_ID.
CREATE VIEW SndOrderApproval AS
SELECT S.COMP_DOC_ID AS SND_DOC_ID, S.COMP_DOC_ID AS COMP_DOC_ID, S.COM_ID AS COM_ID, S.LOB_ID AS LOB_ID,
  S.LOC_ID AS LOC_ID, S.ACC_ID AS ACC_ID, IFNULL(O.DOC_NO, S.COMP_DOC_ID) AS SND_ORDER_NO, S.APPROVAL_TYPE AS STOPSUPPLY_REASON,
  CASE S.APPROVAL_TYPE WHEN 'C' THEN 'Credit Limit' WHEN 'O' THEN 'Overdue' WHEN 'B' THEN 'Bounce Cheque'
    WHEN '6' THEN 'Free Value Limit' WHEN '7' THEN 'Territory Free Value Limit' ELSE S.APPROVAL_TYPE END AS STOPSUPPLY_REASON_DESC,
  CASE WHEN S.STATUS = 'P' THEN 'Y' ELSE 'N' END AS PENDING_STATUS,
  CASE WHEN IFNULL(O.SO_STATUS, 'P') = 'P' THEN 'N' ELSE 'Y' END AS PROCESS_STATUS, 'N' AS SENT_STATUS,
  S.LOG_DATE AS SENT_DATE, IFNULL(S.ORDER_VALUE, 0) AS ORDER_AMOUNT,
  (SELECT IFNULL(SUM(CASE WHEN D.DOC_TYPE = 'IN' THEN D.DOC_AMT ELSE -D.DOC_AMT END), 0) FROM SndDocument D
    WHERE D.ACC_ID = S.ACC_ID AND D.DOC_TYPE IN ('IN', 'RC') AND IFNULL(D.STATUS, 'A') <> 'C') AS OUTSTANDING_AMOUNT,
  IFNULL((SELECT L.CUST_CREDIT_LIMIT FROM SndCustLimit L WHERE L.ACC_ID = S.ACC_ID AND L.LOB_ID = S.LOB_ID), 0) AS ACTUAL_CREDIT_LIMIT,
  S.MESSAGE AS DETAILS, S.REMARKS AS REMARKS, S.APPROVAL_NO AS APPROVAL_NO, S.APPROVAL_DATE AS APPROVAL_DATE,
  S.APPROVED_BY AS APPROVED_BY
FROM SndStopSupplyApproval S LEFT JOIN SndSalesOrder O ON O.COMP_DOC_ID = S.COMP_DOC_ID
UNION ALL
SELECT substr(R.COM_ID || R.LOB_ID || R.LOC_ID || '000000000000', 1, 12) || 'RGAN' || R.DOC_ID, R.DOC_ID, R.COM_ID, R.LOB_ID,
  R.LOC_ID, R.ACC_ID, R.USER_DOC_NO, '', '', CASE WHEN R.APPROVAL_STATUS = 'N' THEN 'Y' ELSE 'N' END, 'N', 'N',
  IFNULL(R.DOC_DATE, R.LOG_DATE), IFNULL(R.RGA_FRC_VALUE, 0), 0, 0, R.REMARKS, R.APPROVAL_REMARKS, R.APPROVAL_NO, R.APPROVAL_DATE, R.APPROVED_BY
FROM SndRGA R WHERE R.DOC_SUB_TYPE = 'OA' AND R.STATUS = 'Y';

-- Credit / debit note requests waiting for approval (APPROVAL_STATUS N), approved (Y) or rejected (R).
CREATE VIEW SndCNDNApprovalData AS
SELECT D.DOC_ID AS DOC_ID, D.COM_ID AS COM_ID, D.LOB_ID AS LOB_ID, D.LOC_ID AS LOC_ID, IFNULL(D.ACC_ID, C.ACC_ID) AS ACC_ID,
  D.DOC_TYPE AS DOC_TYPE, D.DOC_SUB_TYPE AS DOC_SUB_TYPE, IFNULL(A.APPROVAL_STATUS, 'N') AS APPROVAL_STATUS,
  A.APPROVAL_NO AS APPROVAL_NO, A.APPROVAL_DATE AS APPROVAL_DATE, A.APPROVED_BY AS APPROVED_BY, A.REMARKS AS REMARKS,
  A.NOTE_DOC_ID AS NOTE_DOC_ID, C.REASON_ID AS REASON_ID, IFNULL(C.DOC_VALUE, D.DOC_AMT) AS DOC_VALUE
FROM SndDocument D LEFT JOIN SndDocRequestApproval A ON A.DOC_ID = D.DOC_ID LEFT JOIN SndCNDN C ON C.DOC_ID = D.DOC_ID
WHERE (D.DOC_TYPE IN ('CNRQ', 'DNRQ') OR (D.DOC_TYPE = 'DBNT' AND D.DOC_SUB_TYPE = 'DA')) AND IFNULL(D.STATUS, 'A') <> 'C';

-- Every document FrmApproval approves: DOC_TYPE O sales order (stop supply; DOC_SUB_TYPE CQBC bounced
-- cheque, 1 overdue, 2 credit limit, 6 free value), R RGA request (sub type: the reason of its first
-- line), C / D credit / debit note request, P purchase return request. STATUS P while pending.
CREATE VIEW SndApproval AS
SELECT 'O' AS DOC_TYPE, CASE S.APPROVAL_TYPE WHEN 'B' THEN 'CQBC' WHEN 'O' THEN '1' WHEN 'C' THEN '2' ELSE S.APPROVAL_TYPE END AS DOC_SUB_TYPE,
  S.COMP_DOC_ID AS DOC_ID, S.COM_ID AS COM_ID, S.LOB_ID AS LOB_ID, S.LOC_ID AS LOC_ID, S.ACC_ID AS ACC_ID,
  IFNULL(O.DOC_NO, S.COMP_DOC_ID) AS USER_DOC_NO, IFNULL(O.DOC_DATE, S.LOG_DATE) AS DOC_DATE, S.ORDER_VALUE AS DOC_VALUE,
  CASE S.STATUS WHEN 'P' THEN 'P' WHEN 'A' THEN 'A' ELSE 'R' END AS STATUS, S.MESSAGE AS DETAILS
FROM SndStopSupplyApproval S LEFT JOIN SndSalesOrder O ON O.COMP_DOC_ID = S.COMP_DOC_ID
UNION ALL
SELECT 'R', IFNULL((SELECT T.REASON_ID FROM SndRGADetail T WHERE T.DOC_ID = R.DOC_ID ORDER BY T.SEQ_ID LIMIT 1), ''),
  R.DOC_ID, R.COM_ID, R.LOB_ID, R.LOC_ID, R.ACC_ID, R.USER_DOC_NO, R.DOC_DATE, R.RGA_FRC_VALUE,
  CASE R.APPROVAL_STATUS WHEN 'N' THEN 'P' WHEN 'Y' THEN 'A' ELSE 'R' END, R.REMARKS
FROM SndRGA R WHERE R.DOC_SUB_TYPE = 'OA' AND R.STATUS = 'Y'
UNION ALL
SELECT CASE WHEN D.DOC_TYPE = 'DBNT' AND D.DOC_SUB_TYPE = 'PQ' THEN 'P' WHEN D.DOC_TYPE = 'CNRQ' THEN 'C' ELSE 'D' END,
  D.DOC_SUB_TYPE, D.DOC_ID, D.COM_ID, D.LOB_ID, D.LOC_ID, IFNULL(D.ACC_ID, C.ACC_ID), D.USER_DOC_NO, D.DOC_DATE, D.DOC_AMT,
  CASE IFNULL(A.APPROVAL_STATUS, 'N') WHEN 'N' THEN 'P' WHEN 'Y' THEN 'A' ELSE 'R' END, D.REMARKS
FROM SndDocument D LEFT JOIN SndDocRequestApproval A ON A.DOC_ID = D.DOC_ID LEFT JOIN SndCNDN C ON C.DOC_ID = D.DOC_ID
WHERE (D.DOC_TYPE IN ('CNRQ', 'DNRQ') OR (D.DOC_TYPE = 'DBNT' AND D.DOC_SUB_TYPE IN ('DA', 'PQ'))) AND IFNULL(D.STATUS, 'A') <> 'C';

-- Settings FrmOrderApproval and FrmApproval read (each only where no earlier file set it).
INSERT INTO SndIbisParameter SELECT 'C01', 'L01', L.LOC_ID, P.PARAM_ID, P.PARAM_VALUE FROM SndHoLocation L, (
  SELECT 'gstrOrderRejection' AS PARAM_ID, 'TRUE' AS PARAM_VALUE UNION ALL SELECT 'gstrExportApprovalData', 'TRUE'
  UNION ALL SELECT 'gblnRgaApproval', 'FALSE' UNION ALL SELECT 'gstrApprovalForAllRGA', 'TRUE'
  UNION ALL SELECT 'CriteriaForRGAApproval', 'FALSE' UNION ALL SELECT 'AttachScanDocForRGA', 'FALSE'
  UNION ALL SELECT 'gstrFreeLimitInHierarchyMaster', 'FALSE') P
  WHERE NOT EXISTS (SELECT 1 FROM SndIbisParameter X WHERE X.LOC_ID = L.LOC_ID AND X.PARAM_ID = P.PARAM_ID);
