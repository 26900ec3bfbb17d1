-- stand-in of stored procedure sp_EB_DepoNakliyeEvrakDetaySec: transfer slip @EVRAKNO (the 13-digit document number) with
-- its lines: header columns repeated on every line (request slip number of TALEP ID = the request line the client got
-- as ID from sp_EB_DepoTalepEvrakDetaySec, date, series/number, depots, FLAG, SEVKDURUM, IADE), then
-- the line (ID, SATIR NO, barcode of the item in the line's unit, item, batch/lot, unit, quantity, base quantity, reason,
-- shelf). No row for an unknown slip.
SELECT IFNULL((SELECT r.doc_barcode FROM request_lines rl JOIN request_slips r ON r.id = rl.slip_id WHERE rl.id = s.request_id), '')
           AS "TALEP NO", s.request_id AS "TALEP ID",
       s.doc_date AS TARIH, s.doc_no AS "EVRAKNO SIRA", s.series AS "EVRAKNO SERI", s.doc_barcode AS "EVRAK NO",
       s.target_depot AS "HEDEF DEPO", s.source_depot AS "KAYNAK DEPO", s.flag AS FLAG, s.sent AS SEVKDURUM,
       s.returned AS IADE, s.transfer_type AS "SEVK TIPI",
       l.id AS ID, l.line_no AS "SATIR NO",
       IFNULL((SELECT MIN(b.barcode) FROM barcodes b WHERE b.item_code = l.item_code AND b.unit_index = l.unit_index), '') AS BARKOD,
       l.item_code AS "STOK KODU", i.name AS "STOK ADI", l.lot_code AS "PARTI KODU", l.lot_no AS "LOT NO",
       CASE l.unit_index WHEN 2 THEN i.unit2 WHEN 3 THEN i.unit3 WHEN 4 THEN i.unit4 ELSE i.unit1 END AS BIRIM,
       l.unit_index AS BIRIMPNTR, l.qty AS MIKTAR, l.base_qty AS MIKTAR1, l.reason AS "SEVK NEDENI", l.shelf_code AS RAF
FROM transfer_slips s
JOIN transfer_lines l ON l.slip_id = s.id
JOIN stock_items i ON i.item_code = l.item_code
WHERE s.doc_barcode = CAST(@EVRAKNO AS TEXT)
ORDER BY l.line_no;
