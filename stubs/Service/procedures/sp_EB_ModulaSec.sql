-- Stand-in of the FENBEDOR_WS stored procedure sp_EB_ModulaSec: the orders matched to Modula station boxes, filtered by
-- order barcode @SIPARIS, station @ISTASYON and box @KUTU ("" = any). The screen reads columns 0/1/2 as station/box/order.
SELECT m.station AS ISTASYON, m.box AS KUTU, m.order_barcode AS SIPARIS,
       IFNULL(o.series || '-' || o.order_no, '') AS EVRAK, IFNULL(a.name, '') AS "CARI ADI"
FROM modula_matches m
LEFT JOIN orders o ON o.order_type = 0 AND o.barcode = m.order_barcode
LEFT JOIN accounts a ON a.code = o.account_code
WHERE (IFNULL(@SIPARIS, '') = '' OR m.order_barcode = CAST(@SIPARIS AS TEXT))
  AND (IFNULL(@ISTASYON, '') = '' OR m.station = CAST(@ISTASYON AS TEXT))
  AND (IFNULL(@KUTU, '') = '' OR m.box = CAST(@KUTU AS TEXT))
ORDER BY m.station, m.box;
