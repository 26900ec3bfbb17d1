-- stand-in of stored procedure sp_EB_FenbedorFireSec: scrap records of work order @ISEMRI (ID first: it is sent back as @RECNO).
SELECT f.id AS ID, f.item_code AS KODU, i.name AS ADI, f.lot_code AS PARTI, f.qty AS MIKTAR, i.unit1 AS BIRIM,
       IFNULL(r.name, f.reason_code) AS NEDEN
FROM production_scrap f
JOIN stock_items i ON i.item_code = f.item_code
LEFT JOIN scrap_reasons r ON r.code = f.reason_code
WHERE f.work_order_code = @ISEMRI
ORDER BY f.id;
