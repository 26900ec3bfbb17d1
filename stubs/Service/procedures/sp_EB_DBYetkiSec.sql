-- stand-in of stored procedure sp_EB_DBYetkiSec: may the user use database @FIRMANO (erp_databases.id)?
-- The client sends the typed user NAME in @USERNO; a user number is accepted too. No row = no access.
SELECT a.access AS ERISIM, u.user_no AS "KULLANICI NO", a.database_id AS "DB ID"
FROM user_db_access a
JOIN users u ON u.user_no = a.user_no
WHERE (u.name = CAST(@USERNO AS TEXT) OR CAST(u.user_no AS TEXT) = CAST(@USERNO AS TEXT))
  AND a.database_id = @FIRMANO
  AND u.passive = 0;
