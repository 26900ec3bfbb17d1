-- stand-in of stored procedure sp_EB_DepoNakliyeEvrakDetayAskidaSec: transfer slips user @USERNO began and has not saved
-- yet (SEVKDURUM 0, with lines), oldest first: type and 13-digit document number. No row = none.
SELECT s.transfer_type AS "SEVK TIPI", s.doc_barcode AS "EVRAK NO", s.series AS "EVRAKNO SERI", s.doc_no AS "EVRAKNO SIRA"
FROM transfer_slips s
WHERE s.created_by = @USERNO AND s.sent = 0
  AND EXISTS (SELECT 1 FROM transfer_lines WHERE slip_id = s.id)
ORDER BY s.id;
