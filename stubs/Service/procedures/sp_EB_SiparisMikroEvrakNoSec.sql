-- stand-in of stored procedure sp_EB_SiparisMikroEvrakNoSec: the next free order number in series @SERI of order type @TIP
-- (0 customer, 1 supplier order).
SELECT IFNULL(MAX(order_no), 0) + 1 AS "EVRAK NO"
FROM orders
WHERE order_type = @TIP AND series = CAST(@SERI AS TEXT);
