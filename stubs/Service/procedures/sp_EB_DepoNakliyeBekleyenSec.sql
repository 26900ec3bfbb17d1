-- stand-in of stored procedure sp_EB_DepoNakliyeBekleyenSec: saved transfer slips still waiting for the target depot to
-- receive them (not received, not returned): document number, source and target depot names, creator.
SELECT s.doc_barcode AS "EVRAK NO", IFNULL(k.name, '') AS "KAYNAK DEPO", IFNULL(h.name, '') AS "HEDEF DEPO",
       IFNULL(u.name, '') AS OLUSTURAN, s.doc_date AS TARIH
FROM transfer_slips s
LEFT JOIN depots k ON k.depot_no = s.source_depot
LEFT JOIN depots h ON h.depot_no = s.target_depot
LEFT JOIN users u ON u.user_no = s.created_by
WHERE s.sent = 1 AND s.flag = 0 AND s.returned = 0
ORDER BY s.id;
