-- stand-in of stored procedure sp_EB_StokHarMikroEkle_1: posts one goods-receipt line (one STOKHAR row of the client:
-- @SERI/@EVRAKNO of kind @TIP/@CINS/@NORMALIADE/@EVRAKTIP, @SATIRNO, @STOKKODU, @PARTI/@LOT, @MIKTAR in the base unit,
-- @TUTAR, @VERGI, @SIPRECNO = order line or 0) into depot @HEDEFDEPO: the note header (made by its first line, updated by
-- the others), the line, and the stock movement into the depot. Answers 0 and the note number.
INSERT OR IGNORE INTO goods_receipts (doc_kind, kind, normal_return, doc_type, series, doc_no, doc_date, account_code,
    depot_no, currency_no, payment, user_no)
VALUES (@TIP, @CINS, @NORMALIADE, @EVRAKTIP, @SERI, @EVRAKNO, @HARTARIH, @CARIKODU, @HEDEFDEPO, @DVZCINSI, @ODEME, @USERNO);
UPDATE goods_receipts
SET doc_date = @HARTARIH, account_code = @CARIKODU, depot_no = @HEDEFDEPO, currency_no = @DVZCINSI, payment = @ODEME,
    user_no = @USERNO
WHERE doc_kind = @TIP AND kind = @CINS AND normal_return = @NORMALIADE AND doc_type = @EVRAKTIP
  AND series = CAST(@SERI AS TEXT) AND doc_no = @EVRAKNO;
INSERT INTO goods_receipt_lines (receipt_id, line_no, item_code, barcode, lot_code, lot_no, qty, unit_price, vat_unit,
    order_line_id, order_qty)
SELECT g.id, @SATIRNO, @STOKKODU,
       IFNULL((SELECT b.barcode FROM barcodes b WHERE b.item_code = @STOKKODU ORDER BY b.unit_index, b.barcode LIMIT 1), ''),
       IFNULL(@PARTI, ''), IFNULL(@LOT, 0), @MIKTAR,
       CASE WHEN @MIKTAR <> 0 THEN IFNULL(@TUTAR, 0) / @MIKTAR ELSE 0 END,
       CASE WHEN @MIKTAR <> 0 THEN IFNULL(@VERGI, 0) / @MIKTAR ELSE 0 END,
       IFNULL(@SIPRECNO, 0), IFNULL((SELECT ol.qty FROM order_lines ol WHERE ol.id = @SIPRECNO), 0)
FROM goods_receipts g
WHERE g.doc_kind = @TIP AND g.kind = @CINS AND g.normal_return = @NORMALIADE AND g.doc_type = @EVRAKTIP
  AND g.series = CAST(@SERI AS TEXT) AND g.doc_no = @EVRAKNO;
INSERT INTO stock_movements (move_date, item_code, depot_no, lot_code, lot_no, qty_in, unit_price, doc_type, doc_series,
    doc_no, line_no, account_code, user_no, note)
VALUES (@HARTARIH, @STOKKODU, @HEDEFDEPO, IFNULL(@PARTI, ''), IFNULL(@LOT, 0), @MIKTAR,
        CASE WHEN @MIKTAR <> 0 THEN IFNULL(@TUTAR, 0) / @MIKTAR ELSE 0 END, 6, @SERI, @EVRAKNO, @SATIRNO, @CARIKODU,
        @USERNO, 'MAL KABUL');
SELECT 0 AS SONUC, @EVRAKNO AS "EVRAK NO";
