-- stand-in of stored procedure sp_EB_DovizGetir_1: all currencies by number (DOVIZNO, ADI) for the currency combos.
SELECT currency_no AS DOVIZNO, name AS ADI, symbol AS SEMBOL
FROM currencies
ORDER BY currency_no;
