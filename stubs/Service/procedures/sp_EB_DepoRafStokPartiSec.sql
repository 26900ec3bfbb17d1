-- stand-in of stored procedure sp_EB_DepoRafStokPartiSec: shelves of depot @DEPO (@RAFKODU "" = all) holding item
-- @STOKKODU / batch @PARTI ("" = any), with the quantity on each shelf summed from the stock ledger (only > 0).
-- With no item given, every shelf of the depot and what it holds in all.
SELECT m.shelf_code AS RAFKODU, m.lot_code AS PARTI, CAST(SUM(m.qty_in - m.qty_out) AS DOUBLE) AS MIKTAR,
       m.item_code AS STOK, m.lot_no AS LOT
FROM stock_movements m
WHERE IFNULL(@STOKKODU, '') <> '' AND m.depot_no = @DEPO AND m.shelf_code <> ''
  AND (IFNULL(@RAFKODU, '') = '' OR m.shelf_code = CAST(@RAFKODU AS TEXT))
  AND m.item_code = CAST(@STOKKODU AS TEXT)
  AND (IFNULL(@PARTI, '') = '' OR m.lot_code = CAST(@PARTI AS TEXT))
GROUP BY m.shelf_code, m.item_code, m.lot_code, m.lot_no
HAVING SUM(m.qty_in - m.qty_out) > 0
UNION ALL
SELECT r.shelf_code, '', CAST(IFNULL((SELECT SUM(m.qty_in - m.qty_out) FROM stock_movements m
                                     WHERE m.depot_no = r.depot_no AND m.shelf_code = r.shelf_code), 0) AS DOUBLE), '', 0
FROM shelves r
WHERE IFNULL(@STOKKODU, '') = '' AND r.depot_no = @DEPO
  AND (IFNULL(@RAFKODU, '') = '' OR r.shelf_code = CAST(@RAFKODU AS TEXT))
ORDER BY 1, 2;
