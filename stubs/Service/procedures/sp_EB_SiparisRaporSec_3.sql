-- stand-in of stored procedure sp_EB_SiparisRaporSec_3: report lines of order @SERI/@NO of type @TIP and kind @CINS for the
-- order mail: header (SERI, NO, TARIH, MUSTERI, ACIKLAMA) on every line, lines grouped by main group (ALTGRUP) and sub group
-- (GRUPADI) names; MIKTAR in the base unit (BIRIM).
SELECT o.series AS SERI, o.order_no AS NO, o.order_date AS TARIH, a.name AS MUSTERI, o.note AS ACIKLAMA,
       IFNULL(mg.name, i.main_group) AS ALTGRUP, IFNULL(sg.name, '') AS GRUPADI,
       l.item_code AS STOKKODU, CASE WHEN i.short_name <> '' THEN i.short_name ELSE i.name END AS KISAADI,
       l.qty AS MIKTAR, i.unit1 AS BIRIM, l.lot_code AS "PARTI KODU"
FROM orders o
JOIN accounts a ON a.code = o.account_code
JOIN order_lines l ON l.order_id = o.id
JOIN stock_items i ON i.item_code = l.item_code
LEFT JOIN stock_groups mg ON mg.main_group = i.main_group AND mg.sub_group = ''
LEFT JOIN stock_groups sg ON sg.main_group = i.main_group AND sg.sub_group = i.sub_group AND i.sub_group <> ''
WHERE o.order_type = @TIP AND o.kind = @CINS AND o.series = CAST(@SERI AS TEXT) AND o.order_no = @NO
ORDER BY 6, 7, l.item_code;
