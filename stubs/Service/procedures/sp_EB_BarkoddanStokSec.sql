-- stand-in of stored procedure sp_EB_BarkoddanStokSec: the stock item barcode @BARKOD denotes, with the unit the barcode is
-- for (BIRIM, BIRIM PNTR 1..4), the item's four unit names, lot tracking (DETAY TAKIP 2 = batch/lot), groups, accounting
-- codes and the other item fields the screens read. No row = unknown barcode.
SELECT i.item_code AS "STOK KODU", i.name AS "STOK ADI",
       CASE b.unit_index WHEN 2 THEN i.unit2 WHEN 3 THEN i.unit3 WHEN 4 THEN i.unit4 ELSE i.unit1 END AS BIRIM,
       i.unit1 AS BIRIM1, i.unit2 AS BIRIM2, i.unit3 AS BIRIM3, i.unit4 AS BIRIM4,
       b.unit_index AS "BIRIM PNTR", i.detail_tracking AS "DETAY TAKIP",
       i.main_group AS ANAGRUP, i.sub_group AS ALTGRUP, i.sub_group AS ALTGRUPKODU, i.unit1 AS BIRIMILK,
       i.acc_group_code AS MUHGRPKOD, i.acc_account AS MUHHESAP, i.article AS ARTIKEL,
       i.color_code AS RENKKODU, i.size_code AS BEDENKODU, i.kind AS CINS, i.grp AS GRUP,
       i.invoice_code AS FATURAKODU, i.box_factor AS KOLIKATSAYI, b.barcode AS BARKOD
FROM barcodes b
JOIN stock_items i ON i.item_code = b.item_code
WHERE b.barcode = CAST(@BARKOD AS TEXT);
