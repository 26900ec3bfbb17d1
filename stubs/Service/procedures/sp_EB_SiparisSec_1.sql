-- stand-in of stored procedure sp_EB_SiparisSec_1: the lines of order @SERI/@NO of order type @TIP (0 customer, 1 supplier)
-- and kind @CINS, each with the order header; MIKTAR in the unit the line was entered in (its barcode's unit).
SELECT o.order_no AS "SIRA NO", o.order_date AS TARIH, o.account_code AS "MUSTERI KODU", a.name AS "MUSTERI ADI",
       o.payment_plan AS "ODEME PLANI", o.currency_no AS DOVIZ, o.depot_no AS DEPO, o.note AS ACIKLAMA,
       l.line_no AS "SATIR NO", l.barcode AS BARKOD, l.item_code AS "STOK KODU", i.name AS "STOK ADI",
       l.qty / CASE l.unit_index WHEN 2 THEN i.unit2_factor WHEN 3 THEN i.unit3_factor WHEN 4 THEN i.unit4_factor ELSE 1.0 END
           AS MIKTAR,
       CASE l.unit_index WHEN 2 THEN i.unit2 WHEN 3 THEN i.unit3 WHEN 4 THEN i.unit4 ELSE i.unit1 END AS BIRIM,
       l.unit_index AS "BIRIM PNTR", l.lot_code AS "PARTI KODU", l.lot_no AS "LOT NO", l.id AS "REC NO",
       l.delivered_qty AS "TESLIM MIKTAR"
FROM orders o
JOIN order_lines l ON l.order_id = o.id
JOIN stock_items i ON i.item_code = l.item_code
JOIN accounts a ON a.code = o.account_code
WHERE o.order_type = @TIP AND o.kind = @CINS AND o.series = CAST(@SERI AS TEXT) AND o.order_no = @NO
ORDER BY l.line_no;
