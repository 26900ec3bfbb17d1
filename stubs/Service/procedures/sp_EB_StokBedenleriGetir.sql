-- stand-in of stored procedure sp_EB_StokBedenleriGetir: sizes of item @STOKKODU (combo: BEDEN shown, SIRA sent as @BEDEN).
SELECT seq AS SIRA, name AS BEDEN FROM item_sizes WHERE item_code = @STOKKODU ORDER BY seq;
