-- stand-in of stored procedure sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan_1: the header of the customer order with order
-- barcode @BARKOD for the vehicle-status screen: series and number, real customer, salesman, record and revision numbers
-- (echoed back by SiparisAracDurumGuncelle). No row = no such order.
SELECT o.series AS EVRAKSERI, o.order_no AS EVRAKNO, o.real_account_code AS ASILMUSTERIKODU,
       IFNULL(a.name, '') AS ASILMUSTERIADI, o.salesman_code AS SATICIKODU, o.id AS RECNO,
       o.revision_id AS REVIZYONID, o.update_count AS GUNCELLEMESAYISI, o.vehicle_status AS ARACDURUM
FROM orders o
LEFT JOIN accounts a ON a.code = o.real_account_code
WHERE o.order_type = 0 AND o.barcode = CAST(@BARKOD AS TEXT)
ORDER BY o.id;
