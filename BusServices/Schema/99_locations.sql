-- Every location that the seed gives a user (the depots of 54_purchases.sql) gets the head office's
-- parameters and its user the rights on every menu item that the later schema files added.
INSERT INTO SndIbisParameter (COM_ID, LOB_ID, LOC_ID, PARAM_ID, PARAM_VALUE)
  SELECT h.COM_ID, h.LOB_ID, u.LOC_ID, h.PARAM_ID, h.PARAM_VALUE FROM SndIbisParameter h
  JOIN (SELECT DISTINCT LOC_ID FROM SndHoUser WHERE LOC_ID <> 'HDOF') u
  WHERE h.LOC_ID = 'HDOF' AND NOT EXISTS (SELECT 1 FROM SndIbisParameter p WHERE p.COM_ID = h.COM_ID AND p.LOB_ID = h.LOB_ID
    AND p.LOC_ID = u.LOC_ID AND p.PARAM_ID = h.PARAM_ID);
INSERT INTO SndHoUserRights (COM_ID, LOC_ID, LOB_ID, USER_ID, MENU_ITEM, CANADD, CANEDIT, CANFIND, CANDELETE, CANPRINT)
  SELECT r.COM_ID, u.LOC_ID, r.LOB_ID, u.USER_ID, r.MENU_ITEM, r.CANADD, r.CANEDIT, r.CANFIND, r.CANDELETE, r.CANPRINT
  FROM SndHoUserRights r JOIN SndHoUser u ON u.LOC_ID <> 'HDOF'
  WHERE r.USER_ID = 'ADM' AND r.LOC_ID = 'HDOF' AND NOT EXISTS (SELECT 1 FROM SndHoUserRights x WHERE x.USER_ID = u.USER_ID
    AND x.LOC_ID = u.LOC_ID AND x.MENU_ITEM = r.MENU_ITEM);
