-- stand-in of stored procedure sp_EB_FenbedorPlcAktifMakineSec: the active filling-line PLCs (@KODU -1 = all, else that
-- machine) with the address the server writes to (IP).
SELECT code AS KODU, name AS ADI, ip AS IP
FROM plc_machines
WHERE kind = 'DOLUM' AND active = 1 AND (IFNULL(@KODU, -1) = -1 OR code = @KODU)
ORDER BY code;
