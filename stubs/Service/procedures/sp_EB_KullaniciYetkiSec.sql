-- stand-in of stored procedure sp_EB_KullaniciYetkiSec: may user @USERNO open the form named @MENUADI (@MENUNO 0 = by name,
-- otherwise the row number of the user's rights)? No row or ytk_FormGorebilir false = no right.
SELECT can_view AS ytk_FormGorebilir, menu_name AS ytk_MenuAdi, user_no AS ytk_KullaniciNo
FROM user_rights
WHERE user_no = @USERNO
  AND ((IFNULL(@MENUNO, 0) = 0 AND menu_name = CAST(@MENUADI AS TEXT))
    OR (IFNULL(@MENUNO, 0) <> 0 AND rowid = @MENUNO));
