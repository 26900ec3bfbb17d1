-- stand-in of stored procedure sp_EB_RafHareketSil: deletes line @ID of shelf document @EVRAKNO, or the whole document with
-- @ID 0 and @SATIRNO 0, with the stock the lines moved; a document left without lines goes too.
-- Answers 0 = deleted, -1 = nothing found to delete.
DROP TABLE IF EXISTS temp.t;
CREATE TEMP TABLE t AS
SELECT l.id AS line_id, d.id AS doc_id, d.series AS series, d.doc_no AS doc_no
FROM shelf_docs d
JOIN shelf_doc_lines l ON l.doc_id = d.id
WHERE d.doc_no = @EVRAKNO AND d.series = 'RAF'
  AND ((IFNULL(@ID, 0) = 0 AND IFNULL(@SATIRNO, 0) = 0) OR l.id = @ID);
DELETE FROM stock_movements
WHERE doc_type = 2 AND EXISTS (SELECT 1 FROM t WHERE t.series = stock_movements.doc_series
                                 AND t.doc_no = stock_movements.doc_no AND t.line_id = stock_movements.line_no);
DELETE FROM shelf_doc_lines WHERE id IN (SELECT line_id FROM t);
DELETE FROM shelf_docs
WHERE id IN (SELECT doc_id FROM t) AND NOT EXISTS (SELECT 1 FROM shelf_doc_lines l WHERE l.doc_id = shelf_docs.id);
SELECT CASE WHEN EXISTS (SELECT 1 FROM t) THEN 0 ELSE -1 END AS SONUC;
