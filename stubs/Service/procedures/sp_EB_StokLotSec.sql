-- stand-in of stored procedure sp_EB_StokLotSec: every batch of the lot-tracked items with its order (SIRA = lot number),
-- for the terminal's offline count (local table PARTI).
SELECT l.item_code AS STOK, l.lot_code AS PARTI, l.lot_no AS SIRA
FROM lots l
JOIN stock_items i ON i.item_code = l.item_code
WHERE i.detail_tracking = 2
ORDER BY l.item_code, l.lot_no;
