-- stand-in of stored procedure sp_EB_DepoParametreSec: the printers request slips of depot @DEPO go to (YAZICI1..3, '' = none).
-- No row = no printers set up for that depot.
SELECT printer1 AS YAZICI1, printer2 AS YAZICI2, printer3 AS YAZICI3
FROM depot_printers
WHERE depot_no = @DEPO;
