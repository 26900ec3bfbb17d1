-- Stand-in of the FENBEDOR_WS stored procedure sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan: the customer order header(s) with order barcode @BARKOD
-- (status, waybill status, customers, depot, currency and the record numbers the waybill operations echo back).
SELECT o.series AS EVRAKSERI, o.order_no AS EVRAKNO, o.order_type AS TIP, o.kind AS CINS, o.status AS DURUM,
       o.delivery_status AS IRSALIYEDURUM, o.export_code AS EXIMKODU, o.sales_type AS SATISTIPI,
       o.order_date AS TARIH, o.delivery_date AS TESLIMTARIHI,
       o.real_account_code AS ASILMUSKODU, IFNULL(ra.name, '') AS ASILMUSADI,
       o.account_code AS FATMUSKODU, IFNULL(fa.name, '') AS FATMUSADI,
       o.currency_no AS DOVIZCINSI, o.depot_no AS DEPO, b.val AS DIR, 'I' || o.series AS IRSSERI,
       o.salesman_code AS SATICIKODU, o.price_list_no AS FIYATLISTENO, o.id AS RECNO,
       o.revision_id AS REVIZYONID, o.update_count AS GUNCELLEMESAYISI
FROM orders o
LEFT JOIN accounts ra ON ra.code = o.real_account_code
LEFT JOIN accounts fa ON fa.code = o.account_code
JOIN bool_values b ON b.v = (SELECT COUNT(*) FROM dir_accounts d WHERE d.account_code = o.account_code)
WHERE o.order_type = 0 AND o.barcode = @BARKOD
ORDER BY o.id;
