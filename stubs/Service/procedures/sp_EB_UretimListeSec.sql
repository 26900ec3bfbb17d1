-- stand-in of stored procedure sp_EB_UretimListeSec (read by frm_UretimListe): the production slips, newest first.
SELECT s.series AS "EVRAK SERI", s.slip_no AS "EVRAK NO", s.slip_date AS TARIH, s.work_order_code AS ISEMRI,
       s.item_code AS "STOK KODU", s.qty AS MIKTAR
FROM production_slips s
ORDER BY s.slip_date DESC, s.id DESC;
