-- stand-in of stored procedure sp_EB_BarkoddanStokSec_1: the stock item barcode @BARKOD denotes, with its main and sub group
-- codes and the sub group's name (frm_MiktarKontrol2 then lists that group per depot). No row = unknown barcode.
SELECT i.item_code AS "STOK KODU", IFNULL(g.name, '') AS ALTGRUPADI, i.main_group AS ANAGRUPKODU, i.sub_group AS ALTGRUPKODU
FROM barcodes b
JOIN stock_items i ON i.item_code = b.item_code
LEFT JOIN stock_groups g ON g.main_group = i.main_group AND g.sub_group = i.sub_group
WHERE b.barcode = CAST(@BARKOD AS TEXT);
