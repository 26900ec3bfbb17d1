-- stand-in of stored procedure sp_EB_DepoNakliyeStokFlagSec: has line @ID / @SATIRNO of transfer slip @EVRAKNO (the 13-digit
-- document number) been received by the target depot? FLAG 1 = received, 0 = not. No row for an unknown line.
SELECT l.received AS FLAG, l.id AS ID, l.line_no AS "SATIR NO"
FROM transfer_lines l JOIN transfer_slips s ON s.id = l.slip_id
WHERE s.doc_barcode = CAST(@EVRAKNO AS TEXT) AND l.id = @ID AND l.line_no = @SATIRNO;
