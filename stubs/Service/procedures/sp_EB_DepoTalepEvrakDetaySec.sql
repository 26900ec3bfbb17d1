-- stand-in of stored procedure sp_EB_DepoTalepEvrakDetaySec: request slip @EVRAKNO (its 13-digit number), one row per line
-- with the slip's header (date, series/number, depots, FLAG, creator). No row = no such slip.
SELECT s.doc_barcode AS EVRAKNO, s.doc_date AS TARIH, s.series AS SERI, s.doc_no AS NO,
       s.source_depot AS "KAYNAK DEPO", s.target_depot AS "HEDEF DEPO", s.flag AS FLAG, s.created_by AS OLUSTURAN,
       l.id AS ID, l.line_no AS "SATIR NO", l.barcode AS BARKOD, l.item_code AS "STOK KODU", i.name AS "STOK ADI",
       l.lot_code AS "PARTI KODU", l.lot_no AS "LOT NO",
       CASE l.unit_index WHEN 2 THEN i.unit2 WHEN 3 THEN i.unit3 WHEN 4 THEN i.unit4 ELSE i.unit1 END AS BIRIM,
       l.unit_index AS BIRIMPNTR, l.qty AS MIKTAR
FROM request_slips s
JOIN request_lines l ON l.slip_id = s.id
JOIN stock_items i ON i.item_code = l.item_code
WHERE s.doc_barcode = CAST(@EVRAKNO AS TEXT)
ORDER BY l.line_no;
