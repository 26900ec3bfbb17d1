-- Stand-in of the FENBEDOR_WS stored procedure sp_EB_GR_FaturaPrgSiparistenCekiListesi_Sec: the packing-list lines of
-- sales order @EVRAKNOSERI / @EVRAKNOSIRA of list type @TIP (1 Koli, 2 Paket, 3 Stand/Tester, 4 Roxanne; 0 = every type).
-- KODU is the invoice code packed, ADI its group; weights are totals of the line.
SELECT p.order_series AS EVRAKSERI, p.order_no AS EVRAKNO, p.line_no AS SATIRNO, p.first_box AS KOLIBAS,
       p.last_box AS KOLISON, p.invoice_code AS KODU,
       IFNULL((SELECT s.grp FROM stock_items s WHERE s.invoice_code = p.invoice_code ORDER BY s.item_code LIMIT 1), '') AS ADI,
       p.qty AS MIKTAR, p.per_box AS HERKOLI, p.box_count AS KACKOLI, p.gross AS BRUT, p.net AS NET,
       p.width AS EN, p.length AS BOY, p.height AS YUKSEKLIK, p.list_type AS TIP, p.weight_entered AS AGIRLIKGIR
FROM packing_list_lines p
WHERE p.order_series = CAST(@EVRAKNOSERI AS TEXT) AND p.order_no = CAST(@EVRAKNOSIRA AS INT)
  AND (CAST(@TIP AS INT) = 0 OR p.list_type = CAST(@TIP AS INT))
ORDER BY p.list_type, p.line_no;
