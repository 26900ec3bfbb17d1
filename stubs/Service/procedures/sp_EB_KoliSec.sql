-- Stand-in of the FENBEDOR_WS stored procedure sp_EB_KoliSec: the box with barcode @BARKOD and its dimensions; for a
-- product's own box barcode also the product's invoice code, group and pieces per box. No row = unknown box.
SELECT p.width AS EN, p.length AS BOY, p.height AS YUKSEKLIK, IFNULL(s.invoice_code, '') AS FATURAKODU,
       IFNULL(s.grp, '') AS GRUP,
       CAST(IFNULL(CASE b.unit_index WHEN 2 THEN s.unit2_factor WHEN 3 THEN s.unit3_factor WHEN 4 THEN s.unit4_factor
                                     ELSE s.box_factor END, 0) AS DOUBLE) AS KOLIKATSAYI,
       p.name AS ADI
FROM packing_boxes p
LEFT JOIN barcodes b ON b.barcode = p.barcode
LEFT JOIN stock_items s ON s.item_code = b.item_code
WHERE p.barcode = CAST(@BARKOD AS TEXT);
