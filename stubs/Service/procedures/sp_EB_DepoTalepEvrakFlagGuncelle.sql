-- stand-in of stored procedure sp_EB_DepoTalepEvrakFlagGuncelle: sets FLAG @FLAG (1 = sent) of request slip @EVRAKNO, with the
-- user assigned to prepare it (@GOREVLENDIRILEN) and who fulfilled it (@KARSILAYAN) when given (not 0).
-- Answers 0 = done, -1 = no such slip (or one without lines).
UPDATE request_slips
SET flag = IFNULL(@FLAG, flag),
    assigned_to = CASE WHEN IFNULL(@GOREVLENDIRILEN, 0) <> 0 THEN @GOREVLENDIRILEN ELSE assigned_to END,
    fulfilled_by = CASE WHEN IFNULL(@KARSILAYAN, 0) <> 0 THEN @KARSILAYAN ELSE fulfilled_by END,
    last_user = IFNULL(@USERNO, 0)
WHERE doc_barcode = CAST(@EVRAKNO AS TEXT)
  AND EXISTS (SELECT 1 FROM request_lines l WHERE l.slip_id = request_slips.id);
SELECT CASE WHEN changes() > 0 THEN 0 ELSE -1 END AS SONUC;
