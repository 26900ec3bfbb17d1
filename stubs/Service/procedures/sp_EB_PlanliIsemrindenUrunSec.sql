-- stand-in of stored procedure sp_EB_PlanliIsemrindenUrunSec: the product of planned work order @ISEMRIKODU with its
-- numbers on the filling-line PLC (URUNKODU, RENKKODU). No row = no such planned order or the product has no PLC numbers.
SELECT w.item_code AS STOKKODU, i.name AS STOKADI, p.product_no AS URUNKODU, p.color_no AS RENKKODU
FROM work_orders w
JOIN stock_items i ON i.item_code = w.item_code
JOIN plc_products p ON p.item_code = w.item_code
WHERE w.code = CAST(@ISEMRIKODU AS TEXT) AND w.planned = 1;
