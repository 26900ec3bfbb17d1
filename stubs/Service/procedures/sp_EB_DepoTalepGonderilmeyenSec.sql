-- stand-in of stored procedure sp_EB_DepoTalepGonderilmeyenSec: lines of the request slips user @USERNO created and has not
-- sent yet (FLAG 0), oldest slip first, with each slip's header.
SELECT s.doc_barcode AS "EVRAK NO", s.doc_date AS TARIH, s.series AS SERI, s.doc_no AS NO,
       s.source_depot AS "KAYNAK DEPO", s.target_depot AS "HEDEF DEPO", s.flag AS FLAG,
       l.id AS ID, l.line_no AS "SATIR NO", l.barcode AS BARKOD, l.item_code AS "STOK KODU", i.name AS "STOK ADI",
       l.lot_code AS "PARTI KODU", l.lot_no AS "LOT NO",
       CASE l.unit_index WHEN 2 THEN i.unit2 WHEN 3 THEN i.unit3 WHEN 4 THEN i.unit4 ELSE i.unit1 END AS BIRIM,
       l.unit_index AS BIRIMPNTR, l.qty AS MIKTAR
FROM request_slips s
JOIN request_lines l ON l.slip_id = s.id
JOIN stock_items i ON i.item_code = l.item_code
WHERE s.created_by = @USERNO AND s.flag = 0
ORDER BY s.id, l.line_no;
