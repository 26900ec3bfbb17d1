-- Stand-in of the FENBEDOR_WS stored procedure sp_EB_CekiListesiSil: deletes line @SATIRNO (-1 = every line) of the type-@TIP
-- packing list of order @EVRAKSERI / @EVRAKNO. Answers the number of lines deleted, or -1 when there was none.
DELETE FROM packing_list_lines
WHERE order_series = CAST(@EVRAKSERI AS TEXT) AND order_no = CAST(@EVRAKNO AS INT) AND list_type = CAST(@TIP AS INT)
  AND (CAST(@SATIRNO AS INT) = -1 OR line_no = CAST(@SATIRNO AS INT));
SELECT CASE WHEN changes() > 0 THEN changes() ELSE -1 END AS SONUC;
