-- stand-in of stored procedure sp_EB_VeritabaniSec: finds the database record by its code @KOD (db name without
-- "MikroDB_V15_"); ID goes on to sp_EB_DBYetkiSec as @FIRMANO.
SELECT id AS ID, code AS KOD, db_name AS "DB ADI", firm_no AS "FIRMA NO", year AS YIL
FROM erp_databases
WHERE code = @KOD COLLATE NOCASE;
