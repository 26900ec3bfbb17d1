-- stand-in of stored procedure sp_EB_MiktarHesapla: converts @MIKTAR of item @STOKKODU from unit @GIRISBIRIM (1..4, 0 = 1)
-- to unit @CIKISBIRIM using the item's unit factors (base units per unit). No row for an unknown item or an undefined unit.
WITH f AS (
    SELECT CASE IFNULL(@GIRISBIRIM, 1) WHEN 0 THEN 1.0 WHEN 1 THEN 1.0 WHEN 2 THEN unit2_factor WHEN 3 THEN unit3_factor
                WHEN 4 THEN unit4_factor ELSE 0.0 END AS f_in,
           CASE IFNULL(@CIKISBIRIM, 1) WHEN 0 THEN 1.0 WHEN 1 THEN 1.0 WHEN 2 THEN unit2_factor WHEN 3 THEN unit3_factor
                WHEN 4 THEN unit4_factor ELSE 0.0 END AS f_out
    FROM stock_items
    WHERE item_code = @STOKKODU
)
SELECT CAST(IFNULL(@MIKTAR, 0) AS DOUBLE) * f_in / f_out AS MIKTAR
FROM f
WHERE f_in > 0 AND f_out > 0;
