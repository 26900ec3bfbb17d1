-- Stand-in of the FENBEDOR_WS server's ERP data: the rows the stand-in service starts with (SQLite; runs after schema.sql).
-- Keys are listed in /work/notes/schema-core.md; users/passwords in /work/notes/seed-users.md.
-- Areas append their own rows at the end under "-- == <Area> ==".

-- == Core ==

INSERT INTO bool_values (v, val) VALUES (0, 0), (1, 1);

INSERT INTO firms (firm_no, name) VALUES (1, 'FENBEDOR KOZMETİK SAN. VE TİC. A.Ş.');

INSERT INTO erp_databases (id, db_name, code, firm_no, year, is_default) VALUES
    (1, 'MikroDB_V15_FENBEDOR', 'FENBEDOR', 1, 2026, 1);

-- Passwords: ADMIN = 1234, DEPO2 = 2222 (password_hash = mod_Genel.Sifrele(password)).
INSERT INTO users (user_no, name, long_name, password_hash, email, firm_code, passive) VALUES
    (1, 'ADMIN', 'SİSTEM YÖNETİCİSİ', '51616161614E4A4C4F4A4D4F4E4D4C714A4F4E4D4C', 'admin@fenbedor.example', 'FENBEDOR', 0),
    (2, 'DEPO2', 'ÜRETİM DEPO SORUMLUSU', '5161607F7E4E4A4C4F4A4D4F4E4D4C714A4F4E4D4C', 'depo2@fenbedor.example', 'FENBEDOR', 0);

INSERT INTO user_db_access (user_no, database_id, access) VALUES (1, 1, 1), (2, 1, 1);

INSERT INTO user_params (user_no, printer, source_depots, target_depots, ship_depots, exit_depots, work_depots,
    seen_depots, order_depots, order_account, order_series, purchase_order_depots, purchase_order_account,
    purchase_order_series, choose_account, purchase_choose_account, production_date_enabled, transfer_date_enabled,
    print_enabled, production_can_delete, order_scan_mode, email) VALUES
    (1, '\\FENBEDOR-SRV\DEPO_YAZICI', '1,2,3,4', '1,2,3,4', '1,2,3', '1,2', '1', '1,2,3,4', '3', '', 'SA', '1', '', 'SV',
        1, 1, 1, 1, 1, 1, 0, 'admin@fenbedor.example'),
    (2, '\\FENBEDOR-SRV\URETIM_YAZICI', '2', '1,2,3', '2', '2', '2', '1,2', '2', '', 'SB', '2', '', 'SW',
        1, 1, 0, 0, 1, 0, 0, 'depo2@fenbedor.example');

INSERT INTO general_params (db, mail_from, mail_from_out, production_mail, depot_mail, transfer_reason,
    transfer_reason_mail, order_vehicle_status, order_officer_mail, production_follow_depot, order_invoice_mail,
    date_limit, production_can_delete, order_default_depot, order_fulfilled_depot, order_fill_percent,
    production_scrap_consume, transit_depot, request_series, transfer_series, shelf_tracking) VALUES
    ('FENBEDOR', 'terminal@fenbedor.example', 'info@fenbedor.example', 'uretim@fenbedor.example;planlama@fenbedor.example',
     'depo@fenbedor.example', 'DEPO SEVK NEDENİ', 'depo@fenbedor.example', 'lojistik@fenbedor.example',
     'satis@fenbedor.example', '28', 'fatura@fenbedor.example',
     '2026-01-01 00:00:00', 1, 3, 3, 10, 0, 9, 'TLP', 'DSV', 1);

-- Form rights as YetkiKontrol asks for them (by caption). DEPO2 may not open the depot approval form.
INSERT INTO user_rights (user_no, menu_name, can_view) VALUES
    (1, 'Depolararası Sevk Fişi Kontrolü PLR', 1),
    (1, 'Depolararası Sevk Fişi PLR', 1),
    (1, 'Teslim Almasız Sevk Fişi PLR', 1),
    (1, 'Depo Onay Formu PLR', 1),
    (2, 'Depolararası Sevk Fişi Kontrolü PLR', 1),
    (2, 'Depolararası Sevk Fişi PLR', 1),
    (2, 'Teslim Almasız Sevk Fişi PLR', 1),
    (2, 'Depo Onay Formu PLR', 0);

-- Terminal menu. User 1 holds every name TORTALIX/frm_Main1.ButtonClicked knows (41), grouped under header rows (menu_order 0).
INSERT INTO terminal_menu (user_no, sort_order, code, caption, menu_order) VALUES
    (1, 10, 'grpDepo', 'DEPO', 0),
    (1, 11, 'DepoSevk', 'Depolararası Sevk Fişi', 1),
    (1, 12, 'DepoSevkPLR', 'Depolararası Sevk Fişi PLR', 2),
    (1, 13, 'TeslimAlmasizSevkFisi', 'Teslim Almasız Sevk Fişi', 3),
    (1, 14, 'TeslimAlmasizSevkFisiPLR', 'Teslim Almasız Sevk Fişi PLR', 4),
    (1, 15, 'DepoSevkOnay', 'Depo Onay Formu', 5),
    (1, 16, 'DepoSevkOnayPLR', 'Depo Onay Formu PLR', 6),
    (1, 17, 'DepoSevkKontrolGiris', 'Depolararası Sevk Fişi Kontrolü', 7),
    (1, 18, 'DepoSevkKontrolGirisPLR', 'Depolararası Sevk Fişi Kontrolü PLR', 8),
    (1, 19, 'Talep', 'Talep Fişi', 9),
    (1, 20, 'grpRaf', 'RAF', 0),
    (1, 21, 'RafYerlestirme', 'Raf Yerleştirme', 1),
    (1, 22, 'RafSayim', 'Depo Raf Sayımı', 2),
    (1, 23, 'RafKontrol', 'Raf Kontrol', 3),
    (1, 30, 'grpSayim', 'SAYIM', 0),
    (1, 31, 'Sayim', 'Sayım', 1),
    (1, 32, 'SayimPLR', 'Sayım PLR', 2),
    (1, 33, 'SayimTextDosyaya', 'Sayım (Dosyaya)', 3),
    (1, 40, 'grpStok', 'STOK', 0),
    (1, 41, 'BarkodKontrol', 'Barkod Kontrol', 1),
    (1, 42, 'MiktarKontrol', 'Miktar Kontrol', 2),
    (1, 43, 'StokDepoDurumlari', 'Stok Depo Durumları', 3),
    (1, 44, 'BarkodDeneme', 'Barkod Deneme', 4),
    (1, 50, 'grpSiparis', 'SİPARİŞ', 0),
    (1, 51, 'AlinanSiparis', 'Alınan Sipariş Fişi', 1),
    (1, 52, 'AlinanSiparisPL', 'Alınan Sipariş Fişi PL', 2),
    (1, 53, 'VerilenSiparis', 'Verilen Sipariş Fişi', 3),
    (1, 54, 'SiparisKabul', 'Sipariş Kabul', 4),
    (1, 55, 'MalKabul', 'Mal Kabul', 5),
    (1, 56, 'SiparisModulaEsleme', 'Sipariş Modula Eşleme', 6),
    (1, 57, 'AracDurum', 'Sipariş Araç Durumu', 7),
    (1, 58, 'CekiListesi', 'Çeki Listesi Hazırla', 8),
    (1, 60, 'grpIrsaliye', 'İRSALİYE HAZIRLA', 0),
    (1, 61, 'SiparisHazirlaPL', 'Siparişten İrsaliye Hazırla PL', 1),
    (1, 62, 'SiparisHazirlaPL_2', 'Siparişten İrsaliye Hazırla PL 2', 2),
    (1, 63, 'SiparisHazirlaPaketten', 'İrsaliye Hazırla (Paketten)', 3),
    (1, 64, 'SiparisHazirlaPakettenPartili', 'İrsaliye Hazırla (Paketten Partili)', 4),
    (1, 65, 'SiparisHazirlaStanddan', 'İrsaliye Hazırla (Standdan)', 5),
    (1, 66, 'SiparisHazirlaDagitim', 'İrsaliye Hazırla (Dağıtım)', 6),
    (1, 70, 'grpUretim', 'ÜRETİM', 0),
    (1, 71, 'UretimOnayli', 'Onaylı Üretim Fişi', 1),
    (1, 72, 'ReceteliUretimOnayliPL', 'Onaylı Reçeteli Üretim', 2),
    (1, 73, 'ReceteliUretim', 'Reçeteli Üretim', 3),
    (1, 74, 'UretimListe', 'Üretim Listesi', 4),
    (1, 75, 'UretimRapor', 'Üretim / Sevk Analizi', 5),
    (1, 76, 'UrunBozma', 'Ürün Bozma', 6),
    (1, 80, 'grpPlc', 'PLC', 0),
    (1, 81, 'Plc', 'PLC Veri Girişi (Dolum)', 1),
    (1, 82, 'PlcEnj', 'PLC Veri Girişi (Enjeksiyon)', 2),
    (2, 10, 'grpDepo', 'DEPO', 0),
    (2, 11, 'DepoSevkPLR', 'Depolararası Sevk Fişi PLR', 1),
    (2, 12, 'TeslimAlmasizSevkFisiPLR', 'Teslim Almasız Sevk Fişi PLR', 2),
    (2, 13, 'DepoSevkKontrolGirisPLR', 'Depolararası Sevk Fişi Kontrolü PLR', 3),
    (2, 14, 'Talep', 'Talep Fişi', 4),
    (2, 20, 'grpRaf', 'RAF', 0),
    (2, 21, 'RafYerlestirme', 'Raf Yerleştirme', 1),
    (2, 22, 'RafSayim', 'Depo Raf Sayımı', 2),
    (2, 23, 'RafKontrol', 'Raf Kontrol', 3),
    (2, 40, 'grpStok', 'STOK', 0),
    (2, 41, 'BarkodKontrol', 'Barkod Kontrol', 1),
    (2, 42, 'MiktarKontrol', 'Miktar Kontrol', 2);

INSERT INTO device_assignments (mac, person) VALUES ('00:11:22:33:44:55', 'AHMET DEPOCU');

-- Current version 1.0.0: GetUpdateInfo offers an update only for a newer row.
INSERT INTO app_versions (app, platform, processor, major, minor, build, url) VALUES
    ('FENBEDOR', 'WCE', 'ARM', 1, 0, 0, 'http://127.0.0.1/FENBEDOR_WS/Update/');

INSERT INTO currencies (currency_no, symbol, name) VALUES (0, 'TL', 'TÜRK LİRASI'), (1, 'USD', 'AMERİKAN DOLARI'), (2, 'EUR', 'EURO');

INSERT INTO depots (depot_no, record_no, name, is_transit) VALUES
    (1, 1, 'MERKEZ DEPO', 0),
    (2, 2, 'ÜRETİM DEPO', 0),
    (3, 3, 'SEVKİYAT DEPO', 0),
    (4, 4, 'KARANTİNA DEPO', 0),
    (9, 5, 'NAKLİYE DEPO', 1);

INSERT INTO depot_approval_params (db, depot_no, is_source, mail, printer, counterpart_depots, auto_transfer_depots) VALUES
    ('FENBEDOR', 1, 1, 'merkez@fenbedor.example', '\\FENBEDOR-SRV\DEPO_YAZICI', '2,3,4', '4'),
    ('FENBEDOR', 1, 0, 'merkez@fenbedor.example', '\\FENBEDOR-SRV\DEPO_YAZICI', '2,3,4', '4'),
    ('FENBEDOR', 2, 1, 'uretim@fenbedor.example', '\\FENBEDOR-SRV\URETIM_YAZICI', '1,3', ''),
    ('FENBEDOR', 2, 0, 'uretim@fenbedor.example', '\\FENBEDOR-SRV\URETIM_YAZICI', '1,3', ''),
    ('FENBEDOR', 3, 1, 'sevkiyat@fenbedor.example', '', '1,2', ''),
    ('FENBEDOR', 3, 0, 'sevkiyat@fenbedor.example', '', '1,2', ''),
    ('FENBEDOR', 4, 1, 'kalite@fenbedor.example', '', '1', '1'),
    ('FENBEDOR', 4, 0, 'kalite@fenbedor.example', '', '1', '1');

INSERT INTO shelves (depot_no, shelf_code, name) VALUES
    (1, 'A-01-01', 'A KORİDOR 1. RAF 1. GÖZ'),
    (1, 'A-01-02', 'A KORİDOR 1. RAF 2. GÖZ'),
    (1, 'B-01-01', 'B KORİDOR 1. RAF 1. GÖZ'),
    (2, 'U-01-01', 'ÜRETİM HAMMADDE RAFI'),
    (3, 'S-01-01', 'SEVKİYAT RAFI 1'),
    (3, 'S-01-02', 'SEVKİYAT RAFI 2');

INSERT INTO stock_groups (main_group, sub_group, name) VALUES
    ('MAM', '', 'MAMUL'),
    ('MAM', 'KRM', 'KREMLER'),
    ('MAM', 'SAC', 'SAÇ VE VÜCUT BAKIM'),
    ('MAM', 'MKY', 'MAKYAJ'),
    ('HAM', '', 'HAMMADDE'),
    ('HAM', 'KIM', 'KİMYASALLAR'),
    ('AMB', '', 'AMBALAJ'),
    ('AMB', 'KUT', 'KUTULAR');

INSERT INTO stock_items (item_code, name, short_name, unit1, unit2, unit3, unit4, unit2_factor, unit3_factor, unit4_factor,
    detail_tracking, main_group, sub_group, acc_group_code, acc_account, article, color_code, size_code, kind, grp,
    invoice_code, box_factor, unit_cost, vat_rate) VALUES
    ('150.01.001', 'NEMLENDİRİCİ KREM 50 ML', 'NEM KREM 50', 'ADET', 'KOLİ', 'PAKET', '', 48, 6, 0,
        2, 'MAM', 'KRM', 'MAM01', '152.01.001', 'NK50', '', '', 0, 'KREM', '3304.99', 48, 42.5, 20),
    ('150.01.002', 'GÜNEŞ KREMİ SPF50 75 ML', 'GUNES KREM 75', 'ADET', 'KOLİ', 'PAKET', '', 36, 6, 0,
        2, 'MAM', 'KRM', 'MAM01', '152.01.001', 'GK75', '', '', 0, 'KREM', '3304.99', 36, 65, 20),
    ('150.02.001', 'ŞAMPUAN 400 ML', 'SAMPUAN 400', 'ADET', 'KOLİ', 'PAKET', '', 24, 4, 0,
        0, 'MAM', 'SAC', 'MAM01', '152.01.001', 'SM400', '', '', 0, 'SAC', '3305.10', 24, 28, 20),
    ('150.02.002', 'DUŞ JELİ 500 ML', 'DUS JELI 500', 'ADET', 'KOLİ', '', '', 20, 0, 0,
        0, 'MAM', 'SAC', 'MAM01', '152.01.001', 'DJ500', '', '', 0, 'SAC', '3307.30', 20, 24, 20),
    ('150.03.001', 'RUJ KIRMIZI NO:12', 'RUJ KIRMIZI 12', 'ADET', 'KOLİ', 'PAKET', '', 144, 12, 0,
        2, 'MAM', 'MKY', 'MAM01', '152.01.001', 'RJ12', 'KIRMIZI', '12', 0, 'MAKYAJ', '3304.10', 144, 35, 20),
    ('151.01.001', 'KREM KUTUSU 50 ML', 'KUTU 50', 'ADET', 'KOLİ', '', '', 500, 0, 0,
        0, 'AMB', 'KUT', 'AMB01', '150.01.002', 'KT50', '', '', 0, 'AMBALAJ', '4819.10', 500, 1.2, 20),
    ('152.01.001', 'GLİSERİN', 'GLISERIN', 'KG', 'VARIL', '', '', 200, 0, 0,
        2, 'HAM', 'KIM', 'HAM01', '150.01.001', 'GLS', '', '', 0, 'KIMYASAL', '2905.45', 0, 18, 20),
    ('152.01.002', 'PARFÜM ESANSI GÜL', 'ESANS GUL', 'KG', 'BIDON', '', '', 5, 0, 0,
        0, 'HAM', 'KIM', 'HAM01', '150.01.001', 'ESG', '', '', 0, 'KIMYASAL', '3302.90', 0, 450, 20);

-- EAN-13 barcodes (valid check digits). 8690001000xxx = base unit, 8690002000xxx = larger units (unit 2 KOLİ, unit 3 PAKET, as the screens read them).
INSERT INTO barcodes (barcode, item_code, unit_index) VALUES
    ('8690001000011', '150.01.001', 1),
    ('8690002000010', '150.01.001', 3),
    ('8690002000027', '150.01.001', 2),
    ('8690001000028', '150.01.002', 1),
    ('8690002000034', '150.01.002', 2),
    ('8690001000035', '150.02.001', 1),
    ('8690002000041', '150.02.001', 3),
    ('8690002000058', '150.02.001', 2),
    ('8690001000042', '150.02.002', 1),
    ('8690002000065', '150.02.002', 2),
    ('8690001000059', '150.03.001', 1),
    ('8690001000066', '151.01.001', 1),
    ('8690001000073', '152.01.001', 1),
    ('8690002000072', '152.01.001', 2),
    ('8690001000080', '152.01.002', 1);

INSERT INTO lots (item_code, lot_code, lot_no, expiry_date) VALUES
    ('150.01.001', 'NK2601', 1, '2028-01-31 00:00:00'),
    ('150.01.001', 'NK2602', 2, '2028-02-29 00:00:00'),
    ('150.01.001', 'NK2603', 3, '2028-03-31 00:00:00'),
    ('150.01.001', 'NK2604', 4, '2028-04-30 00:00:00'),
    ('150.01.002', 'GK2601', 1, '2027-12-31 00:00:00'),
    ('150.03.001', 'RJ2601', 1, '2029-01-31 00:00:00'),
    ('152.01.001', 'GL2601', 1, '2027-06-30 00:00:00'),
    ('152.01.001', 'GL2602', 2, '2027-09-30 00:00:00');

INSERT INTO salesmen (code, name, email) VALUES
    ('S01', 'AHMET YILMAZ', 'ahmet.yilmaz@fenbedor.example'),
    ('S02', 'ELİF KAYA', 'elif.kaya@fenbedor.example');

INSERT INTO accounts (id, code, name, kind, currency_no, payment_plan, email, salesman_code) VALUES
    (1, '120.01.001', 'ANKA KOZMETİK LTD. ŞTİ.', 0, 0, 0, 'siparis@anka.example', 'S01'),
    (2, '120.01.002', 'BEYAZ ECZA DEPOSU A.Ş.', 0, 0, -1, 'satinalma@beyazecza.example', 'S01'),
    (3, '120.02.001', 'ZAFER EXPORT GMBH', 0, 2, 1, 'orders@zafer.example', 'S02'),
    (4, '320.01.001', 'ÖZ AMBALAJ SAN. TİC. LTD.', 1, 0, 0, 'satis@ozambalaj.example', ''),
    (5, '320.01.002', 'KİMYA HAMMADDE A.Ş.', 1, 1, 0, 'info@kimyahammadde.example', '');

INSERT INTO purchase_prices (account_code, item_code, depot_no, start_date, end_date, price) VALUES
    ('320.01.001', '151.01.001', 0, '2026-01-01 00:00:00', '2026-12-31 23:59:59', 1.15),
    ('320.01.002', '152.01.001', 0, '2026-01-01 00:00:00', '2026-12-31 23:59:59', 17.5),
    ('320.01.002', '152.01.002', 0, '2026-01-01 00:00:00', '2026-12-31 23:59:59', 440);

-- Opening stock (doc_type 9, series 'DEV', no 1), base units, on shelves where the depot has them.
INSERT INTO stock_movements (move_date, item_code, depot_no, shelf_code, lot_code, lot_no, qty_in, qty_out, unit_price,
    doc_type, doc_series, doc_no, line_no, note) VALUES
    ('2026-01-02 08:00:00', '150.01.001', 1, 'A-01-01', 'NK2601', 1, 480, 0, 42.5, 9, 'DEV', 1, 1, 'DEVİR'),
    ('2026-01-02 08:00:00', '150.01.001', 1, 'A-01-02', 'NK2602', 2, 240, 0, 42.5, 9, 'DEV', 1, 2, 'DEVİR'),
    ('2026-01-02 08:00:00', '150.01.001', 3, 'S-01-01', 'NK2601', 1, 96, 0, 42.5, 9, 'DEV', 1, 3, 'DEVİR'),
    ('2026-01-02 08:00:00', '150.01.002', 1, 'A-01-02', 'GK2601', 1, 360, 0, 65, 9, 'DEV', 1, 4, 'DEVİR'),
    ('2026-01-02 08:00:00', '150.02.001', 1, 'B-01-01', '', 0, 600, 0, 28, 9, 'DEV', 1, 5, 'DEVİR'),
    ('2026-01-02 08:00:00', '150.02.001', 3, 'S-01-02', '', 0, 120, 0, 28, 9, 'DEV', 1, 6, 'DEVİR'),
    ('2026-01-02 08:00:00', '150.02.002', 1, 'B-01-01', '', 0, 400, 0, 24, 9, 'DEV', 1, 7, 'DEVİR'),
    ('2026-01-02 08:00:00', '150.03.001', 1, 'A-01-01', 'RJ2601', 1, 288, 0, 35, 9, 'DEV', 1, 8, 'DEVİR'),
    ('2026-01-02 08:00:00', '151.01.001', 2, 'U-01-01', '', 0, 2000, 0, 1.2, 9, 'DEV', 1, 9, 'DEVİR'),
    ('2026-01-02 08:00:00', '152.01.001', 2, 'U-01-01', 'GL2601', 1, 400, 0, 18, 9, 'DEV', 1, 10, 'DEVİR'),
    ('2026-01-02 08:00:00', '152.01.001', 2, 'U-01-01', 'GL2602', 2, 200, 0, 18, 9, 'DEV', 1, 11, 'DEVİR'),
    ('2026-01-02 08:00:00', '152.01.002', 2, 'U-01-01', '', 0, 25, 0, 450, 9, 'DEV', 1, 12, 'DEVİR');

-- Orders: 2 customer orders (type 0), 1 supplier order (type 1).
INSERT INTO orders (id, order_type, kind, series, order_no, barcode, order_date, delivery_date, account_code,
    real_account_code, depot_no, currency_no, payment_plan, salesman_code, price_list_no, export_code, sales_type,
    status, delivery_status, vehicle_status, revision_id, update_count, note, user_no) VALUES
    (1, 0, 0, 'SA', 1, '2000000000015', '2026-02-02 09:00:00', '2026-02-10 00:00:00', '120.01.001', '120.01.001',
        3, 0, 0, 'S01', 1, '', 0, 5, 0, 0, 1, 0, 'ANKA ŞUBAT SİPARİŞİ', 1),
    (2, 0, 2, 'SA', 2, '2000000000022', '2026-02-03 09:00:00', '2026-02-20 00:00:00', '120.02.001', '120.02.001',
        3, 2, 1, 'S02', 1, 'EXP-2026-01', 2, 5, 0, 0, 1, 0, 'ZAFER İHRACAT', 1),
    (3, 1, 0, 'SV', 1, '2000000000039', '2026-02-04 09:00:00', '2026-02-14 00:00:00', '320.01.002', '320.01.002',
        2, 1, 0, '', 0, '', 0, 5, 0, 0, 1, 0, 'HAMMADDE SİPARİŞİ', 1);

INSERT INTO order_lines (id, order_id, line_no, item_code, barcode, lot_code, lot_no, unit_index, qty, delivered_qty,
    unit_price, vat_rate, depot_no) VALUES
    (1, 1, 1, '150.01.001', '8690001000011', '', 0, 1, 96, 0, 60, 20, 3),
    (2, 1, 2, '150.02.001', '8690001000035', '', 0, 1, 48, 0, 40, 20, 3),
    (3, 2, 1, '150.01.002', '8690001000028', '', 0, 1, 72, 0, 4.5, 0, 3),
    (4, 2, 2, '150.03.001', '8690001000059', '', 0, 1, 144, 0, 2.8, 0, 3),
    (5, 3, 1, '152.01.001', '8690001000073', '', 0, 1, 400, 0, 17.5, 20, 2),
    (6, 3, 2, '152.01.002', '8690001000080', '', 0, 1, 10, 0, 440, 20, 2);

-- Work orders (code is also the barcode the operator scans) and recipes (per ONE unit of product).
INSERT INTO work_orders (code, item_code, qty, order_date, depot_no, exit_depot_no, lot_code, lot_no, kind,
    acc_group_code, status, planned, note) VALUES
    ('IE2026000001', '150.01.001', 480, '2026-02-05 08:00:00', 1, 2, 'NK2603', 3, 0, 'URT01', 1, 0, 'NEM KREM DOLUM'),
    ('IE2026000002', '150.01.001', 240, '2026-02-06 08:00:00', 1, 2, 'NK2604', 4, 0, 'URT01', 0, 1, 'NEM KREM PLANLI');

INSERT INTO recipes (product_code, kind, color, size, line_no, material_code, qty, unit_index, exit_depot_no) VALUES
    ('150.01.001', 0, '', '', 1, '152.01.001', 0.02, 1, 2),
    ('150.01.001', 0, '', '', 2, '152.01.002', 0.001, 1, 2),
    ('150.01.001', 0, '', '', 3, '151.01.001', 1, 1, 2);

-- == Order picking (waybills) ==
-- Customer orders ready for picking from depot 3 (SEVKİYAT), one per picking test: 101 (PL), 102 (PL_2), 103 (Dağıtım);
-- 104 closed, 105 deleted; 106 has a waybill ISP-106 begun on an earlier day (its date is offered for update);
-- 107 group delete, 108 taking back.
INSERT INTO orders (id, order_type, kind, series, order_no, barcode, order_date, delivery_date, account_code,
    real_account_code, depot_no, currency_no, payment_plan, salesman_code, price_list_no, export_code, sales_type,
    status, delivery_status, vehicle_status, revision_id, update_count, note, user_no) VALUES
    (101, 0, 0, 'SP', 101, '2000000001011', '2026-02-09 09:00:00', '2026-02-12 00:00:00', '120.01.001', '120.01.001',
        3, 0, 0, 'S01', 1, '', 0, 5, 0, 0, 1, 0, 'TOPLAMA PL', 1),
    (102, 0, 0, 'SP', 102, '2000000001028', '2026-02-09 09:00:00', '2026-02-12 00:00:00', '120.01.001', '120.01.001',
        3, 0, 0, 'S01', 1, '', 0, 5, 0, 0, 1, 0, 'TOPLAMA PL 2', 1),
    (103, 0, 0, 'SP', 103, '2000000001035', '2026-02-09 09:00:00', '2026-02-12 00:00:00', '120.01.002', '120.01.002',
        3, 0, -1, 'S01', 1, '', 0, 5, 0, 0, 1, 0, 'TOPLAMA DAĞITIM', 1),
    (104, 0, 0, 'SP', 104, '2000000001042', '2026-02-09 09:00:00', '2026-02-12 00:00:00', '120.01.001', '120.01.001',
        3, 0, 0, 'S01', 1, '', 0, 10, 12, 0, 1, 0, 'KAPANMIŞ SİPARİŞ', 1),
    (105, 0, 0, 'SP', 105, '2000000001059', '2026-02-09 09:00:00', '2026-02-12 00:00:00', '120.01.001', '120.01.001',
        3, 0, 0, 'S01', 1, '', 0, 2, 0, 0, 1, 0, 'SİLİNMİŞ SİPARİŞ', 1),
    (106, 0, 0, 'SP', 106, '2000000001066', '2026-02-09 09:00:00', '2026-02-12 00:00:00', '120.01.001', '120.01.001',
        3, 0, 0, 'S01', 1, '', 0, 5, 11, 0, 1, 0, 'DÜNDEN KALAN İRSALİYE', 1),
    (107, 0, 0, 'SP', 107, '2000000001073', '2026-02-09 09:00:00', '2026-02-12 00:00:00', '120.01.001', '120.01.001',
        3, 0, 0, 'S01', 1, '', 0, 5, 0, 0, 1, 0, 'GRUP SİLME', 1),
    (108, 0, 0, 'SP', 108, '2000000001080', '2026-02-09 09:00:00', '2026-02-12 00:00:00', '120.01.002', '120.01.002',
        3, 0, -1, 'S01', 1, '', 0, 5, 0, 0, 1, 0, 'GERİ ALMA', 1);

INSERT INTO order_lines (id, order_id, line_no, item_code, barcode, lot_code, lot_no, unit_index, qty, delivered_qty,
    unit_price, vat_rate, depot_no) VALUES
    (101, 101, 1, '150.01.001', '8690001000011', '', 0, 1, 24, 0, 60, 20, 3),
    (102, 101, 2, '150.02.001', '8690001000035', '', 0, 1, 12, 0, 40, 20, 3),
    (103, 102, 1, '150.01.001', '8690001000011', '', 0, 1, 24, 0, 60, 20, 3),
    (104, 102, 2, '150.02.001', '8690001000035', '', 0, 1, 12, 0, 40, 20, 3),
    (105, 103, 1, '150.01.001', '8690001000011', '', 0, 1, 24, 0, 60, 20, 3),
    (106, 103, 2, '150.02.001', '8690001000035', '', 0, 1, 12, 0, 40, 20, 3),
    (107, 104, 1, '150.02.001', '8690001000035', '', 0, 1, 6, 6, 40, 20, 3),
    (108, 105, 1, '150.02.001', '8690001000035', '', 0, 1, 6, 0, 40, 20, 3),
    (109, 106, 1, '150.02.001', '8690001000035', '', 0, 1, 12, 0, 40, 20, 3),
    (110, 107, 1, '150.01.001', '8690001000011', '', 0, 1, 24, 0, 60, 20, 3),
    (111, 107, 2, '150.02.001', '8690001000035', '', 0, 1, 12, 0, 40, 20, 3),
    (112, 108, 1, '150.02.001', '8690001000035', '', 0, 1, 12, 0, 40, 20, 3);

-- Waybill ISP-106 (2 pieces picked on 2026-02-10 by user 1) and its stock movement; DUŞ JELİ in depot 3 is on no order.
INSERT INTO waybill_lines (id, series, doc_no, doc_kind, kind, normal_return, doc_type, doc_date, source_depot, target_depot,
    item_code, lot_code, lot_no, qty, account_code, currency_no, price_list_no, salesman_code, export_code, order_id, user_no) VALUES
    (1000, 'ISP', 106, 1, 0, 0, 1, '2026-02-10 00:00:00', 3, 3, '150.02.001', '', 0, 2, '120.01.001', 0, 1, 'S01', '', 106, 1);
INSERT INTO stock_movements (move_date, item_code, depot_no, shelf_code, lot_code, lot_no, qty_in, qty_out, unit_price,
    doc_type, doc_series, doc_no, line_no, account_code, user_no, note) VALUES
    ('2026-02-10 00:00:00', '150.02.001', 3, 'S-01-02', '', 0, 0, 2, 0, 6, 'ISP', 106, 1000, '120.01.001', 1, 'SİPARİŞ İRSALİYESİ'),
    ('2026-01-02 08:00:00', '150.02.002', 3, 'S-01-02', '', 0, 40, 0, 24, 9, 'DEV', 2, 1, '', 0, 'DEVİR');

INSERT INTO dir_accounts (account_code) VALUES ('120.02.001');

-- == Depot transfers ==
-- "DEPO SEVK NEDEN" is the ","-list of target depots that need a transfer reason: the quarantine depot.
UPDATE general_params SET transfer_reason = '4' WHERE db = 'FENBEDOR';

INSERT INTO transfer_reasons (code, name) VALUES
    ('01', 'HASARLI ÜRÜN'),
    ('02', 'KALİTE KONTROL'),
    ('03', 'MÜŞTERİ İADESİ'),
    ('04', 'NUMUNE');

INSERT INTO transfer_dir_rights (db, depot_no, kind, target_depots) VALUES
    ('FENBEDOR', 1, 'MLZ', '2'),
    ('FENBEDOR', 1, 'URN', '2,3'),
    ('FENBEDOR', 2, 'MLZ', '1'),
    ('FENBEDOR', 2, 'URN', '1');

-- A DIR (inward processing) lot of GLİSERİN on the production depot's shelf.
INSERT INTO lots (item_code, lot_code, lot_no, expiry_date) VALUES ('152.01.001', 'GL2603-DIR', 3, '2027-12-31 00:00:00');
INSERT INTO stock_movements (move_date, item_code, depot_no, shelf_code, lot_code, lot_no, qty_in, qty_out, unit_price,
    doc_type, doc_series, doc_no, line_no, note) VALUES
    ('2026-01-02 08:00:00', '152.01.001', 2, 'U-01-01', 'GL2603-DIR', 3, 100, 0, 18, 9, 'DEV', 4, 1, 'DEVİR');

-- Slip DSV-1 (2900000000018): sent by ADMIN from MERKEZ DEPO (1) to ÜRETİM DEPO (2), waiting for receipt by depot 2.
INSERT INTO transfer_slips (id, firm_no, series, doc_no, doc_barcode, doc_date, source_depot, transit_depot, target_depot,
    transfer_type, request_id, created_by, sent, flag, returned, last_user) VALUES
    (1, 1, 'DSV', 1, '2900000000018', '2026-02-10 00:00:00', 1, 9, 2, 0, 0, 1, 1, 0, 0, 1);
INSERT INTO transfer_lines (id, slip_id, line_no, item_code, lot_code, lot_no, shelf_code, unit_index, qty, base_qty,
    reason, received) VALUES
    (1, 1, 1, '150.01.001', 'NK2601', 1, 'A-01-01', 1, 24, 24, '', 0),
    (2, 1, 2, '150.02.002', '', 0, 'B-01-01', 2, 2, 40, '', 0);
INSERT INTO stock_movements (move_date, item_code, depot_no, shelf_code, lot_code, lot_no, qty_in, qty_out, unit_price,
    doc_type, doc_series, doc_no, line_no, user_no, note) VALUES
    ('2026-02-10 00:00:00', '150.01.001', 1, 'A-01-01', 'NK2601', 1, 0, 24, 0, 1, 'DSV', 1, 1, 1, 'DEPO SEVK'),
    ('2026-02-10 00:00:00', '150.01.001', 9, '', 'NK2601', 1, 24, 0, 0, 1, 'DSV', 1, 1, 1, 'DEPO SEVK'),
    ('2026-02-10 00:00:00', '150.02.002', 1, 'B-01-01', '', 0, 0, 40, 0, 1, 'DSV', 1, 2, 1, 'DEPO SEVK'),
    ('2026-02-10 00:00:00', '150.02.002', 9, '', '', 0, 40, 0, 0, 1, 'DSV', 1, 2, 1, 'DEPO SEVK');

-- == Production ==
-- Depot 28 (DOLUM DEPO) is where production time/machine/staff is recorded (frm_ReceteliUretimOnayli_MINEVAN); user 1 ships
-- production into it.
INSERT INTO depots (depot_no, record_no, name, is_transit) VALUES (28, 28, 'DOLUM DEPO', 0);
UPDATE user_params SET ship_depots = ship_depots || ',28' WHERE user_no = 1;

-- Work orders the terminal calls by their 10-digit code (barcode "26" + code + check digit):
-- 2602000011 approved production (UretimOnayli), 2602000012 approved recipe production into depot 28 (ReceteliUretimOnayliPL),
-- 2602000013 recipe production on the EU recipe (kind 1, ReceteliUretim), 2601000009 already produced and approved (slip 0302-1).
INSERT INTO work_orders (code, item_code, qty, order_date, depot_no, exit_depot_no, lot_code, lot_no, kind,
    acc_group_code, status, planned, note) VALUES
    ('2602000011', '150.01.001', 100, '2026-02-11 08:00:00', 1, 2, 'NK2611', 0, 0, 'URT01', 0, 0, 'ONAYLI ÜRETİM'),
    ('2602000012', '150.01.001', 50, '2026-02-11 08:00:00', 28, 2, 'NK2612', 0, 0, 'URT01', 0, 0, 'DOLUM HATTI'),
    ('2602000013', '150.01.001', 60, '2026-02-11 08:00:00', 1, 2, 'NK2613', 0, 1, 'URT01', 0, 0, 'REÇETELİ ÜRETİM'),
    ('2601000009', '150.01.001', 48, '2026-02-03 08:00:00', 1, 2, 'NK2610', 10, 0, 'URT01', 1, 0, 'ŞUBAT ÜRETİMİ');

INSERT INTO lots (item_code, lot_code, lot_no, expiry_date) VALUES ('150.01.001', 'NK2610', 10, '2028-02-29 00:00:00');

INSERT INTO production_slips (id, work_order_code, series, slip_no, slip_date, depot_no, item_code, barcode, lot_code, lot_no,
    qty, recipe_kind, approval, status, note, user_no) VALUES
    (1, '2601000009', '0302', 1, '2026-02-03 00:00:00', 1, '150.01.001', '8690001000011', 'NK2610', 10, 48, 0, 1, 1, '', 1);
INSERT INTO production_materials (slip_id, line_no, barcode, item_code, lot_code, lot_no, qty, exit_depot_no) VALUES
    (1, 1, '8690001000073', '152.01.001', 'GL2601', 1, 0.96, 2),
    (1, 2, '8690001000080', '152.01.002', '', 0, 0.048, 2),
    (1, 3, '8690001000066', '151.01.001', '', 0, 48, 2);
INSERT INTO stock_movements (move_date, item_code, depot_no, shelf_code, lot_code, lot_no, qty_in, qty_out, unit_price,
    doc_type, doc_series, doc_no, line_no, user_no, note) VALUES
    ('2026-02-03 00:00:00', '150.01.001', 1, '', 'NK2610', 10, 48, 0, 0, 5, '0302', 1, 0, 1, '2601000009'),
    ('2026-02-03 00:00:00', '152.01.001', 2, '', 'GL2601', 1, 0, 0.96, 0, 5, '0302', 1, 1, 1, '2601000009'),
    ('2026-02-03 00:00:00', '152.01.002', 2, '', '', 0, 0, 0.048, 0, 5, '0302', 1, 2, 1, '2601000009'),
    ('2026-02-03 00:00:00', '151.01.001', 2, '', '', 0, 0, 48, 0, 5, '0302', 1, 3, 1, '2601000009');

INSERT INTO recipes (product_code, kind, color, size, line_no, material_code, qty, unit_index, exit_depot_no) VALUES
    ('150.03.001', 0, 'KIRMIZI', '12', 1, '152.01.002', 0.002, 1, 2),
    ('150.01.001', 1, '', '', 1, '152.01.001', 0.025, 1, 2),
    ('150.01.001', 1, '', '', 2, '152.01.002', 0.0005, 1, 2),
    ('150.01.001', 1, '', '', 3, '151.01.001', 1, 1, 2);
INSERT INTO item_colors (item_code, seq, name) VALUES ('150.03.001', 1, 'KIRMIZI');
INSERT INTO item_sizes (item_code, seq, name) VALUES ('150.03.001', 1, '12');

INSERT INTO machines (code, name) VALUES ('M01', 'DOLUM MAKİNESİ 1'), ('M02', 'DOLUM MAKİNESİ 2');
INSERT INTO employees (code, name, grp) VALUES
    ('P001', 'ALİ VURAL', 'BLK'), ('P002', 'AYŞE DEMİR', 'BLK'), ('P003', 'MEHMET ŞEN', 'DPO');
INSERT INTO scrap_reasons (code, name) VALUES ('F01', 'DÖKÜLME'), ('F02', 'AMBALAJ HASARI');

INSERT INTO acc_integration (acc_group_code, stock_accum, stock_reflect, labour1, labour2, prod1, prod2) VALUES
    ('MAM01', '151.01.001', '711.01.001', '720.01.001', '720.01.002', '730.01.001', '730.01.002');
INSERT INTO product_multipliers (item_code, m1, m2, m6, m7) VALUES ('150.01.001', 1, 0.5, 1, 0.25);

-- == Purchasing ==
-- Goods received against orders may exceed the ordered quantity by 10 % (SIPKARYUZDE = 1.1, see sp_EB_GenelParamSec_1).
INSERT INTO payment_plans (plan_no, code, name) VALUES
    (1, '30G', '30 GÜN VADE'),
    (2, '60G', '60 GÜN VADE'),
    (3, '3T', '3 TAKSİT');

-- Open supplier orders besides SV-1: SV-2 (ÖZ AMBALAJ, into depot 1) and SV-3 (KİMYA HAMMADDE, into depot 2, partly received).
INSERT INTO orders (id, order_type, kind, series, order_no, barcode, order_date, delivery_date, account_code,
    real_account_code, depot_no, currency_no, payment_plan, salesman_code, price_list_no, export_code, sales_type,
    status, delivery_status, vehicle_status, revision_id, update_count, note, user_no) VALUES
    (71, 1, 0, 'SV', 2, '2000000000718', '2026-02-05 09:00:00', '2026-02-16 00:00:00', '320.01.001', '320.01.001',
        1, 0, 0, '', 0, '', 0, 5, 0, 0, 1, 0, 'KUTU SİPARİŞİ', 1),
    (72, 1, 0, 'SV', 3, '2000000000725', '2026-02-06 09:00:00', '2026-02-18 00:00:00', '320.01.002', '320.01.002',
        2, 1, 0, '', 0, '', 0, 5, 0, 0, 1, 0, 'ESANS SİPARİŞİ', 1);
INSERT INTO order_lines (id, order_id, line_no, item_code, barcode, lot_code, lot_no, unit_index, qty, delivered_qty,
    unit_price, vat_rate, depot_no) VALUES
    (711, 71, 1, '151.01.001', '8690001000066', '', 0, 1, 1000, 0, 1.15, 20, 1),
    (721, 72, 1, '152.01.002', '8690001000080', '', 0, 1, 20, 0, 440, 20, 2),
    (722, 72, 2, '152.01.001', '8690001000073', '', 0, 1, 100, 40, 17.5, 20, 2);

-- Goods-receipt notes with their stock movements: MK-1 without order, invoiced (read-only in the screens); MK-2 receiving
-- 40 GLİSERİN against SV-3 (so SV-3 can no longer be changed).
INSERT INTO goods_receipts (id, doc_kind, kind, normal_return, doc_type, series, doc_no, doc_date, account_code, depot_no,
    currency_no, payment, invoice_no, user_no) VALUES
    (1, 0, 0, 0, 13, 'MK', 1, '2026-02-03 00:00:00', '320.01.001', 1, 0, 0, 5001, 1),
    (2, 0, 0, 0, 13, 'MK', 2, '2026-02-08 00:00:00', '320.01.002', 2, 1, 0, 0, 1);
INSERT INTO goods_receipt_lines (receipt_id, line_no, item_code, barcode, lot_code, lot_no, qty, unit_price, vat_unit,
    order_line_id, order_qty) VALUES
    (1, 0, '151.01.001', '8690001000066', '', 0, 100, 1.15, 0.23, 0, 0),
    (2, 0, '152.01.001', '8690001000073', '', 0, 40, 17.5, 3.5, 722, 100);
INSERT INTO stock_movements (move_date, item_code, depot_no, qty_in, unit_price, doc_type, doc_series, doc_no, line_no,
    account_code, user_no, note) VALUES
    ('2026-02-03 00:00:00', '151.01.001', 1, 100, 1.15, 6, 'MK', 1, 0, '320.01.001', 1, 'MAL KABUL'),
    ('2026-02-08 00:00:00', '152.01.001', 2, 40, 17.5, 6, 'MK', 2, 0, '320.01.002', 1, 'MAL KABUL');

-- == Counting ==
-- A shelf-tracked depot: a name ending in "*" makes frm_DepoSayimPLR ask for the shelf of each counted line.
INSERT INTO depots (depot_no, record_no, name, is_transit) VALUES (6, 6, 'RAFLI DEPO *', 0);
INSERT INTO shelves (depot_no, shelf_code, name) VALUES (6, 'R-01-01', 'RAF R-01-01'), (6, 'R-01-02', 'RAF R-01-02');

-- == Request slips and shelves ==
-- Shelves with the 11-character codes the shelf screens look up (frm_RafSevk / frm_RafKontrol act at 11 characters).
INSERT INTO shelves (depot_no, shelf_code, name) VALUES
    (1, 'RAF-A01-001', 'A KORİDOR RAF 1 GÖZ 1'),
    (1, 'RAF-A01-002', 'A KORİDOR RAF 1 GÖZ 2'),
    (2, 'RAF-U01-001', 'ÜRETİM RAF 1 GÖZ 1');

-- EL KREMİ: 240 received into MERKEZ DEPO not yet put on a shelf (shelf ''), 36 on shelf RAF-A01-002.
INSERT INTO stock_items (item_code, name, short_name, unit1, unit2, unit3, unit4, unit2_factor, unit3_factor, unit4_factor,
    detail_tracking, main_group, sub_group, acc_group_code, acc_account, article, color_code, size_code, kind, grp,
    invoice_code, box_factor, unit_cost, vat_rate) VALUES
    ('150.04.001', 'EL KREMİ 75 ML', 'EL KREMI 75', 'ADET', 'KOLİ', 'PAKET', '', 96, 12, 0,
        0, 'MAM', 'KRM', 'MAM01', '152.01.001', 'EK75', '', '', 0, 'KREM', '3304.99', 96, 30, 20);
INSERT INTO barcodes (barcode, item_code, unit_index) VALUES
    ('8690001000097', '150.04.001', 1),
    ('8690002000096', '150.04.001', 3);
INSERT INTO stock_movements (move_date, item_code, depot_no, shelf_code, lot_code, lot_no, qty_in, qty_out, unit_price,
    doc_type, doc_series, doc_no, line_no, note) VALUES
    ('2026-01-02 08:00:00', '150.04.001', 1, '', '', 0, 240, 0, 30, 9, 'DEV', 5, 1, 'DEVİR'),
    ('2026-01-02 08:00:00', '150.04.001', 1, 'RAF-A01-002', '', 0, 36, 0, 30, 9, 'DEV', 5, 2, 'DEVİR');

-- Request slip TLP-1 (2800000000011): ÜRETİM DEPO (2) asks MERKEZ DEPO (1), sent by DEPO2.
INSERT INTO request_slips (id, firm_no, series, doc_no, doc_barcode, doc_date, source_depot, target_depot, created_by,
    flag, assigned_to, fulfilled_by, last_user) VALUES
    (1, 1, 'TLP', 1, '2800000000011', '2026-02-12 00:00:00', 1, 2, 2, 1, 0, 0, 2);
INSERT INTO request_lines (id, slip_id, line_no, barcode, item_code, lot_code, lot_no, unit_index, qty) VALUES
    (1, 1, 1, '8690001000035', '150.02.001', '', 0, 1, 24),
    (2, 1, 2, '8690002000065', '150.02.002', '', 0, 2, 2);

-- Request slip printers: MERKEZ DEPO has two, SEVKİYAT DEPO none set.
INSERT INTO depot_printers (depot_no, printer1, printer2, printer3) VALUES
    (1, '\\FENBEDOR-SRV\MERKEZ_YAZICI', '\\FENBEDOR-SRV\DEPO_YAZICI', ''),
    (2, '\\FENBEDOR-SRV\URETIM_YAZICI', '', ''),
    (3, '', '', '');

-- == Sales orders ==
-- Sales users without a mail address of their own (the order mail goes to the addresses picked in frm_MailSec), password
-- 1234: 3 SATIS (default customer 120.01.001 ANKA); 4 SATIS2, whose default customer 120.09.999 is no longer in the accounts.
INSERT INTO users (user_no, name, long_name, password_hash, email, firm_code, passive) VALUES
    (3, 'SATIS', 'SATIŞ SORUMLUSU', '51616161614E4A4C4F4A4D4F4E4D4C714A4F4E4D4C', '', 'FENBEDOR', 0),
    (4, 'SATIS2', 'SATIŞ TEMSİLCİSİ', '51616161614E4A4C4F4A4D4F4E4D4C714A4F4E4D4C', '', 'FENBEDOR', 0);
INSERT INTO user_db_access (user_no, database_id, access) VALUES (3, 1, 1), (4, 1, 1);
INSERT INTO user_params (user_no, printer, work_depots, seen_depots, order_depots, order_account, order_series,
    choose_account, email) VALUES
    (3, '\\FENBEDOR-SRV\DEPO_YAZICI', '3', '1,3', '3,1', '120.01.001', 'SS', 1, ''),
    (4, '\\FENBEDOR-SRV\DEPO_YAZICI', '3', '1,3', '3', '120.09.999', 'ST', 1, '');
INSERT INTO terminal_menu (user_no, sort_order, code, caption, menu_order) VALUES
    (3, 50, 'grpSiparis', 'SİPARİŞ', 0),
    (3, 51, 'AlinanSiparis', 'Alınan Sipariş Fişi', 1),
    (3, 52, 'AlinanSiparisPL', 'Alınan Sipariş Fişi PL', 2),
    (3, 53, 'AracDurum', 'Sipariş Araç Durumu', 3),
    (4, 50, 'grpSiparis', 'SİPARİŞ', 0),
    (4, 51, 'AlinanSiparis', 'Alınan Sipariş Fişi', 1),
    (4, 52, 'AlinanSiparisPL', 'Alınan Sipariş Fişi PL', 2),
    (4, 53, 'AracDurum', 'Sipariş Araç Durumu', 3);

-- Customer orders of the vehicle-status screen: SA-801 (no vehicle yet), SA-802 (vehicle arrived and loaded);
-- SA-803 is partly delivered, so the order screens open it read-only.
INSERT INTO orders (id, order_type, kind, series, order_no, barcode, order_date, delivery_date, account_code,
    real_account_code, depot_no, currency_no, payment_plan, salesman_code, price_list_no, export_code, sales_type,
    status, delivery_status, vehicle_status, revision_id, update_count, note, user_no) VALUES
    (801, 0, 0, 'SA', 801, '2000000008011', '2026-02-10 09:00:00', '2026-02-12 00:00:00', '120.01.001', '120.01.001',
        3, 0, 0, 'S01', 1, '', 0, 5, 12, 0, 1, 0, 'ANKA SEVKİYAT', 1),
    (802, 0, 0, 'SA', 802, '2000000008028', '2026-02-10 09:00:00', '2026-02-12 00:00:00', '120.02.001', '120.02.001',
        3, 2, 1, 'S02', 1, 'EXP-2026-02', 2, 5, 12, 15, 1, 0, 'ZAFER SEVKİYAT', 1),
    (803, 0, 0, 'SA', 803, '2000000008035', '2026-02-10 09:00:00', '2026-02-12 00:00:00', '120.01.002', '120.01.002',
        3, 0, -1, 'S01', 1, '', 0, 5, 12, 0, 1, 0, 'KISMİ TESLİM', 1);
INSERT INTO order_lines (id, order_id, line_no, item_code, barcode, lot_code, lot_no, unit_index, qty, delivered_qty,
    unit_price, vat_rate, depot_no) VALUES
    (801, 801, 1, '150.02.001', '8690001000035', '', 0, 1, 24, 0, 40, 20, 3),
    (802, 802, 1, '150.01.002', '8690001000028', 'GK2601', 1, 1, 36, 0, 4.5, 0, 3),
    (803, 803, 1, '150.02.001', '8690001000035', '', 0, 1, 48, 12, 40, 20, 3),
    (804, 803, 2, '150.02.002', '8690001000042', '', 0, 1, 20, 0, 30, 20, 3);
INSERT INTO order_vehicle_log (order_id, status, note, user_no, logged_at) VALUES
    (802, 14, 'Araç geldi', 1, '2026-02-11 08:30:00'),
    (802, 15, 'Araç yüklendi', 1, '2026-02-11 09:15:00');

-- == Product breakdown and PLC ==
INSERT INTO byte_values (v, val) WITH RECURSIVE n(v) AS (SELECT 0 UNION ALL SELECT v + 1 FROM n WHERE v < 255) SELECT v, v FROM n;

-- Breakdown slip VRM-1 (barcode 2600000000017): 6 of NEMLENDİRİCİ KREM lot NK2610 (production slip 0302-1) broken down
-- in MERKEZ DEPO into its parts.
INSERT INTO breakdown_lines (series, doc_no, line_no, doc_date, direction, depot_no, item_code, lot_code, lot_no, qty,
    amount, user_no) VALUES
    ('VRM', 1, 0, '2026-02-04 00:00:00', 1, 1, '150.01.001', 'NK2610', 10, 6, 0, 1),
    ('VRM', 1, 1, '2026-02-04 00:00:00', 0, 1, '152.01.001', 'GL2601', 1, 0.12, 0, 1),
    ('VRM', 1, 2, '2026-02-04 00:00:00', 0, 1, '152.01.002', '', 0, 0.006, 0, 1),
    ('VRM', 1, 3, '2026-02-04 00:00:00', 0, 1, '151.01.001', '', 0, 6, 0, 1);
INSERT INTO stock_movements (move_date, item_code, depot_no, shelf_code, lot_code, lot_no, qty_in, qty_out, unit_price,
    doc_type, doc_series, doc_no, line_no, user_no, note) VALUES
    ('2026-02-04 00:00:00', '150.01.001', 1, '', 'NK2610', 10, 0, 6, 0, 6, 'VRM', 1, 0, 1, 'URUN BOZMA'),
    ('2026-02-04 00:00:00', '152.01.001', 1, '', 'GL2601', 1, 0.12, 0, 0, 6, 'VRM', 1, 1, 1, 'URUN BOZMA'),
    ('2026-02-04 00:00:00', '152.01.002', 1, '', '', 0, 0.006, 0, 0, 6, 'VRM', 1, 2, 1, 'URUN BOZMA'),
    ('2026-02-04 00:00:00', '151.01.001', 1, '', '', 0, 6, 0, 0, 6, 'VRM', 1, 3, 1, 'URUN BOZMA');

-- PLCs (addresses on this machine): two filling lines and a passive one, one injection machine (barcode 2970000000011).
INSERT INTO plc_machines (code, name, kind, ip, barcode, status_address, active) VALUES
    (1, 'DOLUM HATTI 1', 'DOLUM', '127.0.0.1', '', 0, 1),
    (2, 'DOLUM HATTI 2', 'DOLUM', '127.0.0.2', '', 0, 1),
    (3, 'DOLUM HATTI 3', 'DOLUM', '127.0.0.3', '', 0, 0),
    (11, 'ENJEKSİYON 1', 'ENJ', '127.0.0.1', '2970000000011', 200, 1);
INSERT INTO plc_staff (code, name, barcode) VALUES
    (101, 'ALİ VURAL', '2980000000010'),
    (102, 'AYŞE DEMİR', '2980000000027');
INSERT INTO plc_products (item_code, product_no, color_no) VALUES ('150.02.001', 12, 3), ('150.01.001', 7, 1);
-- Planned work order for the filling line (barcode "26" + code + check digit = 2626010000212).
INSERT INTO work_orders (code, item_code, qty, order_date, depot_no, exit_depot_no, lot_code, lot_no, kind,
    acc_group_code, status, planned, note) VALUES
    ('2601000021', '150.02.001', 600, '2026-02-12 08:00:00', 1, 2, '', 0, 0, 'MAM01', 0, 1, 'DOLUM PLANI');

-- == Order picking from packages and stands, Modula matching, packing lists ==
-- The package store (19) and the stand store (54) the Paketten / Standdan screens pick from (hard-coded in the screens).
INSERT INTO depots (depot_no, record_no, name, is_transit) VALUES (19, 19, 'PAKET DEPO', 0), (54, 54, 'STAND DEPO', 0);
INSERT INTO stock_movements (move_date, item_code, depot_no, shelf_code, lot_code, lot_no, qty_in, qty_out, unit_price,
    doc_type, doc_series, doc_no, line_no, note) VALUES
    ('2026-01-02 08:00:00', '150.02.001', 19, '', '', 0, 240, 0, 28, 9, 'DEV', 19, 1, 'DEVİR'),
    ('2026-01-02 08:00:00', '150.01.001', 19, '', 'NK2602', 2, 144, 0, 42.5, 9, 'DEV', 19, 2, 'DEVİR'),
    ('2026-01-02 08:00:00', '150.02.002', 19, '', '', 0, 40, 0, 24, 9, 'DEV', 19, 3, 'DEVİR'),
    ('2026-01-02 08:00:00', '150.02.001', 54, '', '', 0, 120, 0, 28, 9, 'DEV', 54, 1, 'DEVİR'),
    ('2026-01-02 08:00:00', '150.02.002', 54, '', '', 0, 20, 0, 24, 9, 'DEV', 54, 2, 'DEVİR');
-- Orders: 901 picked from packages, 902 from packages with lots, 903 from the stand, 904 packed (packing list).
INSERT INTO orders (id, order_type, kind, series, order_no, barcode, order_date, delivery_date, account_code,
    real_account_code, depot_no, currency_no, payment_plan, salesman_code, price_list_no, export_code, sales_type,
    status, delivery_status, vehicle_status, revision_id, update_count, note, user_no) VALUES
    (901, 0, 0, 'SP', 901, '2000000009018', '2026-02-09 09:00:00', '2026-02-12 00:00:00', '120.01.001', '120.01.001',
        3, 0, 0, 'S01', 1, '', 0, 5, 0, 0, 1, 0, 'PAKETTEN', 1),
    (902, 0, 0, 'SP', 902, '2000000009025', '2026-02-09 09:00:00', '2026-02-12 00:00:00', '120.01.001', '120.01.001',
        3, 0, 0, 'S01', 1, '', 0, 5, 0, 0, 1, 0, 'PAKETTEN PARTİLİ', 1),
    (903, 0, 0, 'SP', 903, '2000000009032', '2026-02-09 09:00:00', '2026-02-12 00:00:00', '120.01.002', '120.01.002',
        3, 0, -1, 'S01', 1, '', 0, 5, 0, 0, 1, 0, 'STANDDAN', 1),
    (904, 0, 0, 'SP', 904, '2000000009049', '2026-02-09 09:00:00', '2026-02-12 00:00:00', '120.01.001', '120.01.001',
        3, 0, 0, 'S01', 1, '', 0, 5, 12, 0, 1, 0, 'ÇEKİ LİSTESİ', 1);
INSERT INTO order_lines (id, order_id, line_no, item_code, barcode, lot_code, lot_no, unit_index, qty, delivered_qty,
    unit_price, vat_rate, depot_no) VALUES
    (901, 901, 1, '150.02.001', '8690001000035', '', 0, 1, 48, 0, 40, 20, 3),
    (902, 901, 2, '150.01.001', '8690001000011', '', 0, 1, 24, 0, 60, 20, 3),
    (903, 902, 1, '150.01.001', '8690001000011', '', 0, 1, 48, 0, 60, 20, 3),
    (904, 902, 2, '150.02.001', '8690001000035', '', 0, 1, 24, 0, 40, 20, 3),
    (905, 903, 1, '150.02.001', '8690001000035', '', 0, 1, 24, 0, 40, 20, 3),
    (906, 904, 1, '150.01.001', '8690001000011', '', 0, 1, 96, 0, 60, 20, 3),
    (907, 904, 2, '150.02.001', '8690001000035', '', 0, 1, 48, 0, 40, 20, 3);
-- Modula: station M01 box K01 already holds order SA-1.
INSERT INTO modula_matches (station, box, order_barcode, user_no) VALUES ('M01', 'K01', '2000000000015', 1);
-- Cartons (no product) and two products' own box barcodes (NEM KREM ×48, ŞAMPUAN ×24).
INSERT INTO packing_boxes (barcode, name, width, length, height) VALUES
    ('2100000000015', 'KOLİ 60x40x40', 60, 40, 40),
    ('8690002000027', 'NEM KREM 50 KOLİ', 40, 30, 25),
    ('8690002000058', 'ŞAMPUAN 400 KOLİ', 40, 30, 30);
