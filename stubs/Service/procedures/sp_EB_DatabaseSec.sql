-- stand-in of stored procedure sp_EB_DatabaseSec: finds the ERP database @DB (e.g. MikroDB_V15_FENBEDOR); no row = not found.
SELECT id AS ID, db_name AS "DB ADI", code AS KOD, firm_no AS "FIRMA NO", year AS YIL
FROM erp_databases
WHERE db_name = @DB COLLATE NOCASE;
