-- stand-in of stored procedure sp_EB_DepoNakliyeEvrakDetaySec_TA: what the target depot has to receive on transfer slip
-- @EVRAKNO (the 13-digit document number): one row per barcode (item in the line's unit) and batch/lot, quantities of
-- lines on different shelves added up, OKUTULAN (scanned) starting at 0, with the slip's date and depots.
SELECT IFNULL((SELECT MIN(b.barcode) FROM barcodes b WHERE b.item_code = l.item_code AND b.unit_index = l.unit_index), '') AS BARKOD,
       l.item_code AS "STOK KODU", i.name AS "STOK ADI",
       CASE l.unit_index WHEN 2 THEN i.unit2 WHEN 3 THEN i.unit3 WHEN 4 THEN i.unit4 ELSE i.unit1 END AS BIRIM,
       l.unit_index AS BIRIMPNTR, CAST(SUM(l.qty) AS DOUBLE) AS MIKTAR, CAST(0 AS DOUBLE) AS OKUTULAN,
       l.lot_code AS "PARTI KODU", l.lot_no AS "LOT NO", MIN(l.line_no) AS "SATIR NO",
       s.doc_barcode AS "EVRAK NO", s.doc_date AS TARIH, s.source_depot AS "KAYNAK DEPO", s.target_depot AS "HEDEF DEPO",
       IFNULL(k.name, '') AS "KAYNAK DEPO ADI", IFNULL(h.name, '') AS "HEDEF DEPO ADI",
       MAX(l.reason) AS "SEVK NEDENI", MAX(l.reason) AS "NEDEN ACIKLAMA"
FROM transfer_slips s
JOIN transfer_lines l ON l.slip_id = s.id
JOIN stock_items i ON i.item_code = l.item_code
LEFT JOIN depots k ON k.depot_no = s.source_depot
LEFT JOIN depots h ON h.depot_no = s.target_depot
WHERE s.doc_barcode = CAST(@EVRAKNO AS TEXT)
GROUP BY l.item_code, l.unit_index, l.lot_code, l.lot_no
ORDER BY MIN(l.line_no);
