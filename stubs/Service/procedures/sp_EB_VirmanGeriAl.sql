-- stand-in of stored procedure sp_EB_VirmanGeriAl: takes back (deletes) product breakdown slip @EVRAKSERI-@EVRAKNO with its
-- stock moves and accounting lines. Answers 0 = taken back, 1 = no such slip.
DELETE FROM stock_movements
WHERE doc_type = 6 AND note = 'URUN BOZMA' AND doc_series = CAST(@EVRAKSERI AS TEXT) AND doc_no = CAST(@EVRAKNO AS INTEGER);
DELETE FROM breakdown_accounting WHERE series = CAST(@EVRAKSERI AS TEXT) AND doc_no = CAST(@EVRAKNO AS INTEGER);
DELETE FROM breakdown_lines WHERE series = CAST(@EVRAKSERI AS TEXT) AND doc_no = CAST(@EVRAKNO AS INTEGER);
SELECT CASE WHEN changes() > 0 THEN 0 ELSE 1 END AS SONUC;
