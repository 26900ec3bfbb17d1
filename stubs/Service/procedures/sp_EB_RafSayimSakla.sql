-- stand-in of stored procedure sp_EB_RafSayimSakla: finishes shelf count @EVRAKNO: for every counted item/batch/lot the shelf's
-- quantity becomes the counted one (the difference is posted on the shelf, stock_movements doc_type 2) and the count turns
-- active. Answers 0 = saved, -1 = already finished, -2 = no such count.
DROP TABLE IF EXISTS temp.t;
CREATE TEMP TABLE t AS
SELECT d.id AS doc_id, d.series AS series, d.doc_no AS doc_no, d.doc_date AS doc_date, d.depot_no AS depot_no,
       d.active AS active
FROM shelf_docs d
WHERE d.doc_no = @EVRAKNO AND d.series = 'RAF' AND d.is_count = 1;
INSERT INTO stock_movements (move_date, item_code, depot_no, shelf_code, lot_code, lot_no, qty_in, qty_out, doc_type,
    doc_series, doc_no, line_no, user_no, note)
SELECT t.doc_date, c.item_code, t.depot_no, c.shelf_code, c.lot_code, c.lot_no,
       MAX(c.counted - c.on_shelf, 0), MAX(c.on_shelf - c.counted, 0), 2, t.series, t.doc_no, c.line_id, IFNULL(@USERNO, 0),
       'RAF SAYIMI'
FROM t
JOIN (SELECT l.doc_id, MIN(l.id) AS line_id, l.item_code, l.lot_code, l.lot_no, l.shelf_code, SUM(l.base_qty) AS counted,
             IFNULL((SELECT SUM(m.qty_in - m.qty_out) FROM stock_movements m JOIN shelf_docs d ON d.id = l.doc_id
                     WHERE m.item_code = l.item_code AND m.depot_no = d.depot_no AND m.shelf_code = l.shelf_code
                       AND m.lot_code = l.lot_code AND m.lot_no = l.lot_no), 0) AS on_shelf
      FROM shelf_doc_lines l
      GROUP BY l.doc_id, l.item_code, l.lot_code, l.lot_no, l.shelf_code) c ON c.doc_id = t.doc_id
WHERE t.active = 0 AND c.counted <> c.on_shelf;
UPDATE shelf_docs SET active = 1 WHERE id IN (SELECT doc_id FROM t WHERE active = 0);
SELECT CASE WHEN NOT EXISTS (SELECT 1 FROM t) THEN -2 WHEN (SELECT active FROM t) = 1 THEN -1 ELSE 0 END AS SONUC;
