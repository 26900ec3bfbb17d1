-- stand-in of stored procedure sp_EB_StokDepoEksiKontrolPL2: would moving @MIKTAR of item @STOKKODU out of (@GIRISMI false) or into
-- (@GIRISMI true) depot @DEPO (batch @PARTI, lot @LOT; ""/0 = any) on @TARIH, replacing the line's earlier @ESKIMIKTAR on @ESKITARIH (already in the
-- ledger; 0 for a new line), make the stock go negative at any date from then on? Balances are summed from stock_movements.
-- Answers one row: the first negative balance (MIKTAR < 0) and its date, or the final balance (MIKTAR >= 0) and @TARIH.
WITH p AS (
    SELECT datetime(@TARIH) AS t_new,
           datetime(IFNULL(@ESKITARIH, @TARIH)) AS t_old,
           CAST(IFNULL(@MIKTAR, 0) AS DOUBLE) AS q_new,
           CAST(IFNULL(@ESKIMIKTAR, 0) AS DOUBLE) AS q_old,
           CASE WHEN @GIRISMI IN (1, '1', 'True', 'true', 'TRUE') THEN 1.0 ELSE -1.0 END AS sgn
),
allm AS (
    SELECT datetime(m.move_date) AS d, m.qty_in - m.qty_out AS q
    FROM stock_movements m
    WHERE m.item_code = @STOKKODU AND m.depot_no = @DEPO
      AND (IFNULL(@PARTI, '') = '' OR m.lot_code = @PARTI)
      AND (IFNULL(@LOT, 0) = 0 OR m.lot_no = @LOT)
    UNION ALL SELECT t_old, -sgn * q_old FROM p
    UNION ALL SELECT t_new, sgn * q_new FROM p
),
bal AS (
    SELECT pts.d AS d, (SELECT SUM(a.q) FROM allm a WHERE a.d <= pts.d) AS b
    FROM (SELECT DISTINCT d FROM allm WHERE d >= (SELECT MIN(t_new, t_old) FROM p)) pts
)
SELECT CAST(b AS DOUBLE) AS MIKTAR, date(d) AS TARIH
FROM (SELECT b, d, 0 AS k FROM bal WHERE b < 0
      UNION ALL
      SELECT (SELECT SUM(q) FROM allm), (SELECT t_new FROM p), 1)
ORDER BY k, d
LIMIT 1;
