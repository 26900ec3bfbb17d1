-- stand-in of stored procedure sp_EB_UretimIptal: cancels the recipe production of work order @ISEMRI: deletes its slip's
-- stock moves, materials and the slip (the work order stays and can be produced again). Answers 0 = cancelled,
-- 1 = the work order has no such production.
DELETE FROM stock_movements
WHERE doc_type = 5 AND EXISTS (SELECT 1 FROM production_slips s WHERE s.work_order_code = @ISEMRI AND s.approval = 0
                               AND s.series = stock_movements.doc_series AND s.slip_no = stock_movements.doc_no);
DELETE FROM production_materials
WHERE slip_id IN (SELECT id FROM production_slips WHERE work_order_code = @ISEMRI AND approval = 0);
DELETE FROM production_slips WHERE work_order_code = @ISEMRI AND approval = 0;
SELECT CASE WHEN changes() > 0 THEN 0 ELSE 1 END AS SONUC;
