-- stand-in of stored procedure sp_EB_CihazZimmetSec: who the handheld with MAC address @MAC is assigned to (no row = nobody).
SELECT person AS ZIMMETKISI, mac AS MAC
FROM device_assignments
WHERE mac = CAST(@MAC AS TEXT);
