-- Payments and vouchers: bank payments (SndDocument DOC_TYPE 'BP', as 62_receipts.sql keeps receipts),
-- journal vouchers, RA journal vouchers, matching and bank reconciliation.
INSERT INTO SndIbisParameter VALUES
  ('C01', 'L01', 'HDOF', 'gstrMulticustomerinBKPY', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'gstrActiveCustomerInJV', 'TRUE'),
  ('C01', 'L01', 'HDOF', 'gstrAdjustmentMandatoryInJV', 'FALSE');
