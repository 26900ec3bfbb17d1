-- stand-in of stored procedure sp_EB_CariSec_1: customers/suppliers (cari) whose code starts with or whose name contains @KOD
-- ("" = all); @TIP 0 = customers, 1 = suppliers, -1 = both. An exact code match answers that account alone.
WITH k AS (SELECT CAST(IFNULL(@KOD, '') AS TEXT) AS kod, IFNULL(@TIP, -1) AS tip),
     c AS (SELECT a.* FROM accounts a, k WHERE (k.tip = -1 OR a.kind = k.tip))
SELECT c.code AS KODU, c.name AS ISMI, c.currency_no AS DOVIZ, c.payment_plan AS "ODEME PLANI", c.id AS ID,
       c.email AS EMAIL, c.salesman_code AS "SATICI KODU"
FROM c, k
WHERE (EXISTS (SELECT 1 FROM c c2 WHERE c2.code = k.kod) AND c.code = k.kod)
   OR (NOT EXISTS (SELECT 1 FROM c c2 WHERE c2.code = k.kod)
       AND (k.kod = '' OR c.code LIKE k.kod || '%' OR c.name LIKE '%' || k.kod || '%'))
ORDER BY c.code;
