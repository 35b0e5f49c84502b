-- BK35MENU: menus, programs, users, groups and rights (goFC_IDMENU).
-- Plain PostgreSQL, names unquoted so they fold to lower case as the code's SQL expects.
-- RNo is generated here: fmLoadAP reloads these tables from text files without RNo.

CREATE EXTENSION IF NOT EXISTS citext;

CREATE TABLE id_apsys (
    rno           serial PRIMARY KEY,
    apid          varchar NOT NULL DEFAULT '',
    apname        varchar NOT NULL DEFAULT '',
    serverpath    varchar NOT NULL DEFAULT '',
    clientpath    varchar NOT NULL DEFAULT '',
    clientexepath varchar NOT NULL DEFAULT '',
    adocntstr     varchar NOT NULL DEFAULT '',
    dbpwd         varchar NOT NULL DEFAULT '',
    dbserver      varchar NOT NULL DEFAULT '',
    dbname        varchar NOT NULL DEFAULT '',
    remark        varchar NOT NULL DEFAULT ''
);

CREATE TABLE id_menu (
    rno         serial PRIMARY KEY,
    apid        varchar NOT NULL DEFAULT '',
    menuno      integer NOT NULL DEFAULT 0,
    caption     varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT ''
);
CREATE INDEX id_menu_apid_menuno ON id_menu (apid, menuno);

CREATE TABLE id_menuitem (
    rno         serial PRIMARY KEY,
    apid        varchar NOT NULL DEFAULT '',
    menuno      integer NOT NULL DEFAULT 0,
    itemno      integer NOT NULL DEFAULT 0,
    progid      varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT ''
);
CREATE INDEX id_menuitem_apid_menuno_itemno ON id_menuitem (apid, menuno, itemno);

CREATE TABLE id_prog (
    rno         serial PRIMARY KEY,
    apid        varchar NOT NULL DEFAULT '',
    progid      varchar NOT NULL DEFAULT '',
    progname    varchar NOT NULL DEFAULT '',
    progtype    varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT ''
);
CREATE INDEX id_prog_apid_progid ON id_prog (apid, progid);

CREATE TABLE id_grp (
    rno         serial PRIMARY KEY,
    grpid       varchar NOT NULL DEFAULT '',
    grpname     varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp
);
CREATE INDEX id_grp_grpid ON id_grp (grpid);

-- UserPwd holds IDCryptB's form: upper-case hex SHA-256 of the UTF-8 text.
-- PwdUpdDate and FreezeDate are text ('yyyy/MM/dd'): unfreezing sets FreezeDate to "".
CREATE TABLE id_user (
    rno         serial PRIMARY KEY,
    grpid       varchar NOT NULL DEFAULT '',
    userid      varchar NOT NULL DEFAULT '',
    username    varchar NOT NULL DEFAULT '',
    userpwd     varchar NOT NULL DEFAULT '',
    loginws     varchar NOT NULL DEFAULT '',
    pwdupddate  varchar(10) NOT NULL DEFAULT '',
    freezedate  varchar(10) NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT ''
);
CREATE INDEX id_user_userid ON id_user (userid);

-- ProgName is set on the right before Save (fmGroupRight), so the table keeps it too.
CREATE TABLE id_right (
    rno         serial PRIMARY KEY,
    grpid       varchar NOT NULL DEFAULT '',
    apid        varchar NOT NULL DEFAULT '',
    progid      varchar NOT NULL DEFAULT '',
    progname    varchar NOT NULL DEFAULT '',
    rflag       varchar NOT NULL DEFAULT '',
    aflag       varchar NOT NULL DEFAULT '',
    dflag       varchar NOT NULL DEFAULT '',
    uflag       varchar NOT NULL DEFAULT '',
    qflag       varchar NOT NULL DEFAULT '',
    pflag       varchar NOT NULL DEFAULT '',
    cflag       varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT ''
);
CREATE INDEX id_right_grpid_apid_progid ON id_right (grpid, apid, progid);

-- Same columns as xxPARAM in BKSQL (ID_PROG_REV lives here).
CREATE TABLE xxparam (
    rno         serial PRIMARY KEY,
    paramid     citext NOT NULL DEFAULT '',
    paramname   varchar NOT NULL DEFAULT '',
    paramvalue  varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp,
    userid      varchar NOT NULL DEFAULT ''
);
CREATE UNIQUE INDEX xxparam_paramid ON xxparam (paramid);

-- fmLoadAP.vb checks for open orders on this connection; kept empty here.
CREATE TABLE orderh (
    rno         serial PRIMARY KEY,
    orderpid    varchar NOT NULL DEFAULT '',
    opdate      date
);

-- ---------------------------------------------------------------- seed rows
INSERT INTO id_grp (grpid, grpname, filedate) VALUES ('ADMIN', '系統管理員', now());

INSERT INTO id_user (grpid, userid, username, userpwd, pwdupddate) VALUES
    ('ADMIN', 'ADMIN', '管理者',
     upper(encode(sha256(convert_to('1234', 'UTF8')), 'hex')),
     to_char(current_date, 'YYYY/MM/DD'));

-- The ADMIN group's rights to the menu's own jobs on 常用作業: 設定營業日 (BK0201) and
-- 送廚服務設定 (BK0002); SetMenuRight enables a button for a right with RFlag 'Y'.
INSERT INTO id_right (grpid, apid, progid, rflag, aflag, dflag, uflag, qflag, pflag, cflag) VALUES
    ('ADMIN', 'BK', 'BK0201', 'Y', 'Y', 'Y', 'Y', 'Y', 'Y', 'Y'),
    ('ADMIN', 'BK', 'BK0002', 'Y', 'Y', 'Y', 'Y', 'Y', 'Y', 'Y');

-- The ADMIN group's right to 作業記錄檔查詢 (ID0104), which opens the menu's own fmID0104.
INSERT INTO id_right (grpid, apid, progid, rflag, aflag, dflag, uflag, qflag, pflag, cflag) VALUES
    ('ADMIN', 'BK', 'ID0104', 'Y', 'Y', 'Y', 'Y', 'Y', 'Y', 'Y');
-- The programs (ID_PROG, APID BK) that the 常用作業 buttons' Tags name, and the ADMIN group's
-- full rights to each, so that the rights form (fmGroupRight) lists them and SetMenuRight
-- enables their buttons.
INSERT INTO id_prog (apid, progid, progname, progtype) VALUES
    ('BK', 'BK0101', '桌號區別設定', 'EXE'), ('BK', 'BK0102', '班別時段設定', 'EXE'),
    ('BK', 'BK0103', '餐飲Menu設定', 'EXE'), ('BK', 'BK0104', '基本資料載入轉出', 'EXE'),
    ('BK', 'BK0105', 'Menu列印', 'EXE'), ('BK', 'BK0201', '設定營業日', 'EXE'),
    ('BK', 'BK0208', '交班作業', 'EXE'), ('BK', 'BK0209', '日結作業', 'EXE'),
    ('BK', 'BK0220', '帳務查詢', 'EXE'), ('BK', 'BK0213', '補印交班表', 'EXE'),
    ('BK', 'BK0301', '補印日報表', 'EXE'), ('BK', 'BK0302', '時段分析表', 'EXE'),
    ('BK', 'BK0303', '銷售排行榜', 'EXE'), ('BK', 'BK0306', '月營收統計表', 'EXE'),
    ('BK', 'BK0309', '銷售分類統計', 'EXE'), ('BK', 'BHQ0601', '客戶訂單管理', 'EXE'),
    ('BK', 'BHQ0611', '訂單彙總表(依交期)', 'EXE'), ('BK', 'BHQ0615', '分店訂單彙總表', 'EXE'),
    ('BK', 'BHQ0616', '宅配日報表', 'EXE'), ('BK', 'BK0401', '生產日報表', 'EXE'),
    ('BK', 'BKPO', '分店訂貨-生產計劃', 'EXE'), ('BK', 'BK0403', '生產資料輸入', 'EXE'),
    ('BK', 'BK0308', '用料分析表', 'EXE'), ('BK', 'BK0110', '物料建檔作業', 'EXE'),
    ('BK', 'BK0111', '用料管理(BOM)', 'EXE'), ('BK', 'BK0215', '庫存盤點作業', 'EXE'),
    ('BK', 'BK0217', '進貨入庫作業', 'EXE'), ('BK', 'VIP101', '客戶基本資料', 'EXE'),
    ('BK', 'VIP201', '客戶資料分析報表', 'EXE'), ('BK', 'VIP202', '客戶郵寄列印', 'EXE'),
    ('BK', 'VIP203', '客戶生日報表列印', 'EXE'), ('BK', 'BKPunch', '出勤刷卡', 'EXE'),
    ('BK', 'BK0216', '出勤報表作業', 'EXE'), ('BK', 'BK0002', '送廚服務設定', 'EXE'),
    ('BK', 'BK0012', '資料清檔作業', 'EXE'), ('BK', 'BKSQLbackup', 'SQL資料庫備份作業', 'EXE'),
    ('BK', 'BK0011', '資料庫復原作業', 'EXE'), ('BK', 'ID0104', '作業記錄檔查詢', 'EXE'),
    ('BK', 'ID0103', '代碼檔維護', 'EXE'), ('BK', 'BKSendBHQ', '分店資料傳送作業', 'EXE');

INSERT INTO id_right (grpid, apid, progid, progname, rflag, aflag, dflag, uflag, qflag, pflag, cflag)
    SELECT 'ADMIN', p.apid, p.progid, p.progname, 'Y', 'Y', 'Y', 'Y', 'Y', 'Y', 'Y'
      FROM id_prog p
     WHERE p.apid = 'BK'
       AND NOT EXISTS (SELECT 1 FROM id_right r WHERE r.grpid = 'ADMIN' AND r.apid = p.apid AND r.progid = p.progid);
