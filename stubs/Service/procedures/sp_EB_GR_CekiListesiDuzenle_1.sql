-- Stand-in of the FENBEDOR_WS stored procedure sp_EB_GR_CekiListesiDuzenle_1: joins every packing list of order
-- @EVRAKSERI / @EVRAKNO into one box numbering: the lists follow each other by type (Koli, Paket, Stand/Tester, Roxanne),
-- the first from box 1, each keeping its own span of boxes. Answers 0, or -2 when the order has no packing list.
DROP TABLE IF EXISTS temp.ceki_tip;
CREATE TEMP TABLE ceki_tip (list_type INT, first_box INT, last_box INT, shift INT);
INSERT INTO ceki_tip (list_type, first_box, last_box)
SELECT list_type, MIN(first_box), MAX(last_box) FROM packing_list_lines
WHERE order_series = CAST(@EVRAKSERI AS TEXT) AND order_no = CAST(@EVRAKNO AS INT)
GROUP BY list_type;
UPDATE ceki_tip SET shift = 1 - first_box
    + IFNULL((SELECT SUM(t.last_box - t.first_box + 1) FROM ceki_tip t WHERE t.list_type < ceki_tip.list_type), 0);
UPDATE packing_list_lines
SET first_box = first_box + (SELECT shift FROM ceki_tip t WHERE t.list_type = packing_list_lines.list_type),
    last_box = last_box + (SELECT shift FROM ceki_tip t WHERE t.list_type = packing_list_lines.list_type)
WHERE order_series = CAST(@EVRAKSERI AS TEXT) AND order_no = CAST(@EVRAKNO AS INT);
SELECT CASE WHEN EXISTS (SELECT 1 FROM ceki_tip) THEN 0 ELSE -2 END AS SONUC;
