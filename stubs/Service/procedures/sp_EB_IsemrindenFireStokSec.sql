-- stand-in of stored procedure sp_EB_IsemrindenFireStokSec: the materials the production slip of work order @ISEMRI
-- consumed, which can be scrapped (columns in the order the client reads them: 0 KODU, 2 PARTI, 4 LOT, 5 DEPO).
SELECT m.item_code AS KODU, i.name AS ADI, m.lot_code AS PARTI, i.unit1 AS BIRIM, m.lot_no AS LOT, m.exit_depot_no AS DEPO
FROM production_slips s
JOIN production_materials m ON m.slip_id = s.id
JOIN stock_items i ON i.item_code = m.item_code
WHERE s.work_order_code = @ISEMRI
ORDER BY m.line_no;
