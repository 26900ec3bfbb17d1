-- stand-in of stored procedure sp_EB_MakineSec: the machines (combo: ADI shown, KODU value).
SELECT code AS KODU, name AS ADI FROM machines ORDER BY code;
