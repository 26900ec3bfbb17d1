-- stand-in of stored procedure sp_EB_RafSevkEkle: adds (@ID 0) or updates (@ID = the line's ID, @MIKTAR = its new total) one
-- line of shelf document @EVRAKNO (0 = a new document of series @SERI in depot @DEPO: a put-away slip with @SAYIMMI 0, a
-- count of shelf @RAF with @SAYIMMI 1). @SEVKTIPI true/1 = off the shelf (Çıkış), else onto it; @MIKTAR is in unit @BIRIMPNTR.
-- Lines of an active document (@AKTIFMI 1, put-away) move the stock at once: depot @DEPO unshelved (shelf '') <-> shelf
-- @RAF, in the base unit. Count lines wait for sp_EB_RafSayimSakla. A batch @PARTIKODU given without @LOTNO is looked up;
-- a count may name a batch not known yet, which is added as the item's next lot.
-- Answers ID, SATIRNO, LOT, EVRAKNO, SERI; ID -1 = rejected (unknown item or batch, shelf not in the depot, no quantity,
-- unknown document, or a count already finished).
DROP TABLE IF EXISTS temp.t;
CREATE TEMP TABLE t (ok INT, doc_id INT, line_id INT, lot_no INT, direction INT, base_qty DOUBLE);
INSERT INTO t (ok, doc_id, line_id, lot_no, direction, base_qty)
SELECT CASE WHEN i.item_code IS NULL OR IFNULL(@MIKTAR, 0) <= 0 OR f.factor <= 0 THEN 0
            WHEN NOT EXISTS (SELECT 1 FROM shelves r WHERE r.depot_no = @DEPO AND r.shelf_code = CAST(@RAF AS TEXT)) THEN 0
            WHEN IFNULL(@LOTNO, 0) = 0 AND IFNULL(@PARTIKODU, '') <> '' AND IFNULL(@SAYIMMI, 0) = 0
                 AND NOT EXISTS (SELECT 1 FROM lots l WHERE l.item_code = i.item_code AND l.lot_code = CAST(@PARTIKODU AS TEXT)) THEN 0
            WHEN IFNULL(@EVRAKNO, 0) = 0 THEN 1
            WHEN d.id IS NULL OR d.depot_no <> @DEPO OR (d.is_count = 1 AND d.active = 1) THEN 0
            ELSE 1 END,
       d.id, NULL,
       CASE WHEN IFNULL(@LOTNO, 0) <> 0 OR IFNULL(@PARTIKODU, '') = '' THEN IFNULL(@LOTNO, 0)
            ELSE IFNULL((SELECT MIN(l.lot_no) FROM lots l WHERE l.item_code = i.item_code AND l.lot_code = CAST(@PARTIKODU AS TEXT)),
                        (SELECT IFNULL(MAX(l.lot_no), 0) + 1 FROM lots l WHERE l.item_code = i.item_code)) END,
       CASE WHEN @SEVKTIPI IN (1, '1', 'True', 'true', 'TRUE') THEN 1 ELSE 0 END,
       CAST(IFNULL(@MIKTAR, 0) AS DOUBLE) * f.factor
FROM (SELECT 1) x
LEFT JOIN stock_items i ON i.item_code = CAST(@STOKKODU AS TEXT)
LEFT JOIN (SELECT CASE IFNULL(@BIRIMPNTR, 1) WHEN 0 THEN 1.0 WHEN 1 THEN 1.0 WHEN 2 THEN unit2_factor WHEN 3 THEN unit3_factor
                       WHEN 4 THEN unit4_factor ELSE 0.0 END AS factor
           FROM stock_items WHERE item_code = CAST(@STOKKODU AS TEXT)) f ON 1 = 1
LEFT JOIN shelf_docs d ON d.doc_no = @EVRAKNO AND d.series = IFNULL(NULLIF(CAST(@SERI AS TEXT), ''), 'RAF');

INSERT INTO lots (item_code, lot_code, lot_no)
SELECT CAST(@STOKKODU AS TEXT), CAST(@PARTIKODU AS TEXT), t.lot_no FROM t
WHERE t.ok = 1 AND IFNULL(@PARTIKODU, '') <> ''
  AND NOT EXISTS (SELECT 1 FROM lots l WHERE l.item_code = CAST(@STOKKODU AS TEXT) AND l.lot_code = CAST(@PARTIKODU AS TEXT));

INSERT INTO shelf_docs (firm_no, series, doc_no, doc_date, depot_no, shelf_code, is_count, active, created_by)
SELECT IFNULL(@FIRMANO, 0), n.series, (SELECT IFNULL(MAX(doc_no), 0) + 1 FROM shelf_docs WHERE series = n.series),
       datetime(@TARIH), @DEPO, CASE WHEN IFNULL(@SAYIMMI, 0) = 1 THEN CAST(@RAF AS TEXT) ELSE '' END,
       IFNULL(@SAYIMMI, 0), IFNULL(@AKTIFMI, 0), IFNULL(@USERNO, 0)
FROM (SELECT IFNULL(NULLIF(CAST(@SERI AS TEXT), ''), 'RAF') AS series) n
WHERE (SELECT ok FROM t) = 1 AND (SELECT doc_id FROM t) IS NULL;
UPDATE t SET doc_id = last_insert_rowid() WHERE ok = 1 AND doc_id IS NULL;

UPDATE shelf_doc_lines
SET direction = (SELECT direction FROM t), barcode = IFNULL(CAST(@BARKOD AS TEXT), ''), lot_code = IFNULL(CAST(@PARTIKODU AS TEXT), ''),
    lot_no = (SELECT lot_no FROM t), shelf_code = CAST(@RAF AS TEXT), unit_index = IFNULL(NULLIF(@BIRIMPNTR, 0), 1),
    qty = @MIKTAR, base_qty = (SELECT base_qty FROM t), note = IFNULL(CAST(@ACIKLAMA AS TEXT), ''), user_no = IFNULL(@USERNO, 0)
WHERE id = @ID AND IFNULL(@ID, 0) <> 0 AND doc_id = (SELECT doc_id FROM t) AND (SELECT ok FROM t) = 1;
UPDATE t SET line_id = (SELECT l.id FROM shelf_doc_lines l WHERE l.id = @ID AND l.doc_id = t.doc_id)
WHERE ok = 1 AND IFNULL(@ID, 0) <> 0;

INSERT INTO shelf_doc_lines (doc_id, line_no, direction, barcode, item_code, lot_code, lot_no, shelf_code, unit_index, qty,
    base_qty, note, user_no)
SELECT t.doc_id, (SELECT IFNULL(MAX(line_no), 0) + 1 FROM shelf_doc_lines WHERE doc_id = t.doc_id), t.direction,
       IFNULL(CAST(@BARKOD AS TEXT), ''), CAST(@STOKKODU AS TEXT), IFNULL(CAST(@PARTIKODU AS TEXT), ''), t.lot_no,
       CAST(@RAF AS TEXT), IFNULL(NULLIF(@BIRIMPNTR, 0), 1), @MIKTAR, t.base_qty, IFNULL(CAST(@ACIKLAMA AS TEXT), ''),
       IFNULL(@USERNO, 0)
FROM t WHERE t.ok = 1 AND t.line_id IS NULL;
UPDATE t SET line_id = last_insert_rowid() WHERE ok = 1 AND line_id IS NULL;

-- The line's stock: its two ledger rows are written again (active documents only).
DELETE FROM stock_movements
WHERE doc_type = 2 AND line_no = (SELECT line_id FROM t WHERE ok = 1)
  AND EXISTS (SELECT 1 FROM shelf_docs d JOIN t ON t.doc_id = d.id
              WHERE d.active = 1 AND stock_movements.doc_series = d.series AND stock_movements.doc_no = d.doc_no);
INSERT INTO stock_movements (move_date, item_code, depot_no, shelf_code, lot_code, lot_no, qty_in, qty_out, doc_type,
    doc_series, doc_no, line_no, user_no, note)
SELECT d.doc_date, l.item_code, d.depot_no, s.shelf_code, l.lot_code, l.lot_no,
       CASE WHEN (s.shelf_code = '') = (l.direction = 1) THEN l.base_qty ELSE 0 END,
       CASE WHEN (s.shelf_code = '') = (l.direction = 1) THEN 0 ELSE l.base_qty END,
       2, d.series, d.doc_no, l.id, l.user_no, 'RAF YERLEŞTİRME'
FROM t
JOIN shelf_docs d ON d.id = t.doc_id AND d.active = 1
JOIN shelf_doc_lines l ON l.id = t.line_id
JOIN (SELECT '' AS shelf_code UNION ALL SELECT CAST(@RAF AS TEXT)) s
WHERE t.ok = 1;

SELECT CASE WHEN t.ok = 1 THEN l.id ELSE -1 END AS ID, IFNULL(l.line_no, 0) AS SATIRNO, IFNULL(t.lot_no, 0) AS LOT,
       IFNULL(d.doc_no, 0) AS EVRAKNO, IFNULL(d.series, '') AS SERI
FROM t
LEFT JOIN shelf_docs d ON d.id = t.doc_id AND t.ok = 1
LEFT JOIN shelf_doc_lines l ON l.id = t.line_id;
