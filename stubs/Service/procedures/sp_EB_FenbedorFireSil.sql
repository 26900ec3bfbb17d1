-- stand-in of stored procedure sp_EB_FenbedorFireSil: deletes scrap record @RECNO and its stock move.
-- Answers 0, or -1 when there is no such record.
DELETE FROM stock_movements WHERE doc_type = 5 AND doc_series = 'FIRE' AND doc_no = @RECNO;
DELETE FROM production_scrap WHERE id = @RECNO;
SELECT CASE WHEN changes() > 0 THEN 0 ELSE -1 END AS SONUC;
