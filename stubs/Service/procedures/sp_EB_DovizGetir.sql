-- stand-in of stored procedure sp_EB_DovizGetir: the currency numbered @DNO (symbol and name); no row when there is none.
SELECT symbol AS Sembol, name AS Adi, currency_no AS DOVIZNO
FROM currencies
WHERE currency_no = @DNO;
