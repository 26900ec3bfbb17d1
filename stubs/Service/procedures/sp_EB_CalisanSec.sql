-- stand-in of stored procedure sp_EB_CalisanSec: employees of group @GRUP (combo: ADI shown, KODU value).
SELECT code AS KODU, name AS ADI FROM employees WHERE grp = @GRUP ORDER BY name;
