-- stand-in of stored procedure sp_EB_UrunReceteGetirRenkBedenCinseGore: recipe of product @URUN, kind @CINS (combo index),
-- colour @RENK and size @BEDEN (SIRA of sp_EB_StokRenkleriGetir / sp_EB_StokBedenleriGetir; 0 = none) times @MIKTAR: one line
-- per material, each lot-tracked material on the first lot (by lot no) whose stock in the recipe's exit depot covers the
-- need. No row when the product has no such recipe.
WITH plan AS (
    SELECT r.line_no, r.material_code AS item, r.qty * CAST(@MIKTAR AS DOUBLE) AS need, r.exit_depot_no AS depot
    FROM recipes r
    WHERE r.product_code = @URUN AND r.kind = @CINS
      AND r.color = IFNULL((SELECT c.name FROM item_colors c WHERE c.item_code = @URUN AND c.seq = @RENK), '')
      AND r.size = IFNULL((SELECT z.name FROM item_sizes z WHERE z.item_code = @URUN AND z.seq = @BEDEN), '')
),
pick AS (
    SELECT p.*, (SELECT l.lot_no FROM lots l JOIN stock_items li ON li.item_code = l.item_code AND li.detail_tracking = 2
                 WHERE l.item_code = p.item
                   AND (SELECT IFNULL(SUM(m.qty_in - m.qty_out), 0) FROM stock_movements m WHERE m.item_code = l.item_code
                        AND m.depot_no = p.depot AND m.lot_code = l.lot_code AND m.lot_no = l.lot_no) >= p.need
                 ORDER BY l.lot_no LIMIT 1) AS lot_no
    FROM plan p
)
SELECT k.line_no AS "SATIR NO", IFNULL((SELECT MIN(b.barcode) FROM barcodes b WHERE b.item_code = k.item AND b.unit_index = 1), '') AS BARKOD,
       k.item AS "STOK KODU", i.name AS "STOK ADI",
       IFNULL((SELECT l.lot_code FROM lots l WHERE l.item_code = k.item AND l.lot_no = k.lot_no), '') AS "PARTI KODU",
       IFNULL(k.lot_no, 0) AS "LOT NO", i.unit1 AS BIRIM, 0.0 AS KAYITLIMIKTAR, k.need AS MIKTAR,
       k.depot AS "CIKIS DEPO", k.depot AS "KAYITLI CIKIS DEPO", IFNULL(d.name, '') AS "CIKIS DEPO ADI",
       i.acc_account AS MUHHESAP, i.article AS ARTIKEL
FROM pick k
JOIN stock_items i ON i.item_code = k.item
LEFT JOIN depots d ON d.depot_no = k.depot
ORDER BY k.line_no;
