-- stand-in of stored procedure sp_EB_StokLotluBarkodSec: every barcode of the batch/lot-tracked items (DETAY TAKIP 2) with
-- its item, for the terminal's offline count (local table STOK).
SELECT b.barcode AS BARKOD, b.item_code AS STOK
FROM barcodes b
JOIN stock_items i ON i.item_code = b.item_code
WHERE i.detail_tracking = 2
ORDER BY b.barcode;
