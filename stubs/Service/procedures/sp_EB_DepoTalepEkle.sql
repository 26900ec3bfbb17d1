-- stand-in of stored procedure sp_EB_DepoTalepEkle: adds (@ID 0) or updates (@ID = the line's ID, @MIKTAR = its new total)
-- one line of request slip @EVRAKNO; @EVRAKNO "" opens a new slip (series @SERI, next number, barcode "28" + number + EAN
-- check digit) from depot @KAYNAKDEPO asked by depot @HEDEFDEPO. Quantity @MIKTAR is in unit @BIRIM (BIRIMPNTR).
-- Answers EVRAKNO, SERI, NO, ID, SATIRNO of the line; EVRAKNO "-1" = rejected (unknown item, no or equal depots, unknown
-- slip, or a slip already sent).
DROP TABLE IF EXISTS temp.t;
CREATE TEMP TABLE t (ok INT, slip_id INT, line_id INT);
INSERT INTO t (ok, slip_id, line_id)
SELECT CASE WHEN i.item_code IS NULL OR IFNULL(@MIKTAR, 0) <= 0 THEN 0
            WHEN IFNULL(@KAYNAKDEPO, 0) = 0 OR IFNULL(@HEDEFDEPO, 0) = 0 OR @KAYNAKDEPO = @HEDEFDEPO THEN 0
            WHEN IFNULL(CAST(@EVRAKNO AS TEXT), '') = '' THEN 1
            WHEN s.id IS NULL OR s.flag <> 0 THEN 0
            ELSE 1 END,
       s.id, NULL
FROM (SELECT 1) x
LEFT JOIN stock_items i ON i.item_code = CAST(@STOKKODU AS TEXT)
LEFT JOIN request_slips s ON s.doc_barcode = CAST(@EVRAKNO AS TEXT) AND IFNULL(CAST(@EVRAKNO AS TEXT), '') <> '';

INSERT INTO request_slips (firm_no, series, doc_no, doc_barcode, doc_date, source_depot, target_depot, created_by, flag,
    last_user)
SELECT IFNULL(@FIRMANO, 0), n.series, n.no,
       n.code || ((10 - ((CAST(substr(n.code, 1, 1) AS INT) + CAST(substr(n.code, 3, 1) AS INT) + CAST(substr(n.code, 5, 1) AS INT)
                        + CAST(substr(n.code, 7, 1) AS INT) + CAST(substr(n.code, 9, 1) AS INT) + CAST(substr(n.code, 11, 1) AS INT))
                       + 3 * (CAST(substr(n.code, 2, 1) AS INT) + CAST(substr(n.code, 4, 1) AS INT) + CAST(substr(n.code, 6, 1) AS INT)
                        + CAST(substr(n.code, 8, 1) AS INT) + CAST(substr(n.code, 10, 1) AS INT) + CAST(substr(n.code, 12, 1) AS INT))) % 10) % 10),
       datetime(@TARIH), @KAYNAKDEPO, @HEDEFDEPO, IFNULL(@USERNO, 0), 0, IFNULL(@USERNO, 0)
FROM (SELECT IFNULL(NULLIF(CAST(@SERI AS TEXT), ''), 'TLP') AS series, m.no AS no, '28' || printf('%010d', m.no) AS code
      FROM (SELECT IFNULL(MAX(doc_no), 0) + 1 AS no FROM request_slips) m) n
WHERE (SELECT ok FROM t) = 1 AND (SELECT slip_id FROM t) IS NULL;
UPDATE t SET slip_id = last_insert_rowid() WHERE ok = 1 AND slip_id IS NULL;

UPDATE request_lines
SET barcode = IFNULL(CAST(@BARKOD AS TEXT), ''), item_code = CAST(@STOKKODU AS TEXT), lot_code = IFNULL(CAST(@PARTIKODU AS TEXT), ''),
    lot_no = IFNULL(@LOTNO, 0), unit_index = IFNULL(NULLIF(@BIRIM, 0), 1), qty = @MIKTAR
WHERE id = @ID AND IFNULL(@ID, 0) <> 0 AND slip_id = (SELECT slip_id FROM t) AND (SELECT ok FROM t) = 1;
UPDATE t SET line_id = (SELECT l.id FROM request_lines l WHERE l.id = @ID AND l.slip_id = t.slip_id)
WHERE ok = 1 AND IFNULL(@ID, 0) <> 0;

INSERT INTO request_lines (slip_id, line_no, barcode, item_code, lot_code, lot_no, unit_index, qty)
SELECT t.slip_id, (SELECT IFNULL(MAX(line_no), 0) + 1 FROM request_lines WHERE slip_id = t.slip_id),
       IFNULL(CAST(@BARKOD AS TEXT), ''), CAST(@STOKKODU AS TEXT), IFNULL(CAST(@PARTIKODU AS TEXT), ''), IFNULL(@LOTNO, 0),
       IFNULL(NULLIF(@BIRIM, 0), 1), @MIKTAR
FROM t WHERE t.ok = 1 AND t.line_id IS NULL;
UPDATE t SET line_id = last_insert_rowid() WHERE ok = 1 AND line_id IS NULL;

UPDATE request_slips SET last_user = IFNULL(@USERNO, 0) WHERE id = (SELECT slip_id FROM t WHERE ok = 1);

SELECT CASE WHEN t.ok = 1 THEN s.doc_barcode ELSE '-1' END AS EVRAKNO, IFNULL(s.series, '') AS SERI,
       IFNULL(s.doc_no, 0) AS NO, IFNULL(l.id, 0) AS ID, IFNULL(l.line_no, 0) AS SATIRNO
FROM t
LEFT JOIN request_slips s ON s.id = t.slip_id AND t.ok = 1
LEFT JOIN request_lines l ON l.id = t.line_id;
