-- stand-in of stored procedure sp_EB_StokPartiLotGetir: lot number(s) of batch @PARTIKODU of item @STOKKODU.
-- No row = the batch is not defined for that item.
SELECT lot_no AS LOT, lot_code AS PARTI, item_code AS STOK, expiry_date AS SKT
FROM lots
WHERE item_code = CAST(@STOKKODU AS TEXT) AND lot_code = CAST(@PARTIKODU AS TEXT)
ORDER BY lot_no;
