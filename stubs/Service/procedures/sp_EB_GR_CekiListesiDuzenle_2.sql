-- Stand-in of the FENBEDOR_WS stored procedure sp_EB_GR_CekiListesiDuzenle_2: joins the package list (TIP 2) of order
-- @EVRAKSERI / @EVRAKNO to its box list (TIP 1): the package lines move over with line numbers after the box list's last
-- line and boxes after its last box. Answers 0, or -2 when the order has neither list.
DROP TABLE IF EXISTS temp.ceki_birlestir;
CREATE TEMP TABLE ceki_birlestir (lines INT, last_line INT, last_box INT, first_paket_box INT);
INSERT INTO ceki_birlestir
SELECT COUNT(*),
       IFNULL(MAX(CASE WHEN list_type = 1 THEN line_no END), 0),
       IFNULL(MAX(CASE WHEN list_type = 1 THEN last_box END), 0),
       IFNULL(MIN(CASE WHEN list_type = 2 THEN first_box END), 1)
FROM packing_list_lines
WHERE order_series = CAST(@EVRAKSERI AS TEXT) AND order_no = CAST(@EVRAKNO AS INT) AND list_type IN (1, 2);
UPDATE packing_list_lines
SET list_type = 1,
    line_no = (SELECT last_line FROM ceki_birlestir) + line_no,
    first_box = first_box + (SELECT last_box + 1 - first_paket_box FROM ceki_birlestir),
    last_box = last_box + (SELECT last_box + 1 - first_paket_box FROM ceki_birlestir)
WHERE order_series = CAST(@EVRAKSERI AS TEXT) AND order_no = CAST(@EVRAKNO AS INT) AND list_type = 2;
SELECT CASE WHEN (SELECT lines FROM ceki_birlestir) > 0 THEN 0 ELSE -2 END AS SONUC;
