-- stand-in of stored procedure sp_EB_FenbedorPlcEnjMakineSecBarkoddan: the active injection machine whose barcode is
-- @BARKOD, with its PLC address (IP) and status address (ADRDURUM). No row = unknown machine.
SELECT code AS KODU, name AS ADI, ip AS IP, status_address AS ADRDURUM
FROM plc_machines
WHERE kind = 'ENJ' AND active = 1 AND barcode = CAST(@BARKOD AS TEXT);
