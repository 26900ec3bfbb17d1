-- stand-in of stored procedure sp_EB_KullaniciHareketleri: logs a login (@ACTION 0) or logout (@ACTION 1) of user @USERNO
-- in user_log; answers 0 (stored) or -1 (unknown user) in the first column.
INSERT INTO user_log (user_no, action, db, year, ip, device, program)
SELECT @USERNO, IFNULL(@ACTION, 0), IFNULL(@DB, ''), IFNULL(@YEAR, 0), IFNULL(@IP, ''), IFNULL(@DEVICE, ''), IFNULL(@PROGRAM, '')
WHERE EXISTS (SELECT 1 FROM users WHERE user_no = @USERNO);
SELECT CASE WHEN changes() = 1 THEN 0 ELSE -1 END AS SONUC,
       CASE WHEN changes() = 1 THEN last_insert_rowid() ELSE 0 END AS ID;
