-- stand-in of stored procedure sp_EB_UretimeSevkSecOnayli: materials of approval-based production work order @ISEMRI: those of
-- its slip sent for approval (DURUM = its status) or, before the first send, its recipe (kind of the work order) times
-- the work-order quantity, each lot-tracked material on the first lot (by lot no) whose stock in the exit depot covers
-- the need (DURUM -1: nothing sent, no status; the client reads DURUM as a number, so not NULL).
WITH plan AS (
    SELECT r.line_no, r.material_code AS item, r.qty * w.qty AS need,
           CASE WHEN r.exit_depot_no > 0 THEN r.exit_depot_no ELSE w.exit_depot_no END AS depot
    FROM work_orders w
    JOIN recipes r ON r.product_code = w.item_code AND r.kind = w.kind AND r.color = '' AND r.size = ''
    WHERE w.code = @ISEMRI AND NOT EXISTS (SELECT 1 FROM production_slips s WHERE s.work_order_code = w.code)
),
pick AS (
    SELECT p.*, (SELECT l.lot_no FROM lots l JOIN stock_items li ON li.item_code = l.item_code AND li.detail_tracking = 2
                 WHERE l.item_code = p.item
                   AND (SELECT IFNULL(SUM(m.qty_in - m.qty_out), 0) FROM stock_movements m WHERE m.item_code = l.item_code
                        AND m.depot_no = p.depot AND m.lot_code = l.lot_code AND m.lot_no = l.lot_no) >= p.need
                 ORDER BY l.lot_no LIMIT 1) AS lot_no
    FROM plan p
)
SELECT m.line_no AS "SATIR NO", m.barcode AS BARKOD, m.item_code AS "STOK KODU", i.name AS "STOK ADI",
       m.lot_code AS "PARTI KODU", m.lot_no AS "LOT NO", i.unit1 AS BIRIM, m.qty AS KAYITLIMIKTAR, m.qty AS MIKTAR,
       m.exit_depot_no AS "CIKIS DEPO", m.exit_depot_no AS "KAYITLI CIKIS DEPO", IFNULL(d.name, '') AS "CIKIS DEPO ADI",
       i.acc_account AS MUHHESAP, i.article AS ARTIKEL, s.status AS DURUM
FROM production_slips s
JOIN production_materials m ON m.slip_id = s.id
JOIN stock_items i ON i.item_code = m.item_code
LEFT JOIN depots d ON d.depot_no = m.exit_depot_no
WHERE s.work_order_code = @ISEMRI AND s.approval = 1
UNION ALL
SELECT k.line_no, IFNULL((SELECT MIN(b.barcode) FROM barcodes b WHERE b.item_code = k.item AND b.unit_index = 1), ''),
       k.item, i.name, IFNULL((SELECT l.lot_code FROM lots l WHERE l.item_code = k.item AND l.lot_no = k.lot_no), ''),
       IFNULL(k.lot_no, 0), i.unit1, 0.0, k.need, k.depot, k.depot, IFNULL(d.name, ''), i.acc_account, i.article, -1
FROM pick k
JOIN stock_items i ON i.item_code = k.item
LEFT JOIN depots d ON d.depot_no = k.depot
ORDER BY 1;
