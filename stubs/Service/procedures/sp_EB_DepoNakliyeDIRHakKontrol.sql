-- stand-in of stored procedure sp_EB_DepoNakliyeDIRHakKontrol: the target depots ("," list) depot @DEPO of firm @FIRMA may
-- ship DIR goods of kind @TUR to ('MLZ' DIR material, 'URN' product containing DIR material). No row = no right.
SELECT target_depots AS DEPOLAR
FROM transfer_dir_rights
WHERE db = CAST(@FIRMA AS TEXT) COLLATE NOCASE AND depot_no = @DEPO AND kind = CAST(@TUR AS TEXT);
