-- stand-in of stored procedure sp_EB_KullaniciSec: user by number @NO (when not 0) or else by name @ADI;
-- answers the stored password hash SIFRE (= mod_Genel.Sifrele(password)), NO and UZUNADI.
SELECT user_no AS NO, name AS ADI, long_name AS UZUNADI, password_hash AS SIFRE, email AS EMAIL
FROM users
WHERE passive = 0
  AND ((IFNULL(@NO, 0) <> 0 AND user_no = @NO)
    OR (IFNULL(@NO, 0) = 0 AND name = CAST(@ADI AS TEXT)));
