-- stand-in of stored procedure sp_EB_DepoSecNodan: depots whose numbers are in the comma-separated list @DEPOLAR
-- (e.g. "1,2,3"; "" = all depots), by depot number.
SELECT depot_no AS "DEPO NO", name AS "DEPO ADI", record_no AS "KAYIT NO"
FROM depots
WHERE REPLACE(IFNULL(@DEPOLAR, ''), ' ', '') = ''
   OR ',' || REPLACE(CAST(@DEPOLAR AS TEXT), ' ', '') || ',' LIKE '%,' || depot_no || ',%'
ORDER BY depot_no;
