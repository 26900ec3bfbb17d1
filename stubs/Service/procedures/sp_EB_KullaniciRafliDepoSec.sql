-- stand-in of stored procedure sp_EB_KullaniciRafliDepoSec: depots with shelves (shelf tracking) among the depots user @KULNO
-- works from (user_params KAYNAK DEPO list), by depot number.
SELECT d.depot_no AS "DEPO NO", d.name AS "DEPO ADI", d.record_no AS "KAYIT NO"
FROM depots d
JOIN user_params p ON p.user_no = @KULNO
WHERE EXISTS (SELECT 1 FROM shelves r WHERE r.depot_no = d.depot_no)
  AND ',' || REPLACE(p.source_depots, ' ', '') || ',' LIKE '%,' || d.depot_no || ',%'
ORDER BY d.depot_no;
