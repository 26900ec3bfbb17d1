-- stand-in of stored procedure sp_EB_RafSevkDetaySec: shelf put-away/removal slip @EVRAKNO (series RAF), one row per line
-- with the slip's date, number, series and depot. No row = no such slip.
SELECT d.doc_date AS TARIH, d.doc_no AS "EVRAKNO SIRA", d.series AS "EVRAKNO SERI", d.depot_no AS DEPO,
       l.id AS ID, l.direction AS "SEVK TIPI", l.line_no AS "SATIR NO", l.barcode AS BARKOD, l.item_code AS "STOK KODU",
       i.name AS "STOK ADI", l.lot_code AS "PARTI KODU", l.lot_no AS "LOT NO",
       CASE l.unit_index WHEN 2 THEN i.unit2 WHEN 3 THEN i.unit3 WHEN 4 THEN i.unit4 ELSE i.unit1 END AS BIRIM,
       l.unit_index AS BIRIMPNTR, l.qty AS MIKTAR, l.base_qty AS MIKTAR1, l.shelf_code AS RAF
FROM shelf_docs d
JOIN shelf_doc_lines l ON l.doc_id = d.id
JOIN stock_items i ON i.item_code = l.item_code
WHERE d.doc_no = @EVRAKNO AND d.series = 'RAF' AND d.is_count = 0
ORDER BY l.line_no;
