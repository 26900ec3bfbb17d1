-- stand-in of stored procedure sp_EB_AlinanSiparisMailSec: the addresses a customer order can be mailed to (the customers'
-- and the salesmen's mail addresses), none ticked yet (SECILI 0).
SELECT 0 AS SECILI, email AS MAIL FROM accounts WHERE kind = 0 AND email <> ''
UNION
SELECT 0, email FROM salesmen WHERE email <> ''
ORDER BY MAIL;
