-- stand-in of stored procedure sp_EB_FenbedorSiparisAracDurumSec: the current vehicle status of customer order
-- @EVRAKSERI/@EVRAKNO (DURUM = AracDurum 0, 14, 15, 16) with who recorded it last and when; KULLANICI 0 = never recorded.
SELECT IFNULL(v.user_no, 0) AS KULLANICI, o.vehicle_status AS DURUM, v.logged_at AS TARIH, IFNULL(v.note, '') AS ACIKLAMA
FROM orders o
LEFT JOIN order_vehicle_log v ON v.id = (SELECT MAX(id) FROM order_vehicle_log WHERE order_id = o.id)
WHERE o.order_type = 0 AND o.series = CAST(@EVRAKSERI AS TEXT) AND o.order_no = @EVRAKNO;
