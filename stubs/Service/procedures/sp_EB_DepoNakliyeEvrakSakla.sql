-- stand-in of stored procedure sp_EB_DepoNakliyeEvrakSakla: finishes a transfer slip (@BELGENO, or @EVRAKSERI + @EVRAKNO):
-- saved (SEVKDURUM 1), FLAG = @FLAG, IADE = @IADEMI. FLAG turning 1 (received, or delivered without receipt) posts every
-- line transit depot -> target depot and marks the lines received; IADE turning 1 (sent back) posts transit -> source.
-- Answers the slip number (> 0), or 0 when there is no such slip with lines.
CREATE TEMP TABLE IF NOT EXISTS nakliye_sakla (slip_id INT, was_flag INT, was_returned INT);
DELETE FROM temp.nakliye_sakla;

INSERT INTO temp.nakliye_sakla (slip_id, was_flag, was_returned)
SELECT s.id, s.flag, s.returned FROM transfer_slips s
WHERE (s.doc_barcode = CAST(@BELGENO AS TEXT)
    OR (s.series = CAST(@EVRAKSERI AS TEXT) AND CAST(s.doc_no AS TEXT) = CAST(@EVRAKNO AS TEXT)))
  AND EXISTS (SELECT 1 FROM transfer_lines WHERE slip_id = s.id)
LIMIT 1;

UPDATE transfer_slips
SET sent = 1, flag = IFNULL(@FLAG, 0), returned = IFNULL(@IADEMI, 0), last_user = IFNULL(@USERNO, 0)
WHERE id IN (SELECT slip_id FROM temp.nakliye_sakla);

INSERT INTO stock_movements (move_date, item_code, depot_no, shelf_code, lot_code, lot_no, qty_in, qty_out, doc_type,
    doc_series, doc_no, line_no, user_no, note)
SELECT s.doc_date, l.item_code, s.transit_depot, '', l.lot_code, l.lot_no, 0, l.base_qty, 1, s.series, s.doc_no, l.id,
       IFNULL(@USERNO, 0), 'DEPO SEVK TESLIM'
FROM temp.nakliye_sakla t JOIN transfer_slips s ON s.id = t.slip_id JOIN transfer_lines l ON l.slip_id = s.id
WHERE IFNULL(@FLAG, 0) = 1 AND t.was_flag = 0
UNION ALL
SELECT s.doc_date, l.item_code, s.target_depot, '', l.lot_code, l.lot_no, l.base_qty, 0, 1, s.series, s.doc_no, l.id,
       IFNULL(@USERNO, 0), 'DEPO SEVK TESLIM'
FROM temp.nakliye_sakla t JOIN transfer_slips s ON s.id = t.slip_id JOIN transfer_lines l ON l.slip_id = s.id
WHERE IFNULL(@FLAG, 0) = 1 AND t.was_flag = 0
UNION ALL
SELECT s.doc_date, l.item_code, s.transit_depot, '', l.lot_code, l.lot_no, 0, l.base_qty, 1, s.series, s.doc_no, l.id,
       IFNULL(@USERNO, 0), 'DEPO SEVK IADE'
FROM temp.nakliye_sakla t JOIN transfer_slips s ON s.id = t.slip_id JOIN transfer_lines l ON l.slip_id = s.id
WHERE IFNULL(@IADEMI, 0) = 1 AND t.was_returned = 0
UNION ALL
SELECT s.doc_date, l.item_code, s.source_depot, l.shelf_code, l.lot_code, l.lot_no, l.base_qty, 0, 1, s.series, s.doc_no,
       l.id, IFNULL(@USERNO, 0), 'DEPO SEVK IADE'
FROM temp.nakliye_sakla t JOIN transfer_slips s ON s.id = t.slip_id JOIN transfer_lines l ON l.slip_id = s.id
WHERE IFNULL(@IADEMI, 0) = 1 AND t.was_returned = 0;

UPDATE transfer_lines SET received = 1
WHERE IFNULL(@FLAG, 0) = 1 AND slip_id IN (SELECT slip_id FROM temp.nakliye_sakla);

SELECT IFNULL((SELECT s.doc_no FROM temp.nakliye_sakla t JOIN transfer_slips s ON s.id = t.slip_id), 0) AS SONUC;
