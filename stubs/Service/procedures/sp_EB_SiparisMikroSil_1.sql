-- stand-in of stored procedure sp_EB_SiparisMikroSil_1: deletes order @SERI/@NO of type @TIP and kind @CINS with its lines
-- unless goods were delivered on it; answers 0 deleted, -1 not (no such order, or delivered).
WITH o AS (SELECT id FROM orders WHERE order_type = @TIP AND kind = @CINS AND series = CAST(@SERI AS TEXT) AND order_no = @NO)
SELECT CASE WHEN EXISTS (SELECT 1 FROM o)
             AND NOT EXISTS (SELECT 1 FROM order_lines l JOIN o ON o.id = l.order_id WHERE l.delivered_qty > 0)
            THEN 0 ELSE -1 END AS SONUC;
DELETE FROM order_lines
WHERE order_id IN (SELECT id FROM orders WHERE order_type = @TIP AND kind = @CINS AND series = CAST(@SERI AS TEXT)
                                           AND order_no = @NO)
  AND NOT EXISTS (SELECT 1 FROM order_lines d WHERE d.order_id = order_lines.order_id AND d.delivered_qty > 0);
DELETE FROM orders
WHERE order_type = @TIP AND kind = @CINS AND series = CAST(@SERI AS TEXT) AND order_no = @NO
  AND NOT EXISTS (SELECT 1 FROM order_lines l WHERE l.order_id = orders.id);
