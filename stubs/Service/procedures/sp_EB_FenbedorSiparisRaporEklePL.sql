-- Stand-in of the FENBEDOR_WS stored procedure sp_EB_FenbedorSiparisRaporEklePL: as sp_EB_FenbedorSiparisRaporEkle,
-- with the batch @PARTI and lot @LOT of the item (lot-tracked picking screens).
INSERT INTO order_scan_log (order_barcode, order_series, order_no, item_code, lot_code, lot_no, qty, item_barcode, message,
                            action, user_no, scan_mode)
VALUES (IFNULL(@BARKOD, ''), IFNULL(@EVRAKSERI, ''), IFNULL(@EVRAKNO, 0), IFNULL(@STOKKODU, ''), IFNULL(@PARTI, ''),
        IFNULL(@LOT, 0), IFNULL(@MIKTAR, 0), IFNULL(@STOKBARKOD, ''), IFNULL(@ACIKLAMA, ''), IFNULL(@EKLECIKAR, ''),
        IFNULL(@USERNO, 0), IFNULL(@SIPOKUTMA, 0));
SELECT 0 AS SONUC, last_insert_rowid() AS ID;
