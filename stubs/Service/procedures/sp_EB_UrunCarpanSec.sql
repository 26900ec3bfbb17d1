-- stand-in of stored procedure sp_EB_UrunCarpanSec: cost multipliers of product @URUNKODU. No row for a product without.
SELECT m1 AS CARPAN1, m2 AS CARPAN2, m3 AS CARPAN3, m4 AS CARPAN4, m5 AS CARPAN5,
       m6 AS CARPAN6, m7 AS CARPAN7, m8 AS CARPAN8, m9 AS CARPAN9, m10 AS CARPAN10
FROM product_multipliers
WHERE item_code = @URUNKODU;
