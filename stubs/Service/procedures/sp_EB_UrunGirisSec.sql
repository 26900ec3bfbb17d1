-- stand-in of stored procedure sp_EB_UrunGirisSec: product-receipt header of recipe-production work order @ISEMRI: its
-- saved slip (Uretim_4) or, before the first save, the work order's plan (EVRAK NO 0). No row for an unknown work order
-- or one produced through the approval screens.
SELECT COALESCE(s.slip_date, w.order_date) AS TARIH,
       COALESCE(s.depot_no, w.depot_no) AS "SEVK DEPO",
       COALESCE(s.recipe_kind, w.kind) AS CINS,
       COALESCE(s.barcode, (SELECT MIN(b.barcode) FROM barcodes b WHERE b.item_code = w.item_code AND b.unit_index = 1), '') AS BARKOD,
       COALESCE(s.lot_code, w.lot_code) AS "PARTI KODU",
       COALESCE(s.qty, w.qty) AS MIKTAR,
       IFNULL(s.slip_no, 0) AS "EVRAK NO",
       IFNULL(s.series, '') AS "EVRAK SERI",
       i.item_code AS "STOK KODU",
       i.name AS "STOK ADI",
       COALESCE(s.note, w.note) AS ACIKLAMA
FROM work_orders w
LEFT JOIN production_slips s ON s.work_order_code = w.code
JOIN stock_items i ON i.item_code = COALESCE(s.item_code, w.item_code)
WHERE w.code = @ISEMRI AND IFNULL(s.approval, 0) = 0;
