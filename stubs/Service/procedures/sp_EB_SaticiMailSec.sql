-- stand-in of stored procedure sp_EB_SaticiMailSec: e-mail address of salesman @SATICIKODU.
SELECT email AS EMAIL, name AS ADI, code AS KODU
FROM salesmen
WHERE code = CAST(@SATICIKODU AS TEXT) COLLATE NOCASE;
