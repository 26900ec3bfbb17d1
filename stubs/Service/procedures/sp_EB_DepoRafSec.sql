-- stand-in of stored procedure sp_EB_DepoRafSec: shelves of depot @DEPO; with a code @RAFKODU only that shelf.
-- ("" = does the depot have any shelf, i.e. does it track shelves). No row = no such shelf / no shelf tracking.
SELECT depot_no AS DEPO, shelf_code AS RAFKODU, name AS RAFADI
FROM shelves
WHERE depot_no = @DEPO AND (IFNULL(@RAFKODU, '') = '' OR shelf_code = CAST(@RAFKODU AS TEXT))
ORDER BY shelf_code;
