-- Quick (retail) invoices: FrmQuickInvoice with its free-goods and combination-pack
-- dialogs. An invoice is a SndDocument row (DOC_TYPE IN, DOC_SUB_TYPE RT) with its lines in
-- SndDocDetail, its billing elements in SndDocElement / SndDocTax, and the stock it takes in
-- SndStockLedger and SndBatch.QTY (all from earlier files). Products come from SndHoProduct
-- (RETAIL_CONV_FACTOR, ISCOMBI_PACK; pack components in SndHoProductCombi), taxes from
-- SndHoProductTax, octroi from SndHoProductOctroi, schemes from SndHoScheme / SndHoSchemeSlab.
-- Quick invoices are refused at the head office: they are made at a depot (PNDP, 54_purchases.sql).

-- Parameters the quick invoice reads that no earlier file sets, for every location.
INSERT INTO SndIbisParameter SELECT 'C01', 'L01', L.LOC_ID, 'RetailDiscSchemeMandatory', 'FALSE' FROM SndHoLocation L
  WHERE L.LOC_ID IN ('HDOF', 'PNDP')
    AND NOT EXISTS (SELECT 1 FROM SndIbisParameter X WHERE X.LOC_ID = L.LOC_ID AND X.PARAM_ID = 'RetailDiscSchemeMandatory');
