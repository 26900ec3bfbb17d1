-- Stand-in of the FENBEDOR_WS stored procedure sp_EB_SiparistenIrsaliyeMiktarSec: what is already on delivery note
-- @IRSSERI / @IRSNO of kind @IRSCINS, per item and lot. @PARAM = the user's SIPARIS OKUTMA: 0 = every user's lines,
-- otherwise only user @USERNO's; 3 (boxes) shows the quantity in boxes (KOLI), the other modes in pieces (ADET).
-- The rows go through a typed table so that an empty answer still has the column types the screens merge into.
DROP TABLE IF EXISTS temp.irsaliye_miktar;
CREATE TEMP TABLE irsaliye_miktar (
    "ANAGRUP" TEXT, "ALTGRUP" TEXT, "STOK KODU" TEXT, "STOK ADI" TEXT, "PARTI" TEXT, "LOT" INT,
    "ADET" DOUBLE, "PAKET" DOUBLE, "KOLI" DOUBLE, "IRSALIYE MIKTAR" DOUBLE
);
INSERT INTO irsaliye_miktar
SELECT s.main_group, s.sub_group, w.item_code, s.name, w.lot_code, w.lot_no,
       CASE WHEN IFNULL(@PARAM, 0) = 3 THEN 0.0 ELSE SUM(w.qty) END,
       0.0,
       CASE WHEN IFNULL(@PARAM, 0) = 3 THEN SUM(w.qty) / (CASE WHEN s.unit2 IN ('KOLI', 'KOLİ') AND s.unit2_factor > 0 THEN s.unit2_factor
                                                             WHEN s.unit3 IN ('KOLI', 'KOLİ') AND s.unit3_factor > 0 THEN s.unit3_factor
                                                             WHEN s.unit4 IN ('KOLI', 'KOLİ') AND s.unit4_factor > 0 THEN s.unit4_factor
                                                             ELSE 1.0 END)
            ELSE 0.0 END,
       SUM(w.qty)
FROM waybill_lines w
JOIN stock_items s ON s.item_code = w.item_code
WHERE w.series = @IRSSERI AND w.doc_no = @IRSNO AND w.kind = @IRSCINS AND w.doc_kind = 1
  AND (IFNULL(@PARAM, 0) = 0 OR w.user_no = @USERNO)
GROUP BY s.main_group, s.sub_group, w.item_code, w.lot_code, w.lot_no
HAVING SUM(w.qty) > 0;
SELECT * FROM irsaliye_miktar ORDER BY "STOK KODU", "PARTI", "LOT";
