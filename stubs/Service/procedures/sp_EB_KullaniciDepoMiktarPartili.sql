-- stand-in of stored procedure sp_EB_KullaniciDepoMiktarPartili: quantity on hand (base unit) of item @STOKKODU per depot,
-- batch and shelf, in the depots user @USERNO sees (user_params.seen_depots; '' or no row = all depots). Zero balances are left out.
SELECT m.depot_no AS DEPONO, d.name AS DEPOADI, m.lot_code AS PARTI, m.shelf_code AS RAF, SUM(m.qty_in - m.qty_out) AS MIKTAR
FROM stock_movements m
JOIN depots d ON d.depot_no = m.depot_no
LEFT JOIN user_params p ON p.user_no = @USERNO
WHERE m.item_code = CAST(@STOKKODU AS TEXT)
  AND (REPLACE(IFNULL(p.seen_depots, ''), ' ', '') = ''
       OR ',' || REPLACE(p.seen_depots, ' ', '') || ',' LIKE '%,' || m.depot_no || ',%')
GROUP BY m.depot_no, d.name, m.lot_code, m.shelf_code
HAVING ABS(SUM(m.qty_in - m.qty_out)) > 0.0000001
ORDER BY m.depot_no, m.lot_code, m.shelf_code;
