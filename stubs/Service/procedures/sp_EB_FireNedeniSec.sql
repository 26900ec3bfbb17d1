-- stand-in of stored procedure sp_EB_FireNedeniSec: the scrap reasons (combo: ADI shown, KODU sent as @NEDEN).
SELECT code AS KODU, name AS ADI FROM scrap_reasons ORDER BY code;
