-- stand-in of stored procedure sp_EB_DepoTalepBekleyenSecKulGore: sent request slips not yet fulfilled (FLAG 1, 2) that user
-- @USERNO created or that ask one of the user's depots (user_params KAYNAK DEPO list), newest first.
SELECT s.doc_barcode AS EVRAKNO, u.name AS GONDEREN, ks.name AS "KAYNAK DEPO", hd.name AS "HEDEF DEPO",
       s.doc_date AS TARIH, s.flag AS FLAG
FROM request_slips s
JOIN users u ON u.user_no = s.created_by
JOIN depots ks ON ks.depot_no = s.source_depot
JOIN depots hd ON hd.depot_no = s.target_depot
WHERE s.flag IN (1, 2)
  AND (s.created_by = @USERNO
       OR ',' || REPLACE(IFNULL((SELECT source_depots FROM user_params WHERE user_no = @USERNO), ''), ' ', '') || ','
          LIKE '%,' || s.source_depot || ',%')
ORDER BY s.doc_date DESC, s.doc_no DESC;
