-- stand-in of stored procedure sp_EB_EntegrasyonMuhHesapSec: accounting integration accounts of production accounting
-- group @MUHGRPKOD. No row for an unknown group.
SELECT stock_accum AS STOKBIRIKIM, stock_reflect AS STOKYANSITMA,
       labour1 AS ISCILIK1, labour2 AS ISCILIK2, labour3 AS ISCILIK3, labour4 AS ISCILIK4, labour5 AS ISCILIK5,
       prod1 AS URETIM1, prod2 AS URETIM2, prod3 AS URETIM3, prod4 AS URETIM4, prod5 AS URETIM5
FROM acc_integration
WHERE acc_group_code = @MUHGRPKOD;
