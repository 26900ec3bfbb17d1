-- stand-in of stored procedure sp_DepoSecIsimden (FENBEDOR name of sp_EB_DepoSecIsimden): depots whose name contains
-- @DEPO ("" = all depots), by depot number.
SELECT record_no AS "KAYIT NO", depot_no AS "DEPO NO", name AS "DEPO ADI"
FROM depots
WHERE IFNULL(@DEPO, '') = '' OR name LIKE '%' || @DEPO || '%'
ORDER BY depot_no;
