-- stand-in of stored procedure sp_EB_StokBirimleri: the four unit names of item @STOKKODU ("" = unit not defined).
SELECT unit1 AS BIRIM1, unit2 AS BIRIM2, unit3 AS BIRIM3, unit4 AS BIRIM4
FROM stock_items
WHERE item_code = @STOKKODU;
