-- stand-in of stored procedure sp_EB_StokPartiKontrol: is item @STOKKODU batch-tracked (DETAYTAKIP 2) and is @PARTIKODU
-- one of its batches (PARTI = that batch, "" when not)? No row for an unknown item.
SELECT i.detail_tracking AS DETAYTAKIP,
       IFNULL((SELECT l.lot_code FROM lots l WHERE l.item_code = i.item_code AND l.lot_code = CAST(@PARTIKODU AS TEXT) LIMIT 1), '') AS PARTI
FROM stock_items i
WHERE i.item_code = CAST(@STOKKODU AS TEXT);
