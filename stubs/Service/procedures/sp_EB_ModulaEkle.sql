-- Stand-in of the FENBEDOR_WS stored procedure sp_EB_ModulaEkle: matches the sales order with barcode @SIPARIS to box @KUTU
-- of Modula station @ISTASYON for user @USERNO. Answers (0, 'OK'), or (1, message) for an unknown, closed or deleted order
-- or a box that already holds an order.
DROP TABLE IF EXISTS temp.modula_sonuc;
CREATE TEMP TABLE modula_sonuc (SONUC INT, MESAJ TEXT);
INSERT INTO modula_sonuc
SELECT 1, CAST(@SIPARIS AS TEXT) || ' barkodlu sipariş bulunamadı!'
WHERE NOT EXISTS (SELECT 1 FROM orders WHERE order_type = 0 AND barcode = CAST(@SIPARIS AS TEXT))
UNION ALL
SELECT 1, 'Sipariş kapanmış veya silinmiş!'
WHERE EXISTS (SELECT 1 FROM orders WHERE order_type = 0 AND barcode = CAST(@SIPARIS AS TEXT) AND status IN (2, 10))
UNION ALL
SELECT 1, station || ' istasyonu ' || box || ' kutusunda ' || order_barcode || ' siparişi var!'
FROM modula_matches WHERE station = CAST(@ISTASYON AS TEXT) AND box = CAST(@KUTU AS TEXT);
INSERT INTO modula_matches (station, box, order_barcode, user_no)
SELECT CAST(@ISTASYON AS TEXT), CAST(@KUTU AS TEXT), CAST(@SIPARIS AS TEXT), IFNULL(@USERNO, 0)
WHERE NOT EXISTS (SELECT 1 FROM modula_sonuc);
SELECT SONUC, MESAJ FROM (SELECT SONUC, MESAJ, 0 AS k FROM modula_sonuc UNION ALL SELECT 0, 'OK', 1) ORDER BY k LIMIT 1;
