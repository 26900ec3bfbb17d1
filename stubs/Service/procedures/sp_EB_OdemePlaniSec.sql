-- stand-in of stored procedure sp_EB_OdemePlaniSec: payment plans (NO, KODU, ADI in this order) with code @KOD ("" or none = all).
SELECT plan_no AS NO, code AS KODU, name AS ADI
FROM payment_plans
WHERE IFNULL(@KOD, '') = '' OR code = @KOD
ORDER BY plan_no;
