-- stand-in of stored procedure sp_EB_GenelParamSec_1: general parameters of firm @DB (EBI.ini Firm, e.g. FENBEDOR):
-- mail lists, date limit, default/transit depots, request and transfer series, shelf tracking.
SELECT mail_from AS "MAIL FROM",
       mail_from_out AS "MAIL FROM OUT",
       production_mail AS "URETIM MAIL",
       depot_mail AS "DEPO MAIL",
       transfer_reason AS "DEPO SEVK NEDEN",
       transfer_reason_mail AS "DEPO SEVK NEDEN MAIL",
       order_vehicle_status AS "SIPARIS ARAC DURUM",
       order_officer_mail AS "SIPARIS YETKILI MAIL",
       production_follow_depot AS URTSURETAKPDEPO,
       order_invoice_mail AS "SIPARIS FATURA MAIL",
       date_limit AS "TARIH LIMIT",
       production_can_delete AS "URETIM SILEBILIR",
       order_default_depot AS "SIPARIS DEFAULT DEPO",
       order_fulfilled_depot AS "SIPARIS KARSILANAN DEPO",
       1 + order_fill_percent / 100.0 AS SIPKARYUZDE,   -- percent over the order a receipt may take, as the factor the client multiplies by
       production_scrap_consume AS URTFIRESARF,
       transit_depot AS NAKLIYEDEPO,
       request_series AS TALEPSERI,
       transfer_series AS DEPOSEVKSERI,
       shelf_tracking AS RAFTAKIBI
FROM general_params
WHERE db = CAST(@DB AS TEXT) COLLATE NOCASE;
