-- stand-in of stored procedure sp_EB_UrunBozmaVirmanSec_1: the lines of breakdown slip @EVRAKSERI-@EVRAKNO: row 0 the
-- product broken down (slip header: TARIH, DEPO, BARKOD, MIKTAR, PARTI KODU, LOT NO, EVRAK NO, EVRAK SERI), then the
-- parts it gave, in the columns of the screen's list (BARKOD = the item's base-unit barcode). No row = no such slip.
SELECT b.line_no AS "SATIR NO",
       IFNULL((SELECT MIN(c.barcode) FROM barcodes c WHERE c.item_code = b.item_code AND c.unit_index = 1), '') AS BARKOD,
       b.item_code AS "STOK KODU", i.name AS "STOK ADI", b.lot_code AS "PARTI KODU", b.lot_no AS "LOT NO",
       i.unit1 AS BIRIM, b.qty AS MIKTAR, b.depot_no AS DEPO, k.val AS CINS, i.acc_account AS MUHHESAP,
       b.doc_date AS TARIH, b.doc_no AS "EVRAK NO", b.series AS "EVRAK SERI"
FROM breakdown_lines b
JOIN stock_items i ON i.item_code = b.item_code
JOIN byte_values k ON k.v = i.kind
WHERE b.series = CAST(@EVRAKSERI AS TEXT) AND b.doc_no = CAST(@EVRAKNO AS INTEGER)
ORDER BY b.line_no;
