-- Stand-in of the FENBEDOR_WS stored procedure sp_EB_ModulaSil: removes the match of order @SIPARIS with box @KUTU of
-- Modula station @ISTASYON. Answers (0, 'OK'), or (1, message) when there is no such match.
DELETE FROM modula_matches
WHERE station = CAST(@ISTASYON AS TEXT) AND box = CAST(@KUTU AS TEXT) AND order_barcode = CAST(@SIPARIS AS TEXT);
SELECT CASE WHEN changes() > 0 THEN 0 ELSE 1 END AS SONUC,
       CASE WHEN changes() > 0 THEN 'OK' ELSE 'Eşleme bulunamadı!' END AS MESAJ;
