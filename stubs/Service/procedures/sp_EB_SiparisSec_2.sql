-- stand-in of stored procedure sp_EB_SiparisSec_2: orders of type @TIP and kind @CINS to pick from, of account @CARI
-- ("" = all) in series @SERI ("" = all), with their total quantity (base unit); deleted orders (status 2) are left out.
SELECT o.series AS SERI, o.order_no AS "SIRA NO", o.order_date AS "SIPARIS TARIHI", a.name AS "CARI ADI",
       SUM(l.qty) AS MIKTAR, o.account_code AS "CARI KODU"
FROM orders o
JOIN order_lines l ON l.order_id = o.id
JOIN accounts a ON a.code = o.account_code
WHERE o.order_type = @TIP AND o.kind = @CINS AND o.status <> 2
  AND (IFNULL(@SERI, '') = '' OR o.series = CAST(@SERI AS TEXT))
  AND (IFNULL(@CARI, '') = '' OR o.account_code = CAST(@CARI AS TEXT))
GROUP BY o.id
ORDER BY o.series, o.order_no;
