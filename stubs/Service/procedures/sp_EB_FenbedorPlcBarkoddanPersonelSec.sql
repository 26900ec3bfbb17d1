-- stand-in of stored procedure sp_EB_FenbedorPlcBarkoddanPersonelSec: the staff member whose badge barcode is @BARKOD.
-- No row = unknown badge.
SELECT code AS KODU, name AS ADI
FROM plc_staff
WHERE barcode = CAST(@BARKOD AS TEXT);
