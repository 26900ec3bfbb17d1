-- stand-in of stored procedure sp_EB_RafSayimEvrakSec: shelf documents (series RAF): counts with @SAYIM 1/true, put-away
-- slips with @SAYIM 0/false; filtered by number @EVRAKNO, depot @DEPO and shelf @RAF (0/"" = any), newest first.
SELECT dp.name AS DEPO, CASE WHEN d.is_count = 1 THEN d.shelf_code
                             ELSE IFNULL((SELECT MIN(l.shelf_code) FROM shelf_doc_lines l WHERE l.doc_id = d.id), '') END AS RAF,
       d.doc_no AS NO, d.doc_date AS TARIH, d.depot_no AS "DEPO NO", d.active AS AKTIFMI, u.name AS KULLANICI
FROM shelf_docs d
JOIN depots dp ON dp.depot_no = d.depot_no
LEFT JOIN users u ON u.user_no = d.created_by
WHERE d.series = 'RAF'
  AND d.is_count = CASE WHEN @SAYIM IN (1, '1', 'True', 'true', 'TRUE') THEN 1 ELSE 0 END
  AND (IFNULL(@EVRAKNO, 0) = 0 OR d.doc_no = @EVRAKNO)
  AND (IFNULL(@DEPO, 0) = 0 OR d.depot_no = @DEPO)
  AND (IFNULL(@RAF, '') = '' OR d.shelf_code = CAST(@RAF AS TEXT)
       OR EXISTS (SELECT 1 FROM shelf_doc_lines l WHERE l.doc_id = d.id AND l.shelf_code = CAST(@RAF AS TEXT)))
ORDER BY d.doc_no DESC;
