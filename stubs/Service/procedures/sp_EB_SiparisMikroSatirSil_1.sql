-- stand-in of stored procedure sp_EB_SiparisMikroSatirSil_1: deletes line @SATIRNO of order @EVRAKNOSERI/@EVRAKNOSIRA of type
-- @TIP and kind @CINS unless goods were delivered on it (the order goes with its last line); answers 0 deleted, -1 not.
WITH o AS (SELECT id FROM orders WHERE order_type = @TIP AND kind = @CINS AND series = CAST(@EVRAKNOSERI AS TEXT)
                                       AND order_no = @EVRAKNOSIRA)
SELECT CASE WHEN EXISTS (SELECT 1 FROM order_lines l JOIN o ON o.id = l.order_id
                         WHERE l.line_no = @SATIRNO AND l.delivered_qty = 0) THEN 0 ELSE -1 END AS SONUC;
DELETE FROM order_lines
WHERE line_no = @SATIRNO AND delivered_qty = 0
  AND order_id = (SELECT id FROM orders WHERE order_type = @TIP AND kind = @CINS AND series = CAST(@EVRAKNOSERI AS TEXT)
                                          AND order_no = @EVRAKNOSIRA);
DELETE FROM orders
WHERE order_type = @TIP AND kind = @CINS AND series = CAST(@EVRAKNOSERI AS TEXT) AND order_no = @EVRAKNOSIRA
  AND NOT EXISTS (SELECT 1 FROM order_lines l WHERE l.order_id = orders.id);
