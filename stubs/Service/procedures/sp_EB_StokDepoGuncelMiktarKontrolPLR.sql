-- stand-in of stored procedure sp_EB_StokDepoGuncelMiktarKontrolPLR: the quantity of item @STOKKODU (batch @PARTI, lot @LOT;
-- ""/0 = any) in depot @DEPO, on its shelves and off them: what a shelf can be given (J6) or counted (J7). Always one row.
SELECT CAST(IFNULL(SUM(qty_in - qty_out), 0) AS DOUBLE) AS MIKTAR
FROM stock_movements
WHERE item_code = CAST(@STOKKODU AS TEXT) AND depot_no = @DEPO
  AND (IFNULL(@PARTI, '') = '' OR lot_code = CAST(@PARTI AS TEXT))
  AND (IFNULL(@LOT, 0) = 0 OR lot_no = @LOT);
