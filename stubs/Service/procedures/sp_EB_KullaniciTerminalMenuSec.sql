-- stand-in of stored procedure sp_EB_KullaniciTerminalMenuSec: the terminal menu rows of user @USERNO in display order
-- (@TIP 0; @RECNO 0 = all rows, otherwise the row with that sort order). MENUSIRA 0 = group header.
SELECT code AS ACIKLAMA, caption AS MENUADI, menu_order AS MENUSIRA, sort_order AS RECNO
FROM terminal_menu
WHERE user_no = @USERNO
  AND (IFNULL(@RECNO, 0) = 0 OR sort_order = @RECNO)
ORDER BY sort_order;
