-- stand-in of stored procedure sp_EB_IrsaliyeSec_2: goods-receipt notes of kind @TIP/@CINS/@NORMALIADE/@EVRAKTIP to pick
-- from, in series @SERI ("" = all), of account @CARIKODU ("" = all; @CARICINS 0 = cari), optionally only those holding the
-- item of barcode @BARKOD; newest first, with the note's amount (TUTAR).
SELECT g.series AS SERI, g.doc_no AS "SIRA NO", g.doc_date AS TARIH, g.account_code AS "CARI KODU",
       IFNULL(a.name, '') AS "CARI ADI",
       (SELECT ROUND(IFNULL(SUM(l.qty * l.unit_price), 0.0), 2) FROM goods_receipt_lines l WHERE l.receipt_id = g.id) AS TUTAR,
       g.invoice_no AS "FATURA NO"
FROM goods_receipts g
LEFT JOIN accounts a ON a.code = g.account_code
WHERE g.doc_kind = @TIP AND g.kind = @CINS AND g.normal_return = @NORMALIADE AND g.doc_type = @EVRAKTIP
  AND (IFNULL(@SERI, '') = '' OR g.series = CAST(@SERI AS TEXT))
  AND (IFNULL(@CARIKODU, '') = '' OR g.account_code = CAST(@CARIKODU AS TEXT))
  AND (IFNULL(@BARKOD, '') = ''
       OR EXISTS (SELECT 1 FROM goods_receipt_lines l JOIN barcodes b ON b.item_code = l.item_code
                  WHERE l.receipt_id = g.id AND b.barcode = CAST(@BARKOD AS TEXT)))
ORDER BY g.doc_date DESC, g.series, g.doc_no DESC;
