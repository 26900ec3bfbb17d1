-- stand-in of stored procedure sp_EB_DepoNakliyeEvrakDuzelt: reopens a saved transfer slip (@BELGENO, or @EVRAKSERI +
-- @EVRAKNO) for correction: SEVKDURUM, FLAG and IADE back to 0, the receipt/return postings taken back out of the stock
-- ledger and the lines no longer received. Answers the slip number (> 0), or 0 when there is no such slip.
CREATE TEMP TABLE IF NOT EXISTS nakliye_duzelt (slip_id INT, series TEXT, doc_no INT);
DELETE FROM temp.nakliye_duzelt;

INSERT INTO temp.nakliye_duzelt (slip_id, series, doc_no)
SELECT s.id, s.series, s.doc_no FROM transfer_slips s
WHERE s.doc_barcode = CAST(@BELGENO AS TEXT)
   OR (s.series = CAST(@EVRAKSERI AS TEXT) AND CAST(s.doc_no AS TEXT) = CAST(@EVRAKNO AS TEXT))
LIMIT 1;

DELETE FROM stock_movements
WHERE doc_type = 1 AND note IN ('DEPO SEVK TESLIM', 'DEPO SEVK IADE')
  AND EXISTS (SELECT 1 FROM temp.nakliye_duzelt t
              WHERE stock_movements.doc_series = t.series AND stock_movements.doc_no = t.doc_no);

UPDATE transfer_lines SET received = 0 WHERE slip_id IN (SELECT slip_id FROM temp.nakliye_duzelt);
UPDATE transfer_slips SET sent = 0, flag = 0, returned = 0 WHERE id IN (SELECT slip_id FROM temp.nakliye_duzelt);

SELECT IFNULL((SELECT doc_no FROM temp.nakliye_duzelt), 0) AS SONUC;
