-- stand-in of stored procedure sp_EB_KullaniciDepoMiktar2: the items of stock group @ANAGRUPKODU / @ALTGRUPKODU ('' = any
-- sub group) with their quantity on hand (base unit) up to the end of day @TARIH, one column per depot named exactly as the
-- depot's DEPO ADI (the client's grid maps its depot columns by that name). Depots user @USERNO does not see
-- (user_params.seen_depots; '' or no row = all) count 0. SQLite has no dynamic pivot: this gives one row per item and depot
-- (DEPO = the depot's name, MIKTAR), and the service (Service.Counting.vb, DepoKolonlari) turns the depots into columns.
WITH v AS (
    SELECT d.depot_no
    FROM depots d
    LEFT JOIN user_params p ON p.user_no = @USERNO
    WHERE REPLACE(IFNULL(p.seen_depots, ''), ' ', '') = ''
       OR ',' || REPLACE(p.seen_depots, ' ', '') || ',' LIKE '%,' || d.depot_no || ',%'
), q AS (
    SELECT m.item_code, m.depot_no, SUM(m.qty_in - m.qty_out) AS qty
    FROM stock_movements m
    WHERE m.depot_no IN (SELECT depot_no FROM v)
      AND m.move_date < date(substr(CAST(@TARIH AS TEXT), 1, 10), '+1 day')
    GROUP BY m.item_code, m.depot_no
)
SELECT i.item_code AS KODU, i.name AS ADI, d.name AS DEPO, IFNULL(q.qty, 0.0) AS MIKTAR
FROM stock_items i
CROSS JOIN depots d
LEFT JOIN q ON q.item_code = i.item_code AND q.depot_no = d.depot_no
WHERE i.main_group = CAST(@ANAGRUPKODU AS TEXT)
  AND (IFNULL(@ALTGRUPKODU, '') = '' OR i.sub_group = CAST(@ALTGRUPKODU AS TEXT))
ORDER BY i.item_code, d.depot_no;
