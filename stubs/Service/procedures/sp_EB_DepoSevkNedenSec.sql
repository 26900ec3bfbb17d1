-- stand-in of stored procedure sp_EB_DepoSevkNedenSec: transfer reasons with code @KOD ("" = all): KODU, ADI and NEDEN
-- (the text a transfer line stores).
SELECT code AS KODU, name AS ADI, name AS NEDEN
FROM transfer_reasons
WHERE IFNULL(@KOD, '') = '' OR code = CAST(@KOD AS TEXT)
ORDER BY code;
