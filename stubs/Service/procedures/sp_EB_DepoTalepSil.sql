-- stand-in of stored procedure sp_EB_DepoTalepSil: deletes line @SATIRNO of request slip @EVRAKNO, or the whole slip with
-- @SATIRNO -1; a slip left without lines goes too. Slips already being prepared or fulfilled (FLAG 2, 3) stay.
-- Answers 0 = deleted, -1 = nothing deleted.
DELETE FROM request_lines
WHERE slip_id IN (SELECT id FROM request_slips WHERE doc_barcode = CAST(@EVRAKNO AS TEXT) AND flag < 2)
  AND (IFNULL(@SATIRNO, -1) = -1 OR line_no = @SATIRNO);
SELECT CASE WHEN changes() > 0 THEN 0 ELSE -1 END AS SONUC;
DELETE FROM request_slips
WHERE doc_barcode = CAST(@EVRAKNO AS TEXT) AND flag < 2
  AND NOT EXISTS (SELECT 1 FROM request_lines l WHERE l.slip_id = request_slips.id);
