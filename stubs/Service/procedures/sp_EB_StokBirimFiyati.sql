-- stand-in of stored procedure sp_EB_StokBirimFiyati: unit cost of item @STOKKODU at date @TARIH = weighted average price of
-- its priced incoming movements up to that date, or the item's unit_cost when it has none. No row for an unknown item.
SELECT IFNULL((SELECT SUM(m.qty_in * m.unit_price) / SUM(m.qty_in)
               FROM stock_movements m
               WHERE m.item_code = s.item_code AND m.qty_in > 0 AND m.unit_price > 0
                 AND datetime(m.move_date) <= datetime(IFNULL(@TARIH, '9999-12-31'))), s.unit_cost) AS "BIRIM FIYAT",
       s.item_code AS "STOK KODU"
FROM stock_items s
WHERE s.item_code = @STOKKODU;
