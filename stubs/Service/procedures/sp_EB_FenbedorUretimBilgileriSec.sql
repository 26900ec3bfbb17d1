-- stand-in of stored procedure sp_EB_FenbedorUretimBilgileriSec: time / machine / staff records of work order @ISEMRI,
-- with the client table's column names (the client merges them and sends them back with UretimBilgileriKaydet).
SELECT p.work_order_code AS "@ISEMRI", p.start_time AS "@BASTARIH", p.end_time AS "@BITTARIH", p.machine_code AS "@MAKINE",
       IFNULL(m.name, '') AS MAKINEADI, p.staff_code AS "@PERSONEL", IFNULL(e.name, '') AS PERSONELADI, p.user_no AS "@USERNO"
FROM production_info p
LEFT JOIN machines m ON m.code = p.machine_code
LEFT JOIN employees e ON e.code = p.staff_code
WHERE p.work_order_code = @ISEMRI
ORDER BY p.start_time, p.id;
