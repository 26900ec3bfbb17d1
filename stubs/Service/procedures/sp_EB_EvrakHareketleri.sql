-- stand-in of stored procedure sp_EB_EvrakHareketleri: stores one document event (type @EVRAKTIPI, operation @ISLEMTIPI,
-- user, document numbers, note) in document_log; answers 0 and the new log id.
INSERT INTO document_log (doc_type, op_type, user_no, doc_no, erp_doc_no, erp_doc_series, note)
VALUES (IFNULL(@EVRAKTIPI, 0), IFNULL(@ISLEMTIPI, 0), IFNULL(@USERNO, 0), IFNULL(CAST(@EVRAKNO AS TEXT), ''),
        IFNULL(CAST(@MIKROEVRAKNO AS TEXT), ''), IFNULL(CAST(@MIKROEVRAKSERI AS TEXT), ''), IFNULL(CAST(@ACIKLAMA AS TEXT), ''));
SELECT 0 AS SONUC, last_insert_rowid() AS ID;
