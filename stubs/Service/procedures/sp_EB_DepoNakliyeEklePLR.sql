-- stand-in of stored procedure sp_EB_DepoNakliyeEklePLR: adds one line to an inter-depot transfer slip (or sets the total
-- of line @ID when @ID <> 0). The first line of a new slip (@EVRAKNO 0, @BELGENO "") makes the slip: next number, series
-- @SERI, 13-digit EAN document number. The line is posted to the stock ledger at once: out of @KAYNAKDEPO (shelf @RAF,
-- batch/lot) into the transit depot @NAKLIYEDEPO. A saved slip (not reopened with Evrak Düzelt), an unknown item or a
-- quantity <= 0 is refused: ID = -1. Answers ID, SATIRNO, LOT, BELGENO, EVRAKNO, SERI.
CREATE TEMP TABLE IF NOT EXISTS nakliye_ekle (slip_id INT, line_id INT);
DELETE FROM temp.nakliye_ekle;

INSERT INTO transfer_slips (firm_no, series, doc_no, doc_barcode, doc_date, source_depot, transit_depot, target_depot,
    transfer_type, request_id, created_by, last_user)
SELECT IFNULL(@FIRMANO, 0), n.series, n.no,
       n.code || ((10 - ((substr(n.code, 1, 1) + substr(n.code, 3, 1) + substr(n.code, 5, 1) + substr(n.code, 7, 1)
                          + substr(n.code, 9, 1) + substr(n.code, 11, 1))
                         + 3 * (substr(n.code, 2, 1) + substr(n.code, 4, 1) + substr(n.code, 6, 1) + substr(n.code, 8, 1)
                          + substr(n.code, 10, 1) + substr(n.code, 12, 1))) % 10) % 10),
       datetime(@TARIH), @KAYNAKDEPO, IFNULL(@NAKLIYEDEPO, 0), @HEDEFDEPO, IFNULL(@SEVKTIPI, 0), IFNULL(@TALEPID, 0),
       @USERNO, @USERNO
FROM (SELECT IFNULL(NULLIF(CAST(@SERI AS TEXT), ''), 'DSV') AS series, s.no, '29' || printf('%010d', s.no) AS code
      FROM (SELECT IFNULL(MAX(doc_no), 0) + 1 AS no FROM transfer_slips) s) n
WHERE IFNULL(@BELGENO, '') = '' AND IFNULL(@EVRAKNO, 0) = 0 AND IFNULL(@ID, 0) = 0
  AND EXISTS (SELECT 1 FROM stock_items WHERE item_code = @STOKKODU) AND IFNULL(@MIKTAR, 0) > 0;

-- the slip the line belongs to; only a slip still being entered takes lines
INSERT INTO temp.nakliye_ekle (slip_id)
SELECT s.id FROM transfer_slips s
WHERE s.sent = 0
  AND EXISTS (SELECT 1 FROM stock_items WHERE item_code = @STOKKODU) AND IFNULL(@MIKTAR, 0) > 0
  AND ((IFNULL(@BELGENO, '') <> '' AND s.doc_barcode = CAST(@BELGENO AS TEXT))
    OR (IFNULL(@BELGENO, '') = '' AND IFNULL(@EVRAKNO, 0) <> 0 AND s.series = CAST(@SERI AS TEXT) AND s.doc_no = @EVRAKNO)
    OR (IFNULL(@BELGENO, '') = '' AND IFNULL(@EVRAKNO, 0) = 0 AND s.created_by = @USERNO
        AND s.id = (SELECT MAX(id) FROM transfer_slips)
        AND NOT EXISTS (SELECT 1 FROM transfer_lines WHERE slip_id = s.id)))
LIMIT 1;

UPDATE transfer_lines
SET qty = @MIKTAR,
    base_qty = @MIKTAR * (SELECT CASE transfer_lines.unit_index WHEN 2 THEN unit2_factor WHEN 3 THEN unit3_factor
                                    WHEN 4 THEN unit4_factor ELSE 1.0 END FROM stock_items WHERE item_code = transfer_lines.item_code),
    reason = IFNULL(@NEDEN, '')
WHERE IFNULL(@ID, 0) <> 0 AND id = @ID AND slip_id IN (SELECT slip_id FROM temp.nakliye_ekle);

INSERT INTO transfer_lines (slip_id, line_no, item_code, lot_code, lot_no, shelf_code, unit_index, qty, base_qty, reason)
SELECT t.slip_id, (SELECT IFNULL(MAX(line_no), 0) + 1 FROM transfer_lines WHERE slip_id = t.slip_id), i.item_code,
       IFNULL(@PARTIKODU, ''), IFNULL(@LOTNO, 0), IFNULL(@RAF, ''), IFNULL(NULLIF(@BIRIMPNTR, 0), 1), @MIKTAR,
       @MIKTAR * CASE IFNULL(NULLIF(@BIRIMPNTR, 0), 1) WHEN 2 THEN i.unit2_factor WHEN 3 THEN i.unit3_factor
                     WHEN 4 THEN i.unit4_factor ELSE 1.0 END,
       IFNULL(@NEDEN, '')
FROM temp.nakliye_ekle t JOIN stock_items i ON i.item_code = @STOKKODU
WHERE IFNULL(@ID, 0) = 0;

UPDATE temp.nakliye_ekle
SET line_id = CASE WHEN IFNULL(@ID, 0) <> 0
                   THEN (SELECT id FROM transfer_lines WHERE id = @ID AND slip_id = nakliye_ekle.slip_id)
                   ELSE (SELECT MAX(id) FROM transfer_lines WHERE slip_id = nakliye_ekle.slip_id) END;

-- stock ledger of the line: source depot -> transit depot
DELETE FROM stock_movements
WHERE doc_type = 1 AND note = 'DEPO SEVK'
  AND EXISTS (SELECT 1 FROM temp.nakliye_ekle t JOIN transfer_slips s ON s.id = t.slip_id
              WHERE stock_movements.line_no = t.line_id AND stock_movements.doc_series = s.series
                AND stock_movements.doc_no = s.doc_no);

INSERT INTO stock_movements (move_date, item_code, depot_no, shelf_code, lot_code, lot_no, qty_in, qty_out, doc_type,
    doc_series, doc_no, line_no, user_no, note)
SELECT s.doc_date, l.item_code, s.source_depot, l.shelf_code, l.lot_code, l.lot_no, 0, l.base_qty, 1, s.series, s.doc_no,
       l.id, @USERNO, 'DEPO SEVK'
FROM temp.nakliye_ekle t JOIN transfer_lines l ON l.id = t.line_id JOIN transfer_slips s ON s.id = t.slip_id
UNION ALL
SELECT s.doc_date, l.item_code, s.transit_depot, '', l.lot_code, l.lot_no, l.base_qty, 0, 1, s.series, s.doc_no,
       l.id, @USERNO, 'DEPO SEVK'
FROM temp.nakliye_ekle t JOIN transfer_lines l ON l.id = t.line_id JOIN transfer_slips s ON s.id = t.slip_id;

SELECT IFNULL(l.id, -1) AS ID, IFNULL(l.line_no, 0) AS SATIRNO, IFNULL(l.lot_no, 0) AS LOT,
       IFNULL(s.doc_barcode, '') AS BELGENO, IFNULL(s.doc_no, 0) AS EVRAKNO, IFNULL(s.series, '') AS SERI
FROM (SELECT 1 AS x) one
LEFT JOIN temp.nakliye_ekle t ON t.line_id IS NOT NULL
LEFT JOIN transfer_lines l ON l.id = t.line_id
LEFT JOIN transfer_slips s ON s.id = t.slip_id;
