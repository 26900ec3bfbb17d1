-- Stand-in of the FENBEDOR_WS stored procedure sp_EB_FenbedorSiparisRaporEkle: adds one entry to the scan log of order
-- barcode @BARKOD (a problem met while picking: item, quantity, scanned barcode, message, action, user, scan mode).
INSERT INTO order_scan_log (order_barcode, order_series, order_no, item_code, qty, item_barcode, message, action, user_no, scan_mode)
VALUES (IFNULL(@BARKOD, ''), IFNULL(@EVRAKSERI, ''), IFNULL(@EVRAKNO, 0), IFNULL(@STOKKODU, ''), IFNULL(@MIKTAR, 0),
        IFNULL(@STOKBARKOD, ''), IFNULL(@ACIKLAMA, ''), IFNULL(@EKLECIKAR, ''), IFNULL(@USERNO, 0), IFNULL(@SIPOKUTMA, 0));
SELECT 0 AS SONUC, last_insert_rowid() AS ID;
