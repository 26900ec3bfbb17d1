-- stand-in of stored procedure sp_EB_UrunBozmaVirmanSec: product breakdown slips of series @EVRAKSERI, slip @EVRAKNO
-- (0 = every slip of the series, newest first), one row per slip with the product broken down (its line 0).
SELECT b.series AS "EVRAK SERI", b.doc_no AS "EVRAK NO", b.doc_date AS TARIH, b.depot_no AS DEPO,
       b.item_code AS "STOK KODU", i.name AS "STOK ADI", b.qty AS MIKTAR
FROM breakdown_lines b
JOIN stock_items i ON i.item_code = b.item_code
WHERE b.line_no = 0 AND b.series = CAST(@EVRAKSERI AS TEXT)
  AND (IFNULL(@EVRAKNO, 0) = 0 OR b.doc_no = CAST(@EVRAKNO AS INTEGER))
ORDER BY b.doc_no DESC;
