-- stand-in of stored procedure sp_EB_IrsaliyeSec_1: the lines of goods-receipt note @EVRAKSERI/@EVRAKNO of kind
-- @TIP/@CINS/@NORMALIADE/@EVRAKTIP (goods receipt 0/0/0/13), each with the header (FATURA NO > 0 = invoiced). Lines received
-- against an order carry REC NO (order line), SIPARIS MIKTAR and KARSILANAN MIKTAR = delivered on it by other notes.
-- The line columns come straight from table columns so that their types hold when the note does not exist (no row).
SELECT g.invoice_no AS "FATURA NO", g.series AS SERI, g.doc_no AS "EVRAK NO", g.doc_date AS TARIH,
       g.account_code AS "CARI KODU", IFNULL(a.name, '') AS "CARI ADI", g.depot_no AS DEPO, g.currency_no AS DOVIZ,
       g.payment AS ODEME,
       l.line_no AS "SATIR NO", l.barcode AS BARKOD, l.item_code AS "STOK KODU", i.name AS "STOK ADI", l.qty AS MIKTAR,
       l.order_line_id AS "REC NO", l.order_qty AS "SIPARIS MIKTAR",
       CASE WHEN l.order_line_id > 0 THEN IFNULL(ol.delivered_qty, 0) - l.qty ELSE 0.0 END AS "KARSILANAN MIKTAR",
       l.unit_price AS "BIRIM FIYAT", l.vat_unit AS VERGI, l.lot_code AS PARTI, l.lot_no AS LOT
FROM goods_receipts g
JOIN goods_receipt_lines l ON l.receipt_id = g.id
JOIN stock_items i ON i.item_code = l.item_code
LEFT JOIN accounts a ON a.code = g.account_code
LEFT JOIN order_lines ol ON ol.id = l.order_line_id
WHERE g.doc_kind = @TIP AND g.kind = @CINS AND g.normal_return = @NORMALIADE AND g.doc_type = @EVRAKTIP
  AND g.series = CAST(@EVRAKSERI AS TEXT) AND g.doc_no = @EVRAKNO
ORDER BY l.line_no;
