-- stand-in of stored procedure sp_EB_DepoNakliyeSil: deletes line @ID / @SATIRNO of transfer slip @EVRAKNO (the 13-digit
-- document number), or the whole slip when @ID = 0 and @SATIRNO = -1, with the line's postings in the stock ledger.
-- A slip left without lines is removed. Answers 0 when something was deleted, -1 when nothing matched.
CREATE TEMP TABLE IF NOT EXISTS nakliye_sil (line_id INT, slip_id INT, series TEXT, doc_no INT);
DELETE FROM temp.nakliye_sil;

INSERT INTO temp.nakliye_sil (line_id, slip_id, series, doc_no)
SELECT l.id, s.id, s.series, s.doc_no
FROM transfer_lines l JOIN transfer_slips s ON s.id = l.slip_id
WHERE s.doc_barcode = CAST(@EVRAKNO AS TEXT)
  AND ((IFNULL(@ID, 0) = 0 AND IFNULL(@SATIRNO, -1) = -1) OR (l.id = @ID AND l.line_no = @SATIRNO));

DELETE FROM stock_movements
WHERE doc_type = 1
  AND EXISTS (SELECT 1 FROM temp.nakliye_sil t
              WHERE stock_movements.line_no = t.line_id AND stock_movements.doc_series = t.series
                AND stock_movements.doc_no = t.doc_no);

DELETE FROM transfer_lines WHERE id IN (SELECT line_id FROM temp.nakliye_sil);

DELETE FROM transfer_slips
WHERE id IN (SELECT slip_id FROM temp.nakliye_sil)
  AND NOT EXISTS (SELECT 1 FROM transfer_lines WHERE slip_id = transfer_slips.id);

SELECT CASE WHEN EXISTS (SELECT 1 FROM temp.nakliye_sil) THEN 0 ELSE -1 END AS SONUC;
