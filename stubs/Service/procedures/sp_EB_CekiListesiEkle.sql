-- Stand-in of the FENBEDOR_WS stored procedure sp_EB_CekiListesiEkle: saves line @SATIRNO (0 = a new line, numbered next)
-- of the type-@TIP packing list of open sales order @EVRAKSERI / @EVRAKNO: boxes @KOLIBAS..@KOLISON, invoice code
-- @STOKKODU, quantities, weights, dimensions, box barcode. Answers the line number, or -1 (unknown, closed or deleted
-- order, no code, a type outside 1..4, or an edited line that is not there).
DROP TABLE IF EXISTS temp.ceki_satir;
CREATE TEMP TABLE ceki_satir (satir INT);
INSERT INTO ceki_satir
SELECT CASE WHEN CAST(IFNULL(@SATIRNO, 0) AS INT) > 0 THEN CAST(@SATIRNO AS INT)
            ELSE (SELECT IFNULL(MAX(line_no), 0) + 1 FROM packing_list_lines
                  WHERE order_series = CAST(@EVRAKSERI AS TEXT) AND order_no = CAST(@EVRAKNO AS INT) AND list_type = CAST(@TIP AS INT)) END
WHERE CAST(@TIP AS INT) BETWEEN 1 AND 4 AND IFNULL(@STOKKODU, '') <> ''
  AND EXISTS (SELECT 1 FROM orders WHERE order_type = 0 AND series = CAST(@EVRAKSERI AS TEXT) AND order_no = CAST(@EVRAKNO AS INT)
                                     AND status NOT IN (2, 10))
  AND (CAST(IFNULL(@SATIRNO, 0) AS INT) <= 0
       OR EXISTS (SELECT 1 FROM packing_list_lines WHERE order_series = CAST(@EVRAKSERI AS TEXT) AND order_no = CAST(@EVRAKNO AS INT)
                                                     AND list_type = CAST(@TIP AS INT) AND line_no = CAST(@SATIRNO AS INT)));
INSERT INTO packing_list_lines (order_series, order_no, list_type, line_no, first_box, last_box, invoice_code, qty, per_box,
    box_count, gross, net, width, length, height, box_barcode, weight_entered, user_no)
SELECT CAST(@EVRAKSERI AS TEXT), CAST(@EVRAKNO AS INT), CAST(@TIP AS INT), satir, CAST(@KOLIBAS AS INT), CAST(@KOLISON AS INT),
       CAST(@STOKKODU AS TEXT), IFNULL(@MIKTAR, 0), IFNULL(@HERKOLI, 0), IFNULL(@KACKOLI, 0), IFNULL(@BRUT, 0), IFNULL(@NET, 0),
       IFNULL(@EN, 0), IFNULL(@BOY, 0), IFNULL(@YUKSEKLIK, 0), IFNULL(@KOLIKODU, ''),
       CASE WHEN @AGIRLIKGIR IN (1, '1', 'True', 'true') THEN 1 ELSE 0 END, IFNULL(@USERNO, 0)
FROM ceki_satir WHERE true
ON CONFLICT (order_series, order_no, list_type, line_no) DO UPDATE SET
    first_box = excluded.first_box, last_box = excluded.last_box, invoice_code = excluded.invoice_code, qty = excluded.qty,
    per_box = excluded.per_box, box_count = excluded.box_count, gross = excluded.gross, net = excluded.net,
    width = excluded.width, length = excluded.length, height = excluded.height, box_barcode = excluded.box_barcode,
    weight_entered = excluded.weight_entered, user_no = excluded.user_no;
SELECT IFNULL((SELECT satir FROM ceki_satir), -1) AS SONUC;
