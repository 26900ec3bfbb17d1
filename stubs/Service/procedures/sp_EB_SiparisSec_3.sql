-- stand-in of stored procedure sp_EB_SiparisSec_3: the open lines (ordered more than delivered) of order @SERI/@NO of type
-- @TIP and kind @CINS, to receive goods against: REC NO = order line, SIPARIS MIKTAR ordered and KARSILANAN MIKTAR delivered
-- so far (base unit), MIKTAR = 0 to be entered, unit price and tax per unit.
SELECT l.id AS "REC NO", l.line_no AS "SATIR NO", l.item_code AS "STOK KODU", i.name AS "STOK ADI",
       l.qty AS "SIPARIS MIKTAR", l.delivered_qty AS "KARSILANAN MIKTAR", 0.0 AS MIKTAR,
       l.lot_code AS PARTI, l.lot_no AS LOT, l.unit_price AS "BIRIM FIYAT", l.unit_price * l.vat_rate / 100.0 AS VERGI,
       o.series AS "SIPARIS SERI", o.order_no AS "SIPARIS NO"
FROM orders o
JOIN order_lines l ON l.order_id = o.id
JOIN stock_items i ON i.item_code = l.item_code
WHERE o.order_type = @TIP AND o.kind = @CINS AND o.series = CAST(@SERI AS TEXT) AND o.order_no = @NO
  AND l.qty > l.delivered_qty
ORDER BY l.line_no;
