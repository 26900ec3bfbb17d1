-- stand-in of stored procedure sp_EB_UrunBozmaUretimGetir_1: the parts that breaking down @MIKTAR of product @STOKKODU,
-- lot @PARTI gives back: the materials of its latest production slip of that lot (recipe production, or approved)
-- scaled from the slip's quantity to @MIKTAR. URUNMIKTAR = the slip's quantity less what breakdown slips already
-- took of that lot. No row = no production of that product and lot.
WITH s AS (
    SELECT id, qty, depot_no FROM production_slips
    WHERE item_code = CAST(@STOKKODU AS TEXT) AND lot_code = IFNULL(CAST(@PARTI AS TEXT), '') AND (approval = 0 OR status = 1)
    ORDER BY slip_date DESC, id DESC
    LIMIT 1
)
SELECT m.line_no AS "SATIR NO", m.barcode AS BARKOD, m.item_code AS "STOK KODU", i.name AS "STOK ADI",
       m.lot_code AS "PARTI KODU", m.lot_no AS "LOT NO", i.unit1 AS BIRIM,
       CAST(m.qty * @MIKTAR / s.qty AS DOUBLE) AS MIKTAR, s.depot_no AS DEPO, k.val AS CINS, i.acc_account AS MUHHESAP,
       CAST(s.qty - IFNULL((SELECT SUM(b.qty) FROM breakdown_lines b WHERE b.line_no = 0 AND b.item_code = CAST(@STOKKODU AS TEXT)
                            AND b.lot_code = IFNULL(CAST(@PARTI AS TEXT), '')), 0) AS DOUBLE) AS URUNMIKTAR
FROM s
JOIN production_materials m ON m.slip_id = s.id
JOIN stock_items i ON i.item_code = m.item_code
JOIN byte_values k ON k.v = i.kind
ORDER BY m.line_no;
