-- stand-in of stored procedure sp_EB_SiparisSec_6: orders of type @TIP and kind @CINS with quantity still open, of account
-- @CARI ("" = all) in series @SERI ("" = all), optionally those with barcode @BARKOD (the order's or an item's on it);
-- SECILI 0 for the picker to tick, MIKTAR = open quantity (base unit). Deleted (2) and closed (10) orders are left out.
SELECT 0 AS SECILI, o.series AS SERI, o.order_no AS "SIRA NO", o.order_date AS "SIPARIS TARIHI", a.name AS "CARI ADI",
       SUM(l.qty - l.delivered_qty) AS MIKTAR, o.account_code AS "CARI KODU"
FROM orders o
JOIN order_lines l ON l.order_id = o.id
JOIN accounts a ON a.code = o.account_code
WHERE o.order_type = @TIP AND o.kind = @CINS AND o.status NOT IN (2, 10)
  AND (IFNULL(@SERI, '') = '' OR o.series = CAST(@SERI AS TEXT))
  AND (IFNULL(@CARI, '') = '' OR o.account_code = CAST(@CARI AS TEXT))
  AND (IFNULL(@BARKOD, '') = '' OR o.barcode = CAST(@BARKOD AS TEXT)
       OR EXISTS (SELECT 1 FROM order_lines l2 JOIN barcodes b ON b.item_code = l2.item_code
                  WHERE l2.order_id = o.id AND b.barcode = CAST(@BARKOD AS TEXT)))
GROUP BY o.id
HAVING SUM(l.qty - l.delivered_qty) > 0
ORDER BY o.series, o.order_no;
