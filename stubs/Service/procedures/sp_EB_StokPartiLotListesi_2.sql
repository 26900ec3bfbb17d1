-- stand-in of stored procedure sp_EB_StokPartiLotListesi_2: batches/lots of item @STOKKODU (@PARTIKODU "" = all) on hand in
-- depot @DEPO (0 = all depots) on @TARIH, summed from the stock ledger (only > 0), earliest expiry first.
SELECT l.lot_code AS PARTI, l.lot_no AS LOT, CAST(SUM(m.qty_in - m.qty_out) AS DOUBLE) AS MIKTAR, l.expiry_date AS SKT
FROM lots l
JOIN stock_movements m ON m.item_code = l.item_code AND m.lot_code = l.lot_code AND m.lot_no = l.lot_no
WHERE l.item_code = CAST(@STOKKODU AS TEXT)
  AND (IFNULL(@PARTIKODU, '') = '' OR l.lot_code = CAST(@PARTIKODU AS TEXT))
  AND (IFNULL(@DEPO, 0) = 0 OR m.depot_no = @DEPO)
  AND (@TARIH IS NULL OR datetime(m.move_date) < datetime(date(@TARIH), '+1 day'))
GROUP BY l.lot_code, l.lot_no, l.expiry_date
HAVING SUM(m.qty_in - m.qty_out) > 0
ORDER BY l.expiry_date, l.lot_no;
