-- stand-in of stored procedure sp_EB_FenbedorFireEkle: records scrap of @MIKTAR of material @STOKKODU (batch @PARTIKODU,
-- lot @LOTNO) from depot @DEPO for work order @ISEMRI, reason @NEDEN, and moves that quantity out of the depot.
-- Answers the new scrap id, or -1 (unknown work order or reason, quantity not above 0).
INSERT INTO production_scrap (scrap_date, work_order_code, item_code, lot_code, lot_no, qty, depot_no, reason_code, user_no)
SELECT datetime(@TARIH), w.code, @STOKKODU, IFNULL(@PARTIKODU, ''), IFNULL(@LOTNO, 0), CAST(@MIKTAR AS DOUBLE), @DEPO,
       @NEDEN, IFNULL(@USERNO, 0)
FROM work_orders w
WHERE w.code = @ISEMRI AND IFNULL(@MIKTAR, 0) > 0 AND EXISTS (SELECT 1 FROM scrap_reasons r WHERE r.code = @NEDEN);
INSERT INTO stock_movements (move_date, item_code, depot_no, lot_code, lot_no, qty_in, qty_out, doc_type, doc_series,
    doc_no, line_no, user_no, note)
SELECT f.scrap_date, f.item_code, f.depot_no, f.lot_code, f.lot_no, 0, f.qty, 5, 'FIRE', f.id, 0, f.user_no, f.work_order_code
FROM production_scrap f
WHERE f.id = last_insert_rowid();
SELECT CASE WHEN changes() > 0 THEN (SELECT MAX(id) FROM production_scrap) ELSE -1 END AS SONUC;
