-- Order entry (new), order open/close and retail order entry. Orders are
-- kept in 50_orders.sql's SndSalesOrder / SndSOD.

-- Parameters frmOrderEntryNew reads (the branches copy the head office's rows).
INSERT INTO SndIbisParameter VALUES
  ('C01', 'L01', 'HDOF', 'TerritoryMandatoryForLoginDivision', 'FALSE'),
  ('C01', 'L01', 'HDOF', 'TerritoryMandatoryForProdDivision', 'FALSE');
