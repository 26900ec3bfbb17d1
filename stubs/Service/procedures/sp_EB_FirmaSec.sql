-- stand-in of stored procedure sp_EB_FirmaSec: firm by its number @KOD; answers its name (FIRMA ADI).
SELECT firm_no AS "FIRMA NO", name AS "FIRMA ADI"
FROM firms
WHERE firm_no = @KOD;
