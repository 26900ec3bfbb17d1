-- stand-in of stored procedure sp_EB_StokRenkleriGetir: colours of item @STOKKODU (combo: RENK shown, SIRA sent as @RENK).
SELECT seq AS SIRA, name AS RENK FROM item_colors WHERE item_code = @STOKKODU ORDER BY seq;
