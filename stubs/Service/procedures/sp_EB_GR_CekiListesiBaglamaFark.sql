-- Stand-in of the FENBEDOR_WS stored procedure sp_EB_GR_CekiListesiBaglamaFark: per invoice code, the quantity ordered on
-- sales order @EVRAKSERI / @EVRAKNO of customer @MUSTERI against the quantity on its type-@TIP packing list (0 = all
-- lists); one row per code where they differ (no row = no difference).
WITH sip AS (
    SELECT s.invoice_code AS kod, SUM(l.qty) AS q
    FROM orders o
    JOIN order_lines l ON l.order_id = o.id
    JOIN stock_items s ON s.item_code = l.item_code
    WHERE o.order_type = 0 AND o.series = CAST(@EVRAKSERI AS TEXT) AND o.order_no = CAST(@EVRAKNO AS INT)
      AND (IFNULL(@MUSTERI, '') = '' OR o.real_account_code = CAST(@MUSTERI AS TEXT))
    GROUP BY s.invoice_code
),
ceki AS (
    SELECT invoice_code AS kod, SUM(qty) AS q
    FROM packing_list_lines
    WHERE order_series = CAST(@EVRAKSERI AS TEXT) AND order_no = CAST(@EVRAKNO AS INT)
      AND (CAST(@TIP AS INT) = 0 OR list_type = CAST(@TIP AS INT))
    GROUP BY invoice_code
),
kodlar AS (SELECT kod FROM sip UNION SELECT kod FROM ceki)
SELECT k.kod AS KODU, CAST(IFNULL(s.q, 0) AS DOUBLE) AS "SIPARIS MIKTAR", CAST(IFNULL(c.q, 0) AS DOUBLE) AS "CEKI MIKTAR",
       CAST(IFNULL(c.q, 0) - IFNULL(s.q, 0) AS DOUBLE) AS FARK
FROM kodlar k
LEFT JOIN sip s ON s.kod = k.kod
LEFT JOIN ceki c ON c.kod = k.kod
WHERE IFNULL(s.q, 0) <> IFNULL(c.q, 0)
ORDER BY k.kod;
