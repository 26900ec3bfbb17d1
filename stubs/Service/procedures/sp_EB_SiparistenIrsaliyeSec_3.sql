-- Stand-in of the FENBEDOR_WS stored procedure sp_EB_SiparistenIrsaliyeSec_3: the header of delivery note
-- @IRSSERI / @IRSNO of kind @IRSCINS being prepared from an order (no row = not begun yet).
SELECT w.series AS EVRAKSERI, w.doc_no AS EVRAKNO, w.account_code AS CARIKODU, IFNULL(a.name, '') AS CARIADI,
       w.currency_no AS DOVIZCINSI, w.doc_date AS TARIH, w.source_depot AS DEPO,
       w.doc_kind AS TIP, w.kind AS CINS, w.normal_return AS NORMALIADE, w.doc_type AS EVRAKTIP
FROM waybill_lines w
LEFT JOIN accounts a ON a.code = w.account_code
WHERE w.series = @IRSSERI AND w.doc_no = @IRSNO AND w.kind = @IRSCINS AND w.doc_kind = 1
ORDER BY w.id
LIMIT 1;
