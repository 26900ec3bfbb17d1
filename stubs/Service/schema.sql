-- Stand-in of the FENBEDOR_WS server's ERP database: the tables the stand-in service keeps its data in (SQLite).
-- Run at every start of ServiceHost (fresh database: schema.sql, then seed.sql).
-- Type conventions: real numbers DOUBLE, dates DATETIME ('YYYY-MM-DD HH:MM:SS'), flags BOOLEAN (come back as Boolean),
-- numbers the client wants as Int32 (depot/currency/unit/user numbers) INT, row ids INTEGER, text TEXT.
-- Id and code columns are NOT NULL. Areas append their own tables at the end under "-- == <Area> ==".

-- == Core ==

-- Firms (sp_EB_FirmaSec @KOD = firm number)
CREATE TABLE firms (
    firm_no     INT     NOT NULL PRIMARY KEY,
    name        TEXT    NOT NULL
);

-- ERP databases; the row with is_default = 1 is what IniFileOku answers: "db_name|firm_no|year".
-- sp_EB_DatabaseSec looks up db_name, sp_EB_VeritabaniSec looks up code (db_name without "MikroDB_V15_").
CREATE TABLE erp_databases (
    id          INT     NOT NULL PRIMARY KEY,
    db_name     TEXT    NOT NULL UNIQUE,
    code        TEXT    NOT NULL,
    firm_no     INT     NOT NULL,
    year        INT     NOT NULL,
    is_default  BOOLEAN NOT NULL DEFAULT 0
);

-- Users. password_hash = mod_Genel.Sifrele(password) (42 hex characters), compared by frm_Giris / frm_Password.
CREATE TABLE users (
    user_no       INT     NOT NULL PRIMARY KEY,
    name          TEXT    NOT NULL UNIQUE COLLATE NOCASE,
    long_name     TEXT    NOT NULL,
    password_hash TEXT    NOT NULL,
    email         TEXT    NOT NULL DEFAULT '',
    firm_code     TEXT    NOT NULL DEFAULT '',
    passive       BOOLEAN NOT NULL DEFAULT 0
);

-- Which user may use which ERP database (sp_EB_DBYetkiSec: user NAME + erp_databases.id).
CREATE TABLE user_db_access (
    user_no     INT     NOT NULL,
    database_id INT     NOT NULL,
    access      BOOLEAN NOT NULL DEFAULT 1,
    PRIMARY KEY (user_no, database_id)
);

-- Per-user terminal parameters (sp_EB_KullaniciParamSec). *_depots are comma-separated depot numbers ("1,2,3").
CREATE TABLE user_params (
    user_no                     INT     NOT NULL PRIMARY KEY,
    printer                     TEXT    NOT NULL DEFAULT '',   -- YAZICI
    source_depots               TEXT    NOT NULL DEFAULT '',   -- KAYNAK DEPO
    target_depots               TEXT    NOT NULL DEFAULT '',   -- HEDEF DEPO
    ship_depots                 TEXT    NOT NULL DEFAULT '',   -- SEVK DEPO
    exit_depots                 TEXT    NOT NULL DEFAULT '',   -- CIKIS DEPO
    work_depots                 TEXT    NOT NULL DEFAULT '',   -- CALISTIGI DEPO
    seen_depots                 TEXT    NOT NULL DEFAULT '',   -- GORDUGU DEPO
    order_depots                TEXT    NOT NULL DEFAULT '',   -- SIPARIS DEPO
    order_account               TEXT    NOT NULL DEFAULT '',   -- SIPARIS CARI
    order_series                TEXT    NOT NULL DEFAULT '',   -- SIPARIS SERI
    purchase_order_depots       TEXT    NOT NULL DEFAULT '',   -- VERILEN SIPARIS DEPO
    purchase_order_account      TEXT    NOT NULL DEFAULT '',   -- VERILEN SIPARIS CARI
    purchase_order_series       TEXT    NOT NULL DEFAULT '',   -- VERILEN SIPARIS SERI
    choose_account              BOOLEAN NOT NULL DEFAULT 1,    -- CARI SEC
    purchase_choose_account     BOOLEAN NOT NULL DEFAULT 1,    -- VERILEN SIPARIS CARI SEC
    production_date_enabled     BOOLEAN NOT NULL DEFAULT 1,    -- URETIM TARIH ENABLED
    transfer_date_enabled       BOOLEAN NOT NULL DEFAULT 1,    -- SEVK TARIH ENABLED
    print_enabled               BOOLEAN NOT NULL DEFAULT 1,    -- YAZDIR
    production_can_delete       BOOLEAN NOT NULL DEFAULT 1,    -- URETIM SILEBILIR
    order_scan_mode             TINYINT NOT NULL DEFAULT 0,    -- SIPARIS OKUTMA (Byte)
    email                       TEXT    NOT NULL DEFAULT ''    -- EMAIL
);

-- General parameters per firm code (sp_EB_GenelParamSec_1 @DB = EBI.ini Firm, e.g. FENBEDOR).
CREATE TABLE general_params (
    db                          TEXT    NOT NULL PRIMARY KEY,
    mail_from                   TEXT    NOT NULL DEFAULT '',   -- MAIL FROM
    mail_from_out               TEXT    NOT NULL DEFAULT '',   -- MAIL FROM OUT
    production_mail             TEXT    NOT NULL DEFAULT '',   -- URETIM MAIL (";"-list)
    depot_mail                  TEXT    NOT NULL DEFAULT '',   -- DEPO MAIL
    transfer_reason             TEXT    NOT NULL DEFAULT '',   -- DEPO SEVK NEDEN
    transfer_reason_mail        TEXT    NOT NULL DEFAULT '',   -- DEPO SEVK NEDEN MAIL
    order_vehicle_status        TEXT    NOT NULL DEFAULT '',   -- SIPARIS ARAC DURUM
    order_officer_mail          TEXT    NOT NULL DEFAULT '',   -- SIPARIS YETKILI MAIL
    production_follow_depot     TEXT    NOT NULL DEFAULT '',   -- URTSURETAKPDEPO
    order_invoice_mail          TEXT    NOT NULL DEFAULT '',   -- SIPARIS FATURA MAIL
    date_limit                  DATETIME NOT NULL,             -- TARIH LIMIT
    production_can_delete       BOOLEAN NOT NULL DEFAULT 1,    -- URETIM SILEBILIR
    order_default_depot         INT     NOT NULL DEFAULT 0,    -- SIPARIS DEFAULT DEPO
    order_fulfilled_depot       INT     NOT NULL DEFAULT 0,    -- SIPARIS KARSILANAN DEPO
    order_fill_percent          DOUBLE  NOT NULL DEFAULT 0,    -- SIPKARYUZDE
    production_scrap_consume    DOUBLE  NOT NULL DEFAULT 0,    -- URTFIRESARF
    transit_depot               INT     NOT NULL DEFAULT 0,    -- NAKLIYEDEPO
    request_series              TEXT    NOT NULL DEFAULT '',   -- TALEPSERI
    transfer_series             TEXT    NOT NULL DEFAULT '',   -- DEPOSEVKSERI
    shelf_tracking              BOOLEAN NOT NULL DEFAULT 0     -- RAFTAKIBI
);

-- Form rights (sp_EB_KullaniciYetkiSec @MENUADI = form caption as the client passes it).
CREATE TABLE user_rights (
    user_no     INT     NOT NULL,
    menu_name   TEXT    NOT NULL COLLATE NOCASE,
    can_view    BOOLEAN NOT NULL DEFAULT 1,
    PRIMARY KEY (user_no, menu_name)
);

-- Terminal menu rows per user, in display order (sort_order). menu_order 0 = group header row (ACIKLAMA free text),
-- otherwise an item whose code is one of the names frm_Main1.ButtonClicked knows.
CREATE TABLE terminal_menu (
    user_no     INT     NOT NULL,
    sort_order  INT     NOT NULL,
    code        TEXT    NOT NULL,   -- ACIKLAMA
    caption     TEXT    NOT NULL,   -- MENUADI
    menu_order  INT     NOT NULL,   -- MENUSIRA
    PRIMARY KEY (user_no, sort_order)
);

-- Handheld device assignments by MAC (sp_EB_CihazZimmetSec).
CREATE TABLE device_assignments (
    mac         TEXT    NOT NULL PRIMARY KEY COLLATE NOCASE,
    person      TEXT    NOT NULL
);

-- Login/logout log (sp_EB_KullaniciHareketleri).
CREATE TABLE user_log (
    id          INTEGER PRIMARY KEY AUTOINCREMENT,
    user_no     INT     NOT NULL,
    action      INT     NOT NULL,   -- 0 login, 1 logout/exit/update
    db          TEXT    NOT NULL DEFAULT '',
    year        INT     NOT NULL DEFAULT 0,
    ip          TEXT    NOT NULL DEFAULT '',
    device      TEXT    NOT NULL DEFAULT '',
    program     TEXT    NOT NULL DEFAULT '',
    logged_at   DATETIME NOT NULL DEFAULT (datetime('now','localtime'))
);

-- Document audit trail (sp_EB_EvrakHareketleri).
CREATE TABLE document_log (
    id          INTEGER PRIMARY KEY AUTOINCREMENT,
    doc_type    INT     NOT NULL,   -- EVRAKTIPI
    op_type     INT     NOT NULL,   -- ISLEMTIPI (0 created, 1 deleted, 2 opened, 5 saved, 6 printed, 7 print failed, 10 reopened)
    user_no     INT     NOT NULL,
    doc_no      TEXT    NOT NULL DEFAULT '',
    erp_doc_no  TEXT    NOT NULL DEFAULT '',
    erp_doc_series TEXT NOT NULL DEFAULT '',
    note        TEXT    NOT NULL DEFAULT '',
    logged_at   DATETIME NOT NULL DEFAULT (datetime('now','localtime'))
);

-- Published program versions (GetUpdateInfo name/platform/arch; an update is available when a row is newer).
CREATE TABLE app_versions (
    app         TEXT    NOT NULL,   -- "FENBEDOR"
    platform    TEXT    NOT NULL,   -- "WCE"
    processor   TEXT    NOT NULL,   -- "ARM"
    major       INT     NOT NULL,
    minor       INT     NOT NULL,
    build       INT     NOT NULL,
    url         TEXT    NOT NULL DEFAULT '',
    PRIMARY KEY (app, platform, processor, major, minor, build)
);

-- Currencies (DOVIZ NO 0 = TL).
CREATE TABLE currencies (
    currency_no INT     NOT NULL PRIMARY KEY,
    symbol      TEXT    NOT NULL,
    name        TEXT    NOT NULL
);

-- Depots (DEPO NO / DEPO ADI). KAYIT NO = record_no.
CREATE TABLE depots (
    depot_no    INT     NOT NULL PRIMARY KEY,
    record_no   INT     NOT NULL,
    name        TEXT    NOT NULL,
    is_transit  BOOLEAN NOT NULL DEFAULT 0
);

-- Depot approval / auto-transfer parameters (sp_EB_DepoOnayParamSecDB), per firm code, depot and side.
CREATE TABLE depot_approval_params (
    db                  TEXT    NOT NULL,
    depot_no            INT     NOT NULL,
    is_source           BOOLEAN NOT NULL,   -- KAYNAKMI
    mail                TEXT    NOT NULL DEFAULT '',   -- MAIL (";"-list)
    printer             TEXT    NOT NULL DEFAULT '',   -- YAZICI
    counterpart_depots  TEXT    NOT NULL DEFAULT '',   -- KARSIDEPOLARI (","-list)
    auto_transfer_depots TEXT   NOT NULL DEFAULT '',   -- OTOSEVKDEPOLARI (","-list)
    PRIMARY KEY (db, depot_no, is_source)
);

-- Shelves (RAF) in depots.
CREATE TABLE shelves (
    depot_no    INT     NOT NULL,
    shelf_code  TEXT    NOT NULL COLLATE NOCASE,
    name        TEXT    NOT NULL DEFAULT '',
    PRIMARY KEY (depot_no, shelf_code)
);

-- Stock groups (ANAGRUP / ALTGRUP); sub_group '' = the main group row.
CREATE TABLE stock_groups (
    main_group  TEXT    NOT NULL,
    sub_group   TEXT    NOT NULL DEFAULT '',
    name        TEXT    NOT NULL,
    PRIMARY KEY (main_group, sub_group)
);

-- Stock items. unit1..unit4 = unit names ('' = not defined); unitN_factor = how many base units (unit1) one unitN holds.
-- detail_tracking 2 = batch/lot tracked (DETAY TAKIP). unit_cost = fallback unit price (sp_EB_StokBirimFiyati).
CREATE TABLE stock_items (
    item_code       TEXT    NOT NULL PRIMARY KEY,
    name            TEXT    NOT NULL,
    short_name      TEXT    NOT NULL DEFAULT '',
    unit1           TEXT    NOT NULL DEFAULT 'ADET',
    unit2           TEXT    NOT NULL DEFAULT '',
    unit3           TEXT    NOT NULL DEFAULT '',
    unit4           TEXT    NOT NULL DEFAULT '',
    unit2_factor    DOUBLE  NOT NULL DEFAULT 0,
    unit3_factor    DOUBLE  NOT NULL DEFAULT 0,
    unit4_factor    DOUBLE  NOT NULL DEFAULT 0,
    detail_tracking INT     NOT NULL DEFAULT 0,
    main_group      TEXT    NOT NULL DEFAULT '',
    sub_group       TEXT    NOT NULL DEFAULT '',
    acc_group_code  TEXT    NOT NULL DEFAULT '',   -- MUHGRPKOD
    acc_account     TEXT    NOT NULL DEFAULT '',   -- MUHHESAP
    article         TEXT    NOT NULL DEFAULT '',   -- ARTIKEL
    color_code      TEXT    NOT NULL DEFAULT '',   -- RENKKODU
    size_code       TEXT    NOT NULL DEFAULT '',   -- BEDENKODU
    kind            INT     NOT NULL DEFAULT 0,    -- CINS (product kind)
    grp             TEXT    NOT NULL DEFAULT '',   -- GRUP
    invoice_code    TEXT    NOT NULL DEFAULT '',   -- FATURAKODU
    box_factor      DOUBLE  NOT NULL DEFAULT 0,    -- KOLIKATSAYI (units per box)
    unit_cost       DOUBLE  NOT NULL DEFAULT 0,
    vat_rate        DOUBLE  NOT NULL DEFAULT 18,
    passive         BOOLEAN NOT NULL DEFAULT 0
);

-- Barcodes: one barcode denotes one item in one unit (unit_index 1..4 = BIRIM PNTR).
CREATE TABLE barcodes (
    barcode     TEXT    NOT NULL PRIMARY KEY,
    item_code   TEXT    NOT NULL,
    unit_index  INT     NOT NULL DEFAULT 1
);
CREATE INDEX ix_barcodes_item ON barcodes(item_code);

-- Lots: batch code (PARTI KODU) + lot number (LOT NO) of a lot-tracked item.
CREATE TABLE lots (
    item_code   TEXT    NOT NULL,
    lot_code    TEXT    NOT NULL,
    lot_no      INT     NOT NULL,
    expiry_date DATETIME,
    PRIMARY KEY (item_code, lot_code, lot_no)
);

-- Salesmen (SATICI KODU) with mail.
CREATE TABLE salesmen (
    code        TEXT    NOT NULL PRIMARY KEY,
    name        TEXT    NOT NULL,
    email       TEXT    NOT NULL DEFAULT ''
);

-- Customers and suppliers (cari). kind 0 = customer, 1 = supplier. payment_plan: -1 cash, 0 days-based, >0 plan no.
CREATE TABLE accounts (
    id              INTEGER NOT NULL PRIMARY KEY,
    code            TEXT    NOT NULL UNIQUE COLLATE NOCASE,
    name            TEXT    NOT NULL,
    kind            INT     NOT NULL DEFAULT 0,
    currency_no     INT     NOT NULL DEFAULT 0,
    payment_plan    INT     NOT NULL DEFAULT 0,
    email           TEXT    NOT NULL DEFAULT '',
    salesman_code   TEXT    NOT NULL DEFAULT ''
);

-- Purchase price agreements (sp_EB_SatinalmaSartiFiyat). depot_no 0 = any depot.
CREATE TABLE purchase_prices (
    account_code TEXT   NOT NULL,
    item_code   TEXT    NOT NULL,
    depot_no    INT     NOT NULL DEFAULT 0,
    start_date  DATETIME NOT NULL,
    end_date    DATETIME NOT NULL,
    price       DOUBLE  NOT NULL
);

-- THE stock ledger: every quantity on hand is summed from here (qty_in - qty_out) by item/depot/shelf/lot/date.
-- Quantities are in the base unit (unit1). A transfer is two rows (out of one depot, into another).
-- doc_type: 1 depot transfer, 2 shelf movement/count, 3 request, 6 delivery note/goods receipt, 5 production, 9 opening.
CREATE TABLE stock_movements (
    id          INTEGER PRIMARY KEY AUTOINCREMENT,
    move_date   DATETIME NOT NULL,
    item_code   TEXT    NOT NULL,
    depot_no    INT     NOT NULL,
    shelf_code  TEXT    NOT NULL DEFAULT '' COLLATE NOCASE,
    lot_code    TEXT    NOT NULL DEFAULT '',
    lot_no      INT     NOT NULL DEFAULT 0,
    qty_in      DOUBLE  NOT NULL DEFAULT 0,
    qty_out     DOUBLE  NOT NULL DEFAULT 0,
    unit_price  DOUBLE  NOT NULL DEFAULT 0,
    doc_type    INT     NOT NULL DEFAULT 0,
    doc_series  TEXT    NOT NULL DEFAULT '',
    doc_no      INT     NOT NULL DEFAULT 0,
    line_no     INT     NOT NULL DEFAULT 0,
    account_code TEXT   NOT NULL DEFAULT '',
    user_no     INT     NOT NULL DEFAULT 0,
    note        TEXT    NOT NULL DEFAULT ''
);
CREATE INDEX ix_stock_movements_item ON stock_movements(item_code, depot_no);
CREATE INDEX ix_stock_movements_doc ON stock_movements(doc_type, doc_series, doc_no);

-- Orders: order_type 0 = customer (sales, "alınan"), 1 = supplier (purchase, "verilen").
-- kind = SiparisCins (0 normal, 1 export-registered, 2 export, 3 special). status = SiparisDurum (1 new .. 10 closed),
-- delivery_status = IrsaliyeDurum (0, 11 preparing, 12 prepared, 13 deleted), vehicle_status = AracDurum (0, 14, 15, 16).
CREATE TABLE orders (
    id              INTEGER NOT NULL PRIMARY KEY,   -- RECNO
    order_type      INT     NOT NULL,
    kind            INT     NOT NULL DEFAULT 0,
    series          TEXT    NOT NULL,
    order_no        INT     NOT NULL,
    barcode         TEXT    NOT NULL DEFAULT '',    -- order barcode (13 chars)
    order_date      DATETIME NOT NULL,
    delivery_date   DATETIME NOT NULL,
    account_code    TEXT    NOT NULL,               -- invoice customer / supplier
    real_account_code TEXT  NOT NULL DEFAULT '',    -- real customer (ASILMUS)
    depot_no        INT     NOT NULL,
    currency_no     INT     NOT NULL DEFAULT 0,
    payment_plan    INT     NOT NULL DEFAULT 0,
    salesman_code   TEXT    NOT NULL DEFAULT '',
    price_list_no   INT     NOT NULL DEFAULT 0,
    export_code     TEXT    NOT NULL DEFAULT '',
    sales_type      INT     NOT NULL DEFAULT 0,
    status          INT     NOT NULL DEFAULT 1,
    delivery_status INT     NOT NULL DEFAULT 0,
    vehicle_status  INT     NOT NULL DEFAULT 0,
    revision_id     INT     NOT NULL DEFAULT 0,
    update_count    INT     NOT NULL DEFAULT 0,
    note            TEXT    NOT NULL DEFAULT '',
    user_no         INT     NOT NULL DEFAULT 0,
    UNIQUE (order_type, series, order_no)
);

-- Order lines (REC NO = id). qty in the base unit; delivered_qty = already delivered/received.
CREATE TABLE order_lines (
    id              INTEGER NOT NULL PRIMARY KEY,
    order_id        INT     NOT NULL,
    line_no         INT     NOT NULL,
    item_code       TEXT    NOT NULL,
    barcode         TEXT    NOT NULL DEFAULT '',
    lot_code        TEXT    NOT NULL DEFAULT '',
    lot_no          INT     NOT NULL DEFAULT 0,
    unit_index      INT     NOT NULL DEFAULT 1,
    qty             DOUBLE  NOT NULL DEFAULT 0,
    delivered_qty   DOUBLE  NOT NULL DEFAULT 0,
    unit_price      DOUBLE  NOT NULL DEFAULT 0,
    vat_rate        DOUBLE  NOT NULL DEFAULT 18,
    discount1       DOUBLE  NOT NULL DEFAULT 0,
    discount2       DOUBLE  NOT NULL DEFAULT 0,
    discount3       DOUBLE  NOT NULL DEFAULT 0,
    depot_no        INT     NOT NULL DEFAULT 0,
    UNIQUE (order_id, line_no)
);

-- Work orders (İŞ EMRİ). status: 0 open/awaiting, 1 approved/started, 2 rejected, 3 finished.
CREATE TABLE work_orders (
    code            TEXT    NOT NULL PRIMARY KEY,   -- ISEMRIKODU (also its barcode)
    item_code       TEXT    NOT NULL,               -- product
    qty             DOUBLE  NOT NULL,
    order_date      DATETIME NOT NULL,
    depot_no        INT     NOT NULL,               -- SEVK DEPO (product goes into)
    exit_depot_no   INT     NOT NULL,               -- CIKIS DEPO (materials come from)
    lot_code        TEXT    NOT NULL DEFAULT '',
    lot_no          INT     NOT NULL DEFAULT 0,
    kind            INT     NOT NULL DEFAULT 0,     -- recipe kind (CINS)
    acc_group_code  TEXT    NOT NULL DEFAULT '',    -- ISEMRIMUHGRPKOD
    status          INT     NOT NULL DEFAULT 0,
    planned         BOOLEAN NOT NULL DEFAULT 0,
    note            TEXT    NOT NULL DEFAULT ''
);

-- Recipes: material lines per product (qty of material per ONE unit of product), by recipe kind/colour/size.
CREATE TABLE recipes (
    product_code    TEXT    NOT NULL,
    kind            INT     NOT NULL DEFAULT 0,
    color           TEXT    NOT NULL DEFAULT '',
    size            TEXT    NOT NULL DEFAULT '',
    line_no         INT     NOT NULL,
    material_code   TEXT    NOT NULL,
    qty             DOUBLE  NOT NULL,
    unit_index      INT     NOT NULL DEFAULT 1,
    exit_depot_no   INT     NOT NULL DEFAULT 0,
    PRIMARY KEY (product_code, kind, color, size, line_no)
);

-- Small helper for procedures that must answer a computed Boolean column: join on v and select val.
CREATE TABLE bool_values (
    v           INT     NOT NULL PRIMARY KEY,
    val         BOOLEAN NOT NULL
);

-- == Order picking (waybills) ==
-- Delivery notes (irsaliye) prepared from customer orders and the depot transfers that feed them, as the picking screens
-- save them scan by scan (SiparisIrsaliyeKaydet_4 / _PL): one line per document, item, lot and user; qty in the base unit.
-- A document is (series, doc_no, doc_kind, kind, normal_return, doc_type) = the client's @SERI, @EVRAKNO, @TIP, @CINS,
-- @NORMALIADE, @EVRAKTIP (waybill: TIP 1, CINS 0/2/12, EVRAKTIP 1; transfer: TIP 2, CINS 6, EVRAKTIP 2).
-- Every line also stands in stock_movements (line_no = id): waybill doc_type 6 out of its depot, transfer doc_type 1
-- out of the source and into the target depot.
CREATE TABLE waybill_lines (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    series          TEXT    NOT NULL,
    doc_no          INT     NOT NULL,
    doc_kind        INT     NOT NULL,
    kind            INT     NOT NULL,
    normal_return   INT     NOT NULL DEFAULT 0,
    doc_type        INT     NOT NULL,
    doc_date        DATETIME NOT NULL,
    source_depot    INT     NOT NULL,
    target_depot    INT     NOT NULL,
    item_code       TEXT    NOT NULL,
    lot_code        TEXT    NOT NULL DEFAULT '',
    lot_no          INT     NOT NULL DEFAULT 0,
    qty             DOUBLE  NOT NULL,
    account_code    TEXT    NOT NULL DEFAULT '',
    currency_no     INT     NOT NULL DEFAULT 0,
    price_list_no   INT     NOT NULL DEFAULT 0,
    salesman_code   TEXT    NOT NULL DEFAULT '',
    export_code     TEXT    NOT NULL DEFAULT '',
    order_id        INT     NOT NULL DEFAULT 0,    -- orders.id the line was picked for
    user_no         INT     NOT NULL DEFAULT 0
);
CREATE INDEX ix_waybill_lines_doc ON waybill_lines(series, doc_no, doc_kind, kind);

-- Order status changes sent with the waybill operations (dsDurum: 11 preparing, 12 prepared, 13 deleted, 10 closed).
CREATE TABLE order_status_log (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    order_id        INT     NOT NULL,
    status          INT     NOT NULL,
    note            TEXT    NOT NULL DEFAULT '',
    user_no         INT     NOT NULL DEFAULT 0,
    logged_at       DATETIME NOT NULL DEFAULT (datetime('now','localtime'))
);

-- Scan log of the picking screens (sp_EB_FenbedorSiparisRaporEkle / ...EklePL), printed as rpt_SiparisOkumaRapor.
CREATE TABLE order_scan_log (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    order_barcode   TEXT    NOT NULL DEFAULT '',
    order_series    TEXT    NOT NULL DEFAULT '',
    order_no        INT     NOT NULL DEFAULT 0,
    item_code       TEXT    NOT NULL DEFAULT '',
    lot_code        TEXT    NOT NULL DEFAULT '',
    lot_no          INT     NOT NULL DEFAULT 0,
    qty             DOUBLE  NOT NULL DEFAULT 0,
    item_barcode    TEXT    NOT NULL DEFAULT '',
    message         TEXT    NOT NULL DEFAULT '',
    action          TEXT    NOT NULL DEFAULT '',   -- Oku / Ekle / Çıkar
    user_no         INT     NOT NULL DEFAULT 0,
    scan_mode       INT     NOT NULL DEFAULT 0,    -- SIPARIS OKUTMA of the user
    logged_at       DATETIME NOT NULL DEFAULT (datetime('now','localtime'))
);

-- Customers that may receive inward-processing (DIR) goods: order header column DIR.
CREATE TABLE dir_accounts (
    account_code    TEXT    NOT NULL PRIMARY KEY
);

-- == Depot transfers ==
-- Inter-depot transfer slips (sp_EB_DepoNakliye…), one header per slip, lines written one by one as they are scanned.
-- doc_barcode = BELGENO / EVRAK NO, the 13-digit number the user types or scans to reopen a slip.
-- sent (SEVKDURUM) 0 = still being entered ("askıda"), 1 = saved; flag (FLAG) 1 = received by the target depot
-- (or delivered without receipt); returned (IADE) 1 = sent back by the target depot.
-- Stock: each line is posted to stock_movements (doc_type 1, doc_series/doc_no of the slip, line_no = line id) at once,
-- out of the source depot/shelf into the transit depot; receipt posts transit -> target, a return transit -> source.
CREATE TABLE transfer_slips (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    firm_no         INT     NOT NULL DEFAULT 0,
    series          TEXT    NOT NULL,
    doc_no          INT     NOT NULL,
    doc_barcode     TEXT    NOT NULL UNIQUE,
    doc_date        DATETIME NOT NULL,
    source_depot    INT     NOT NULL,
    transit_depot   INT     NOT NULL DEFAULT 0,
    target_depot    INT     NOT NULL,
    transfer_type   INT     NOT NULL DEFAULT 0,    -- SEVKTIPI: 0 transfer, 1 without receipt, 2 depot approval
    request_id      INT     NOT NULL DEFAULT 0,    -- TALEP ID
    created_by      INT     NOT NULL,              -- OLUSTURAN
    sent            INT     NOT NULL DEFAULT 0,
    flag            INT     NOT NULL DEFAULT 0,
    returned        INT     NOT NULL DEFAULT 0,
    last_user       INT     NOT NULL DEFAULT 0,
    UNIQUE (series, doc_no)
);

-- Lines: qty in the scanned unit (unit_index = BIRIMPNTR), base_qty in unit 1; received = the line's FLAG.
CREATE TABLE transfer_lines (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    slip_id         INT     NOT NULL,
    line_no         INT     NOT NULL,
    item_code       TEXT    NOT NULL,
    lot_code        TEXT    NOT NULL DEFAULT '',
    lot_no          INT     NOT NULL DEFAULT 0,
    shelf_code      TEXT    NOT NULL DEFAULT '',
    unit_index      INT     NOT NULL DEFAULT 1,
    qty             DOUBLE  NOT NULL,
    base_qty        DOUBLE  NOT NULL,
    reason          TEXT    NOT NULL DEFAULT '',
    received        INT     NOT NULL DEFAULT 0
);
CREATE INDEX ix_transfer_lines_slip ON transfer_lines(slip_id);

-- Transfer reasons (sp_EB_DepoSevkNedenSec): KODU, ADI; NEDEN (the text stored on a line) = name.
CREATE TABLE transfer_reasons (
    code            TEXT    NOT NULL PRIMARY KEY,
    name            TEXT    NOT NULL
);

-- Which target depots a source depot may ship DIR goods to (sp_EB_DepoNakliyeDIRHakKontrol): kind 'MLZ' = DIR material,
-- 'URN' = product containing DIR material; target_depots = ","-list.
CREATE TABLE transfer_dir_rights (
    db              TEXT    NOT NULL,
    depot_no        INT     NOT NULL,
    kind            TEXT    NOT NULL,
    target_depots   TEXT    NOT NULL DEFAULT '',
    PRIMARY KEY (db, depot_no, kind)
);

-- == Production ==
-- Production slips (ürün giriş fişi) of work orders, saved by OnayliUretim, OnayliUretim_3 (approval = 1) and
-- Uretim_4 (approval = 0); one per work order. status (DURUM): 0 awaiting approval, 1 approved, 2 rejected.
-- Its stock moves are stock_movements rows doc_type 5, doc_series = series, doc_no = slip_no (line 0 product in,
-- lines 1.. materials out).
CREATE TABLE production_slips (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    work_order_code TEXT    NOT NULL UNIQUE,
    series          TEXT    NOT NULL,               -- EVRAK SERI (ddMM)
    slip_no         INT     NOT NULL,               -- EVRAK NO
    slip_date       DATETIME NOT NULL,
    depot_no        INT     NOT NULL,               -- SEVK DEPO (product goes into)
    item_code       TEXT    NOT NULL,
    barcode         TEXT    NOT NULL DEFAULT '',
    lot_code        TEXT    NOT NULL DEFAULT '',
    lot_no          INT     NOT NULL DEFAULT 0,
    qty             DOUBLE  NOT NULL,
    recipe_kind     INT     NOT NULL DEFAULT 0,     -- CINS
    approval        INT     NOT NULL DEFAULT 0,
    status          INT     NOT NULL DEFAULT 0,
    note            TEXT    NOT NULL DEFAULT '',
    user_no         INT     NOT NULL DEFAULT 0
);

-- Materials consumed by a production slip (base unit).
CREATE TABLE production_materials (
    slip_id         INT     NOT NULL,
    line_no         INT     NOT NULL,
    barcode         TEXT    NOT NULL DEFAULT '',
    item_code       TEXT    NOT NULL,
    lot_code        TEXT    NOT NULL DEFAULT '',
    lot_no          INT     NOT NULL DEFAULT 0,
    qty             DOUBLE  NOT NULL,
    exit_depot_no   INT     NOT NULL,
    PRIMARY KEY (slip_id, line_no)
);

-- Time / machine / staff records of a work order (UretimBilgileriKaydet, sp_EB_FenbedorUretimBilgileriSec).
CREATE TABLE production_info (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    work_order_code TEXT    NOT NULL,
    start_time      DATETIME NOT NULL,
    end_time        DATETIME NOT NULL,
    machine_code    TEXT    NOT NULL,
    staff_code      TEXT    NOT NULL,
    user_no         INT     NOT NULL DEFAULT 0
);

-- Scrap (fire) of a work order's materials; each also moves the material out (stock_movements doc_type 5,
-- doc_series 'FIRE', doc_no = id).
CREATE TABLE production_scrap (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    scrap_date      DATETIME NOT NULL,
    work_order_code TEXT    NOT NULL,
    item_code       TEXT    NOT NULL,
    lot_code        TEXT    NOT NULL DEFAULT '',
    lot_no          INT     NOT NULL DEFAULT 0,
    qty             DOUBLE  NOT NULL,
    depot_no        INT     NOT NULL,
    reason_code     TEXT    NOT NULL,
    user_no         INT     NOT NULL DEFAULT 0
);

CREATE TABLE machines (
    code            TEXT    NOT NULL PRIMARY KEY,
    name            TEXT    NOT NULL
);

CREATE TABLE employees (
    code            TEXT    NOT NULL PRIMARY KEY,
    name            TEXT    NOT NULL,
    grp             TEXT    NOT NULL DEFAULT ''      -- GRUP (the client lists "BLK")
);

CREATE TABLE scrap_reasons (
    code            TEXT    NOT NULL PRIMARY KEY,
    name            TEXT    NOT NULL
);

-- Colours and sizes of an item (SIRA = seq); recipes.color / recipes.size hold their names.
CREATE TABLE item_colors (
    item_code       TEXT    NOT NULL,
    seq             INT     NOT NULL,
    name            TEXT    NOT NULL,
    PRIMARY KEY (item_code, seq)
);
CREATE TABLE item_sizes (
    item_code       TEXT    NOT NULL,
    seq             INT     NOT NULL,
    name            TEXT    NOT NULL,
    PRIMARY KEY (item_code, seq)
);

-- Accounting integration accounts per production accounting group (sp_EB_EntegrasyonMuhHesapSec).
CREATE TABLE acc_integration (
    acc_group_code  TEXT    NOT NULL PRIMARY KEY,
    stock_accum     TEXT    NOT NULL,               -- STOKBIRIKIM
    stock_reflect   TEXT    NOT NULL,               -- STOKYANSITMA
    labour1 TEXT NOT NULL DEFAULT '', labour2 TEXT NOT NULL DEFAULT '', labour3 TEXT NOT NULL DEFAULT '',
    labour4 TEXT NOT NULL DEFAULT '', labour5 TEXT NOT NULL DEFAULT '',
    prod1 TEXT NOT NULL DEFAULT '', prod2 TEXT NOT NULL DEFAULT '', prod3 TEXT NOT NULL DEFAULT '',
    prod4 TEXT NOT NULL DEFAULT '', prod5 TEXT NOT NULL DEFAULT ''
);

-- Cost multipliers of a product (sp_EB_UrunCarpanSec CARPAN1..CARPAN10).
CREATE TABLE product_multipliers (
    item_code       TEXT    NOT NULL PRIMARY KEY,
    m1 DOUBLE NOT NULL DEFAULT 0, m2 DOUBLE NOT NULL DEFAULT 0, m3 DOUBLE NOT NULL DEFAULT 0, m4 DOUBLE NOT NULL DEFAULT 0,
    m5 DOUBLE NOT NULL DEFAULT 0, m6 DOUBLE NOT NULL DEFAULT 0, m7 DOUBLE NOT NULL DEFAULT 0, m8 DOUBLE NOT NULL DEFAULT 0,
    m9 DOUBLE NOT NULL DEFAULT 0, m10 DOUBLE NOT NULL DEFAULT 0
);

-- == Purchasing ==
-- Payment plans (ÖDEME PLANI) of purchases: plan number NO > 0 (0 and negatives are cash / day counts, see accounts).
CREATE TABLE payment_plans (
    plan_no     INT     NOT NULL PRIMARY KEY,
    code        TEXT    NOT NULL,
    name        TEXT    NOT NULL
);

-- Goods-receipt notes (mal kabul irsaliyesi), with or against supplier orders. A note is the client's key
-- (@TIP, @CINS, @NORMALIADE, @EVRAKTIP, @SERI, @EVRAKNO) = (doc_kind, kind, normal_return, doc_type, series, doc_no);
-- goods receipt: 0, 0, 0, 13. invoice_no > 0 = invoiced (read-only). payment: 0 cash, -N = N days, > 0 plan no.
CREATE TABLE goods_receipts (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    doc_kind        INT     NOT NULL,
    kind            INT     NOT NULL,
    normal_return   INT     NOT NULL,
    doc_type        INT     NOT NULL,
    series          TEXT    NOT NULL,
    doc_no          INT     NOT NULL,
    doc_date        DATETIME NOT NULL,
    account_code    TEXT    NOT NULL,
    depot_no        INT     NOT NULL,
    currency_no     INT     NOT NULL DEFAULT 0,
    payment         INT     NOT NULL DEFAULT 0,
    invoice_no      INT     NOT NULL DEFAULT 0,
    user_no         INT     NOT NULL DEFAULT 0,
    UNIQUE (doc_kind, kind, normal_return, doc_type, series, doc_no)
);

-- Lines of a goods-receipt note (qty in the base unit). order_line_id = order_lines.id received against (0 = no order),
-- order_qty = that line's ordered qty; unit_price and vat_unit (tax per unit) from the client's @TUTAR and @VERGI.
-- Every line also stands in stock_movements: doc_type 6, qty_in into the note's depot, note 'MAL KABUL'.
CREATE TABLE goods_receipt_lines (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    receipt_id      INT     NOT NULL,
    line_no         INT     NOT NULL,
    item_code       TEXT    NOT NULL,
    barcode         TEXT    NOT NULL DEFAULT '',
    lot_code        TEXT    NOT NULL DEFAULT '',
    lot_no          INT     NOT NULL DEFAULT 0,
    qty             DOUBLE  NOT NULL,
    unit_price      DOUBLE  NOT NULL DEFAULT 0,
    vat_unit        DOUBLE  NOT NULL DEFAULT 0,
    order_line_id   INT     NOT NULL DEFAULT 0,
    order_qty       DOUBLE  NOT NULL DEFAULT 0
);
CREATE INDEX ix_goods_receipt_lines_receipt ON goods_receipt_lines(receipt_id);

-- == Request slips and shelves ==
-- Depot request slips (talep fişi, sp_EB_DepoTalep…): one header per slip, lines written one by one as they are scanned.
-- doc_barcode = EVRAK NO, the 13-digit number ("28" + 10-digit doc_no + EAN-13 check digit) the user types to reopen it.
-- source_depot = KAYNAK DEPO (the depot asked for the goods, "Talep Edilen"), target_depot = HEDEF DEPO (the asking depot,
-- "Talep Eden"). flag (FLAG): 0 not sent yet, 1 sent, 2 assigned for preparation, 3 fulfilled. A request moves no stock.
CREATE TABLE request_slips (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    firm_no         INT     NOT NULL DEFAULT 0,
    series          TEXT    NOT NULL,
    doc_no          INT     NOT NULL,
    doc_barcode     TEXT    NOT NULL UNIQUE,
    doc_date        DATETIME NOT NULL,
    source_depot    INT     NOT NULL,
    target_depot    INT     NOT NULL,
    created_by      INT     NOT NULL,               -- OLUSTURAN
    flag            INT     NOT NULL DEFAULT 0,
    assigned_to     INT     NOT NULL DEFAULT 0,     -- GOREVLENDIRILEN
    fulfilled_by    INT     NOT NULL DEFAULT 0,     -- KARSILAYAN
    last_user       INT     NOT NULL DEFAULT 0,
    UNIQUE (series, doc_no)
);

-- Request lines: ID = id (the client sends it back to update the line), qty in the scanned unit (unit_index = BIRIMPNTR).
CREATE TABLE request_lines (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    slip_id         INT     NOT NULL,
    line_no         INT     NOT NULL,
    barcode         TEXT    NOT NULL DEFAULT '',
    item_code       TEXT    NOT NULL,
    lot_code        TEXT    NOT NULL DEFAULT '',
    lot_no          INT     NOT NULL DEFAULT 0,
    unit_index      INT     NOT NULL DEFAULT 1,
    qty             DOUBLE  NOT NULL
);
CREATE INDEX ix_request_lines_slip ON request_lines(slip_id);

-- Printers a depot's request slips go to (sp_EB_DepoParametreSec YAZICI1..3, tried in order; '' = none).
CREATE TABLE depot_printers (
    depot_no        INT     NOT NULL PRIMARY KEY,
    printer1        TEXT    NOT NULL DEFAULT '',
    printer2        TEXT    NOT NULL DEFAULT '',
    printer3        TEXT    NOT NULL DEFAULT ''
);

-- Shelf documents (series RAF, one number sequence): put-away/removal slips (frm_RafSevk, is_count 0, active at once) and
-- shelf counts (frm_DepoPLRSayim, is_count 1, shelf_code = the counted shelf, active (AKTIFMI) 0 until sp_EB_RafSayimSakla).
CREATE TABLE shelf_docs (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    firm_no         INT     NOT NULL DEFAULT 0,
    series          TEXT    NOT NULL,
    doc_no          INT     NOT NULL,
    doc_date        DATETIME NOT NULL,
    depot_no        INT     NOT NULL,
    shelf_code      TEXT    NOT NULL DEFAULT '' COLLATE NOCASE,
    is_count        INT     NOT NULL DEFAULT 0,
    active          INT     NOT NULL DEFAULT 0,
    created_by      INT     NOT NULL DEFAULT 0,
    UNIQUE (series, doc_no)
);

-- Lines: direction (SEVK TIPI) 0 onto the shelf (Giriş), 1 off it (Çıkış); qty in the scanned unit, base_qty in unit 1.
-- Stock: a put-away line stands in stock_movements at once (doc_type 2, doc_series/doc_no of the document, line_no = line
-- id) as two rows in its depot: out of the depot's unshelved stock (shelf_code '') onto the shelf for Giriş, the reverse
-- for Çıkış, so the depot total stays. A finished count posts, per counted item/lot, the difference between the counted
-- and the shelf's quantity on the shelf alone (an inventory adjustment).
CREATE TABLE shelf_doc_lines (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    doc_id          INT     NOT NULL,
    line_no         INT     NOT NULL,
    direction       INT     NOT NULL DEFAULT 0,
    barcode         TEXT    NOT NULL DEFAULT '',
    item_code       TEXT    NOT NULL,
    lot_code        TEXT    NOT NULL DEFAULT '',
    lot_no          INT     NOT NULL DEFAULT 0,
    shelf_code      TEXT    NOT NULL COLLATE NOCASE,
    unit_index      INT     NOT NULL DEFAULT 1,
    qty             DOUBLE  NOT NULL,
    base_qty        DOUBLE  NOT NULL,
    note            TEXT    NOT NULL DEFAULT '',
    user_no         INT     NOT NULL DEFAULT 0
);
CREATE INDEX ix_shelf_doc_lines_doc ON shelf_doc_lines(doc_id);

-- == Counting ==
-- Count documents the terminals finished (SayimEKLKaydet from frm_DepoSayim, SayimKaydet from frm_DepoSayimPLR):
-- the ERP count result rows (one per counted line whose barcode is a known item; qty in the base unit) under the count
-- document number the server gives (doc_no). Counts are results only: they do not move stock.
CREATE TABLE count_results (
    id          INTEGER PRIMARY KEY AUTOINCREMENT,
    doc_no      INT     NOT NULL,
    line_no     INT     NOT NULL,
    count_date  DATETIME NOT NULL,                  -- @SAYIMTARIHI
    depot_no    INT     NOT NULL,
    shelf_code  TEXT    NOT NULL DEFAULT '',
    item_code   TEXT    NOT NULL,
    lot_code    TEXT    NOT NULL DEFAULT '',
    lot_no      INT     NOT NULL DEFAULT 0,
    qty         DOUBLE  NOT NULL,
    user_no     INT     NOT NULL
);
-- The terminal's count lines as scanned (every line, also unknown barcodes, whose item_code is then the barcode) and the
-- count document they went into. source 'EKL' = SayimEKLKaydet, 'PLR' = SayimKaydet; count_no = the terminal's SAYIMNO.
CREATE TABLE count_lines (
    id          INTEGER PRIMARY KEY AUTOINCREMENT,
    doc_no      INT     NOT NULL,
    source      TEXT    NOT NULL,
    depot_no    INT     NOT NULL,
    shelf_code  TEXT    NOT NULL DEFAULT '',
    count_no    INT     NOT NULL,
    barcode     TEXT    NOT NULL,
    item_code   TEXT    NOT NULL,
    lot_code    TEXT    NOT NULL DEFAULT '',
    lot_no      INT     NOT NULL DEFAULT 0,
    unit_index  INT     NOT NULL DEFAULT 1,
    counted_qty DOUBLE  NOT NULL,                   -- in the barcode's unit (@SAYIMMIKTAR)
    base_qty    DOUBLE  NOT NULL,                   -- in the base unit (@MIKTAR1)
    user_no     INT     NOT NULL,
    created     DATETIME NOT NULL                   -- the line's date on the terminal (@CRDATE)
);
-- The count list a terminal last sent for printing (SayimYazdirKaydet), by the terminal's IP; rpt_Sayim reads it by @IP.
CREATE TABLE count_print_lists (
    ip          TEXT    NOT NULL,
    line_no     INT     NOT NULL,
    depot_no    INT     NOT NULL,
    shelf_code  TEXT    NOT NULL DEFAULT '',
    count_no    INT     NOT NULL,
    barcode     TEXT    NOT NULL,
    lot_code    TEXT    NOT NULL DEFAULT '',
    lot_no      INT     NOT NULL DEFAULT 0,
    qty         DOUBLE  NOT NULL,
    user_no     INT     NOT NULL,
    created     DATETIME NOT NULL,
    flag        INT     NOT NULL DEFAULT 0,
    PRIMARY KEY (ip, line_no)
);

-- == Sales orders ==
-- Vehicle status changes of customer orders (SiparisAracDurumGuncelle, sp_EB_FenbedorSiparisAracDurumSec): one row per
-- change; the order's current state stays in orders.vehicle_status (AracDurum 0 reset, 14 arrived, 15 loaded, 16 left).
CREATE TABLE order_vehicle_log (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    order_id        INT     NOT NULL,
    status          INT     NOT NULL,
    note            TEXT    NOT NULL DEFAULT '',
    user_no         INT     NOT NULL,
    logged_at       DATETIME NOT NULL
);

-- == Product breakdown and PLC ==
-- Product breakdown slips (ürün bozma / virman, series VRM) saved by UrunBozma: line 0 the product broken down (@TIP 1,
-- out of its depot), lines 1.. the parts it gives back (@TIP 0, into the depot). Every line also stands in stock_movements
-- (doc_type 6, doc_series/doc_no of the slip, line_no = line, note 'URUN BOZMA'); sp_EB_VirmanGeriAl deletes the slip.
CREATE TABLE breakdown_lines (
    series          TEXT    NOT NULL,
    doc_no          INT     NOT NULL,
    line_no         INT     NOT NULL,               -- @SATIRNO
    doc_date        DATETIME NOT NULL,
    direction       INT     NOT NULL,               -- @TIP: 1 out (the product), 0 in (a part)
    depot_no        INT     NOT NULL,
    item_code       TEXT    NOT NULL,
    lot_code        TEXT    NOT NULL DEFAULT '',
    lot_no          INT     NOT NULL DEFAULT 0,
    qty             DOUBLE  NOT NULL,               -- base unit
    amount          DOUBLE  NOT NULL DEFAULT 0,     -- @TUTAR
    user_no         INT     NOT NULL DEFAULT 0,
    PRIMARY KEY (series, doc_no, line_no)
);

-- Accounting lines (MUHFIS) of a breakdown slip, in the order sent.
CREATE TABLE breakdown_accounting (
    series          TEXT    NOT NULL,
    doc_no          INT     NOT NULL,
    line_no         INT     NOT NULL,
    account         TEXT    NOT NULL,               -- @HESAP
    item_code       TEXT    NOT NULL,
    qty             DOUBLE  NOT NULL,
    amount          DOUBLE  NOT NULL,
    PRIMARY KEY (series, doc_no, line_no)
);

-- Small helper for procedures that must answer a computed Byte column (e.g. CINS): join on v and select val.
CREATE TABLE byte_values (
    v           INT     NOT NULL PRIMARY KEY,
    val         TINYINT NOT NULL
);

-- PLCs the server writes job data to: filling lines (kind 'DOLUM', frm_PLC's machine list, addressed by IP) and injection
-- machines (kind 'ENJ', found by their barcode; status_address = ADRDURUM, the PLC's status word).
CREATE TABLE plc_machines (
    code            INT     NOT NULL PRIMARY KEY,
    name            TEXT    NOT NULL,
    kind            TEXT    NOT NULL,
    ip              TEXT    NOT NULL,
    barcode         TEXT    NOT NULL DEFAULT '',
    status_address  INT     NOT NULL DEFAULT 0,
    active          BOOLEAN NOT NULL DEFAULT 1
);

-- Staff badges read at the PLC screens (KODU is sent to the PLC).
CREATE TABLE plc_staff (
    code            INT     NOT NULL PRIMARY KEY,
    name            TEXT    NOT NULL,
    barcode         TEXT    NOT NULL UNIQUE
);

-- A product's numbers on the filling-line PLC (URUNKODU, RENKKODU).
CREATE TABLE plc_products (
    item_code       TEXT    NOT NULL PRIMARY KEY,
    product_no      INT     NOT NULL,
    color_no        INT     NOT NULL
);

-- What the server wrote to a PLC (PLCVeriYaz: filling line; PLCENJVeriYaz: injection machine), one row per send.
CREATE TABLE plc_writes (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    written_at      DATETIME NOT NULL,
    ip              TEXT    NOT NULL,
    machine_code    INT     NOT NULL,
    work_order      TEXT    NOT NULL DEFAULT '',    -- PLCVeriYaz strIsemri
    product_no      INT     NOT NULL DEFAULT 0,
    color_no        INT     NOT NULL DEFAULT 0,
    item_code       TEXT    NOT NULL DEFAULT '',    -- PLCENJVeriYaz strStokKodu
    status_address  INT     NOT NULL DEFAULT 0,
    staff1          INT     NOT NULL DEFAULT 0,
    staff2          INT     NOT NULL DEFAULT 0,
    total_cavities  INT     NOT NULL DEFAULT 0,
    working_cavities INT    NOT NULL DEFAULT 0
);

-- == Order picking from packages and stands, Modula matching, packing lists ==
-- Orders matched to a Modula station box (sp_EB_ModulaEkle / Sil / Sec): a box holds one order; the order is its barcode.
CREATE TABLE modula_matches (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    station         TEXT    NOT NULL,
    box             TEXT    NOT NULL,
    order_barcode   TEXT    NOT NULL,
    user_no         INT     NOT NULL DEFAULT 0,
    matched_at      DATETIME NOT NULL DEFAULT (datetime('now','localtime')),
    UNIQUE (station, box)
);

-- Packing list (çeki listesi) lines of a sales order, per list type (TIP 1 Koli, 2 Paket, 3 Stand/Tester, 4 Roxanne):
-- line no, box range first_box..last_box, the invoice code (stock_items.invoice_code) packed, total qty, qty per box,
-- box count, total gross/net weight and the box dimensions.
CREATE TABLE packing_list_lines (
    id              INTEGER PRIMARY KEY AUTOINCREMENT,
    order_series    TEXT    NOT NULL,
    order_no        INT     NOT NULL,
    list_type       INT     NOT NULL,
    line_no         INT     NOT NULL,
    first_box       INT     NOT NULL,
    last_box        INT     NOT NULL,
    invoice_code    TEXT    NOT NULL,
    qty             DOUBLE  NOT NULL DEFAULT 0,
    per_box         DOUBLE  NOT NULL DEFAULT 0,
    box_count       DOUBLE  NOT NULL DEFAULT 0,
    gross           DOUBLE  NOT NULL DEFAULT 0,
    net             DOUBLE  NOT NULL DEFAULT 0,
    width           DOUBLE  NOT NULL DEFAULT 0,
    length          DOUBLE  NOT NULL DEFAULT 0,
    height          DOUBLE  NOT NULL DEFAULT 0,
    box_barcode     TEXT    NOT NULL DEFAULT '',
    weight_entered  BOOLEAN NOT NULL DEFAULT 0,
    user_no         INT     NOT NULL DEFAULT 0,
    UNIQUE (order_series, order_no, list_type, line_no)
);

-- Box (koli) barcodes with their dimensions (sp_EB_KoliSec); a product's own box barcode (in barcodes) names its contents.
CREATE TABLE packing_boxes (
    barcode         TEXT    NOT NULL PRIMARY KEY,
    name            TEXT    NOT NULL DEFAULT '',
    width           DOUBLE  NOT NULL DEFAULT 0,
    length          DOUBLE  NOT NULL DEFAULT 0,
    height          DOUBLE  NOT NULL DEFAULT 0
);
