-- stand-in of stored procedure sp_EB_DepoNakliyeEvrakDurumSec: status of transfer slip @EVRAKNO (the 13-digit document
-- number): type, returned, creator, received flag, depots, series/number, saved (SEVKDURUM). No row for an unknown slip.
SELECT s.transfer_type AS SEVKTIPI, s.returned AS IADE, s.created_by AS OLUSTURAN, s.flag AS FLAG,
       s.source_depot AS "KAYNAK DEPO", s.target_depot AS "HEDEF DEPO", IFNULL(k.name, '') AS "KAYNAK DEPO ADI",
       IFNULL(h.name, '') AS "HEDEF DEPO ADI", s.series AS "EVRAKNO SERI", s.doc_no AS "EVRAKNO SIRA",
       s.sent AS SEVKDURUM, s.doc_barcode AS "EVRAK NO", s.doc_date AS TARIH
FROM transfer_slips s
LEFT JOIN depots k ON k.depot_no = s.source_depot
LEFT JOIN depots h ON h.depot_no = s.target_depot
WHERE s.doc_barcode = CAST(@EVRAKNO AS TEXT);
