-- stand-in of stored procedure sp_EB_SiparistenIrsaliyeKontrol_2: what has been delivered from order @SIPSERI/@SIPNO of type
-- @SIPTIP and kind @SIPCINS (lines with a delivered quantity, and waybill lines picked for it); no row = nothing delivered.
SELECT o.series AS "SIPARIS SERI", o.order_no AS "SIPARIS NO", l.item_code AS "STOK KODU", l.delivered_qty AS MIKTAR
FROM orders o
JOIN order_lines l ON l.order_id = o.id
WHERE o.order_type = @SIPTIP AND o.kind = @SIPCINS AND o.series = CAST(@SIPSERI AS TEXT) AND o.order_no = @SIPNO
  AND l.delivered_qty > 0
UNION ALL
SELECT o.series, o.order_no, w.item_code, w.qty
FROM orders o
JOIN waybill_lines w ON w.order_id = o.id
WHERE o.order_type = @SIPTIP AND o.kind = @SIPCINS AND o.series = CAST(@SIPSERI AS TEXT) AND o.order_no = @SIPNO;
