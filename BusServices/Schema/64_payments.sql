-- Payments and vouchers: bank payments (SndDocument DOC_TYPE 'BP', as 62_receipts.sql keeps receipts),
-- journal vouchers, RA journal vouchers, matching and bank reconciliation.
INSERT INTO SndIbisParameter VALUES
  ('C01', 'L01', 'HDOF', 'gstrMulticustomerinBKPY', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrActiveCustomerInJV', 'TRUE'),
  ('C01', 'L01', 'HDOF', 'gstrAdjustmentMandatoryInJV', 'FALSE');
-- R&A journal vouchers write the small balances they clear off to this GL account.
INSERT INTO SndIbisParameter VALUES ('C01', 'L01', 'HDOF', 'gstrRAJVAccount', 'GG00000020');
INSERT OR IGNORE INTO SndAccounts (ACC_ID, COM_ID, ACC_CODE, ACC_NAME, ACC_TYPE, ACTIVE) VALUES ('GG00000020', 'C01', 'GG00000020', 'R&A ADJUSTMENT A/C', 'G', 'Y');
