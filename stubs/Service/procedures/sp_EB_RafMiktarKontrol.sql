-- stand-in of stored procedure sp_EB_RafMiktarKontrol: what shelf @RAF holds (in any depot), per item and batch/lot, summed
-- from the stock ledger (quantities in the item's first unit). No row = empty or unknown shelf.
SELECT d.name AS DEPO, i.item_code AS "STOK KODU", i.name AS "STOK ADI", m.lot_code AS PARTI, m.lot_no AS LOT,
       CAST(SUM(m.qty_in - m.qty_out) AS DOUBLE) AS MIKTAR, i.unit1 AS BIRIM
FROM stock_movements m
JOIN stock_items i ON i.item_code = m.item_code
JOIN depots d ON d.depot_no = m.depot_no
WHERE m.shelf_code = CAST(@RAF AS TEXT) AND m.shelf_code <> ''
GROUP BY m.depot_no, m.item_code, m.lot_code, m.lot_no
HAVING SUM(m.qty_in - m.qty_out) <> 0
ORDER BY m.depot_no, m.item_code, m.lot_code;
