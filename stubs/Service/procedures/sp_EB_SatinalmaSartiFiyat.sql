-- stand-in of stored procedure sp_EB_SatinalmaSartiFiyat: agreed purchase price of item @STOKKODU from supplier @CARIKODU
-- valid at @TARIH for depot @DEPO (a depot-specific agreement wins over depot 0 = any). No row = no agreement.
SELECT price AS FIYAT, start_date AS "BASLANGIC TARIHI", end_date AS "BITIS TARIHI"
FROM purchase_prices
WHERE account_code = @CARIKODU
  AND item_code = @STOKKODU
  AND (depot_no = 0 OR depot_no = @DEPO)
  AND datetime(IFNULL(@TARIH, datetime('now', 'localtime'))) BETWEEN datetime(start_date) AND datetime(end_date)
ORDER BY depot_no DESC, start_date DESC
LIMIT 1;
