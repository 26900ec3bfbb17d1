-- stand-in of stored procedure sp_EB_DepoOnayParamSecDB: depot approval / auto-transfer parameters of firm @DB for depot
-- @DEPONO (0 = every depot), source side when @KAYNAKMI is true, else target side.
SELECT p.depot_no AS DEPONO, d.name AS DEPOADI, p.mail AS MAIL, p.printer AS YAZICI,
       p.counterpart_depots AS KARSIDEPOLARI, p.auto_transfer_depots AS OTOSEVKDEPOLARI
FROM depot_approval_params p
JOIN depots d ON d.depot_no = p.depot_no
WHERE p.db = CAST(@DB AS TEXT) COLLATE NOCASE
  AND p.is_source = CASE WHEN @KAYNAKMI IN (1, '1', 'True', 'true', 'TRUE') THEN 1 ELSE 0 END
  AND (IFNULL(@DEPONO, 0) = 0 OR p.depot_no = @DEPONO)
ORDER BY p.depot_no;
