-- BKSQL: the business database (orders, checks, invoices, menu items, codes, parameters).
-- Plain PostgreSQL, names unquoted so they fold to lower case as the code's SQL expects.
-- Text columns are NOT NULL DEFAULT '' and amounts NOT NULL DEFAULT 0, because the code
-- compares flags with = '' and adds to amounts; dates stay nullable (OPDate NULL = still open).
-- RNo is generated here: the data layer inserts without it and reads it back (RETURNING rno).

CREATE EXTENSION IF NOT EXISTS citext;

-- The code's SQL calls len() (fmTK2.vb), which PostgreSQL lacks.
CREATE OR REPLACE FUNCTION len(text) RETURNS integer
    LANGUAGE sql IMMUTABLE STRICT AS 'SELECT length($1)';

-- ---------------------------------------------------------------- orders and checks
CREATE TABLE orderh (
    rno         serial PRIMARY KEY,
    orderpid    varchar NOT NULL DEFAULT '',
    orderdate   date,
    opdate      date,
    areano      integer NOT NULL DEFAULT 0,
    tblno       integer NOT NULL DEFAULT 0,
    tblname     varchar NOT NULL DEFAULT '',
    tblseq      integer NOT NULL DEFAULT 0,
    custtotal   integer NOT NULL DEFAULT 0,
    custcount01 integer NOT NULL DEFAULT 0,
    custcount02 integer NOT NULL DEFAULT 0,
    custcount03 integer NOT NULL DEFAULT 0,
    custcount04 integer NOT NULL DEFAULT 0,
    orderamt    numeric(15,4) NOT NULL DEFAULT 0,
    checkno     varchar NOT NULL DEFAULT '',
    billtime    varchar NOT NULL DEFAULT '',
    servid      varchar NOT NULL DEFAULT '',
    posid       varchar NOT NULL DEFAULT '',
    storeid     varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT '',
    userid      varchar NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp
);
CREATE INDEX orderh_orderpid_opdate ON orderh (orderpid, opdate);
CREATE INDEX orderh_checkno ON orderh (checkno);

CREATE TABLE orderi (
    rno         serial PRIMARY KEY,
    orderpid    varchar NOT NULL DEFAULT '',
    orderdate   date,
    opdate      date,
    ordertime   varchar NOT NULL DEFAULT '',
    tblname     varchar NOT NULL DEFAULT '',
    tblseq      integer NOT NULL DEFAULT 0,
    listno      integer NOT NULL DEFAULT 0,
    typeno      integer NOT NULL DEFAULT 0,
    itemname    varchar NOT NULL DEFAULT '',
    itemcode    varchar NOT NULL DEFAULT '',
    itemtype    varchar NOT NULL DEFAULT '',
    price       numeric(15,4) NOT NULL DEFAULT 0,
    pricetype   varchar NOT NULL DEFAULT '',
    pricecap    varchar NOT NULL DEFAULT '',
    qty         numeric(9,4) NOT NULL DEFAULT 0,
    amt         numeric(15,4) NOT NULL DEFAULT 0,
    kport       varchar NOT NULL DEFAULT '',
    kpmark      varchar NOT NULL DEFAULT '',
    ksmark      varchar NOT NULL DEFAULT '',
    refkptype   varchar NOT NULL DEFAULT '',
    refcheckno  varchar NOT NULL DEFAULT '',
    servtype    varchar NOT NULL DEFAULT '',
    delmark     varchar NOT NULL DEFAULT '',
    orderuserid varchar NOT NULL DEFAULT '',
    posid       varchar NOT NULL DEFAULT '',
    storeid     varchar NOT NULL DEFAULT '',
    orderamt    numeric(15,4) NOT NULL DEFAULT 0,
    remark      varchar NOT NULL DEFAULT '',
    userid      varchar NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp
);
CREATE INDEX orderi_orderpid_opdate ON orderi (orderpid, opdate);
CREATE INDEX orderi_refcheckno ON orderi (refcheckno);
CREATE INDEX orderi_kport ON orderi (kport);

CREATE TABLE ocheck (
    rno         serial PRIMARY KEY,
    checkno     varchar NOT NULL DEFAULT '',
    checkdate   date,
    opdate      date,
    billtime    varchar NOT NULL DEFAULT '',
    shiftid     varchar NOT NULL DEFAULT '',
    shiftname   varchar NOT NULL DEFAULT '',
    custtotal   integer NOT NULL DEFAULT 0,
    custcount01 integer NOT NULL DEFAULT 0,
    custcount02 integer NOT NULL DEFAULT 0,
    custcount03 integer NOT NULL DEFAULT 0,
    custcount04 integer NOT NULL DEFAULT 0,
    orderamt    numeric(15,4) NOT NULL DEFAULT 0,
    service     numeric(15,4) NOT NULL DEFAULT 0,
    discount    numeric(15,4) NOT NULL DEFAULT 0,
    tax         numeric(15,4) NOT NULL DEFAULT 0,
    checkamt    numeric(15,4) NOT NULL DEFAULT 0,
    cashamt     numeric(15,4) NOT NULL DEFAULT 0,
    deductamt   numeric(15,4) NOT NULL DEFAULT 0,
    paytype     varchar NOT NULL DEFAULT '',
    payamt1     numeric(15,4) NOT NULL DEFAULT 0,
    payamt2     numeric(15,4) NOT NULL DEFAULT 0,
    payamt3     numeric(15,4) NOT NULL DEFAULT 0,
    payamt4     numeric(15,4) NOT NULL DEFAULT 0,
    prepayamt   numeric(15,4) NOT NULL DEFAULT 0,
    doamt       numeric(15,4) NOT NULL DEFAULT 0,
    roomamt     numeric(15,4) NOT NULL DEFAULT 0,
    miscamt     numeric(15,4) NOT NULL DEFAULT 0,
    vipno       varchar NOT NULL DEFAULT '',
    custno      varchar NOT NULL DEFAULT '',
    servid      varchar NOT NULL DEFAULT '',
    delmark     varchar NOT NULL DEFAULT '',
    posid       varchar NOT NULL DEFAULT '',
    storeid     varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT '',
    userid      varchar NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp
);
CREATE INDEX ocheck_checkno ON ocheck (checkno);

CREATE TABLE invoice (
    rno         serial PRIMARY KEY,
    invno       varchar NOT NULL DEFAULT '',
    invmonth    varchar NOT NULL DEFAULT '',
    invdate     date,
    invtype     varchar NOT NULL DEFAULT '',
    bno         varchar NOT NULL DEFAULT '',
    checkno     varchar NOT NULL DEFAULT '',
    opdate      date,
    scharge     numeric(15,4) NOT NULL DEFAULT 0,
    invamt      numeric(15,4) NOT NULL DEFAULT 0,
    cardtype    varchar NOT NULL DEFAULT '',
    delmark     varchar NOT NULL DEFAULT '',
    posid       varchar NOT NULL DEFAULT '',
    storeid     varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT '',
    userid      varchar NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp
);
CREATE INDEX invoice_invno ON invoice (invno);

CREATE TABLE inve (
    rno         serial PRIMARY KEY,
    invno       varchar NOT NULL DEFAULT '',
    listno      integer NOT NULL DEFAULT 0,
    linetype    varchar NOT NULL DEFAULT '',
    linetext    varchar NOT NULL DEFAULT ''
);
CREATE INDEX inve_invno_listno ON inve (invno, listno);

CREATE TABLE m_check (
    rno         serial PRIMARY KEY,
    opdate      date,
    custtotal   integer NOT NULL DEFAULT 0,
    orderamt    numeric(15,4) NOT NULL DEFAULT 0,
    service     numeric(15,4) NOT NULL DEFAULT 0,
    tax         numeric(15,4) NOT NULL DEFAULT 0,
    discount    numeric(15,4) NOT NULL DEFAULT 0,
    checkamt    numeric(15,4) NOT NULL DEFAULT 0,
    cashamt     numeric(15,4) NOT NULL DEFAULT 0,
    cardamt     numeric(15,4) NOT NULL DEFAULT 0,
    signamt     numeric(15,4) NOT NULL DEFAULT 0,
    ppayamt     numeric(15,4) NOT NULL DEFAULT 0,
    otheramt    numeric(15,4) NOT NULL DEFAULT 0,
    remark      varchar NOT NULL DEFAULT '',
    userid      varchar NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp
);
CREATE INDEX m_check_opdate ON m_check (opdate);

-- ---------------------------------------------------------------- menu and tables
CREATE TABLE menutype (
    rno         serial PRIMARY KEY,
    typeno      integer NOT NULL DEFAULT 0,
    typename    varchar NOT NULL DEFAULT '',
    price1cap   varchar NOT NULL DEFAULT '',
    price2cap   varchar NOT NULL DEFAULT '',
    price3cap   varchar NOT NULL DEFAULT '',
    discount    numeric(15,4) NOT NULL DEFAULT 0,
    remark      varchar NOT NULL DEFAULT ''
);
CREATE INDEX menutype_typeno ON menutype (typeno);

CREATE TABLE menuitem (
    rno         serial PRIMARY KEY,
    typeno      integer NOT NULL DEFAULT 0,
    itemno      integer NOT NULL DEFAULT 0,
    itemname    varchar NOT NULL DEFAULT '',
    itemcode    varchar NOT NULL DEFAULT '',
    itemtype    varchar NOT NULL DEFAULT '',
    kptype      varchar NOT NULL DEFAULT '',
    price1      numeric(15,4) NOT NULL DEFAULT 0,
    price2      numeric(15,4) NOT NULL DEFAULT 0,
    price3      numeric(15,4) NOT NULL DEFAULT 0,
    imgfile     varchar NOT NULL DEFAULT '',
    ctrlflag    varchar NOT NULL DEFAULT '',
    opencode    varchar NOT NULL DEFAULT '',
    availqty    numeric(15,4) NOT NULL DEFAULT 0,
    availtime   varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT ''
);
CREATE INDEX menuitem_typeno_itemno ON menuitem (typeno, itemno);
CREATE INDEX menuitem_itemcode ON menuitem (itemcode);

CREATE TABLE menunote (
    rno         serial PRIMARY KEY,
    typeno      integer NOT NULL DEFAULT 0,
    listno      integer NOT NULL DEFAULT 0,
    itemnote    varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT ''
);
CREATE INDEX menunote_typeno_listno ON menunote (typeno, listno);

CREATE TABLE tblarea (
    rno         serial PRIMARY KEY,
    areano      integer NOT NULL DEFAULT 0,
    areaname    varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT ''
);
CREATE INDEX tblarea_areano ON tblarea (areano);

CREATE TABLE tblinfo (
    rno         serial PRIMARY KEY,
    areano      integer NOT NULL DEFAULT 0,
    tblno       integer NOT NULL DEFAULT 0,
    tblname     varchar NOT NULL DEFAULT '',
    tbltype     varchar NOT NULL DEFAULT '',
    tblseat     integer NOT NULL DEFAULT 0,
    seqcount    integer NOT NULL DEFAULT 0,
    disptop     integer NOT NULL DEFAULT 0,
    displeft    integer NOT NULL DEFAULT 0,
    dispwidth   integer NOT NULL DEFAULT 0,
    dispheight  integer NOT NULL DEFAULT 0,
    status      varchar NOT NULL DEFAULT '',
    roomprice   numeric(15,4) NOT NULL DEFAULT 0,
    roomprices  numeric(15,4) NOT NULL DEFAULT 0,
    miscfee     numeric(15,4) NOT NULL DEFAULT 0,
    miscfees    numeric(15,4) NOT NULL DEFAULT 0,
    remark      varchar NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp
);
CREATE INDEX tblinfo_areano_tblno ON tblinfo (areano, tblno);
CREATE INDEX tblinfo_tblname ON tblinfo (tblname);

CREATE TABLE kport (
    rno         serial PRIMARY KEY,
    kport       varchar NOT NULL DEFAULT '',
    kporttype   varchar NOT NULL DEFAULT '',
    kportname   varchar NOT NULL DEFAULT '',
    printlist   varchar NOT NULL DEFAULT '',
    printitem   varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp
);
CREATE INDEX kport_kport ON kport (kport);

CREATE TABLE shift (
    rno         serial PRIMARY KEY,
    shiftid     varchar NOT NULL DEFAULT '',
    shiftname   varchar NOT NULL DEFAULT ''
);

-- ---------------------------------------------------------------- customers and cards
CREATE TABLE cust (
    rno         serial PRIMARY KEY,
    custno      varchar NOT NULL DEFAULT '',
    custname    varchar NOT NULL DEFAULT '',
    custsname   varchar NOT NULL DEFAULT '',
    custsex     varchar NOT NULL DEFAULT '',
    birthdate   date,
    tel1        varchar NOT NULL DEFAULT '',
    tel2        varchar NOT NULL DEFAULT '',
    mobile      varchar NOT NULL DEFAULT '',
    idno        varchar NOT NULL DEFAULT '',
    billaddr1   varchar NOT NULL DEFAULT '',
    billaddr2   varchar NOT NULL DEFAULT '',
    zip         varchar NOT NULL DEFAULT '',
    dept        varchar NOT NULL DEFAULT '',
    title       varchar NOT NULL DEFAULT '',
    bno         varchar NOT NULL DEFAULT '',
    discrate    numeric(3,0) NOT NULL DEFAULT 0,
    goodthru    date,
    totalamt    numeric(15,4) NOT NULL DEFAULT 0,
    tpoint      numeric(15,4) NOT NULL DEFAULT 0,
    tbonusamt   numeric(15,4) NOT NULL DEFAULT 0,
    preamt      numeric(15,4) NOT NULL DEFAULT 0,
    custmark    varchar NOT NULL DEFAULT '',
    fmcomid     varchar NOT NULL DEFAULT '',
    isudate     date,
    pointvaliddate    date,
    bonusamtvaliddate date,
    remark      varchar NOT NULL DEFAULT '',
    remark1     varchar NOT NULL DEFAULT '',
    remark2     varchar NOT NULL DEFAULT '',
    userid      varchar NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp
);
CREATE INDEX cust_custno ON cust (custno);

CREATE TABLE vcardlog (
    rno         serial PRIMARY KEY,
    cardno      varchar NOT NULL DEFAULT '',
    txndate     date,
    txntype     varchar NOT NULL DEFAULT '',
    txnamt      numeric(15,4) NOT NULL DEFAULT 0,
    txnpoint    integer NOT NULL DEFAULT 0,
    txndept     varchar NOT NULL DEFAULT '',
    refcheckno  varchar NOT NULL DEFAULT '',
    posid       varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT '',
    userid      varchar NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp
);

CREATE TABLE vippointi (
    rno         serial PRIMARY KEY,
    vipno       varchar NOT NULL DEFAULT '',
    vipname     varchar NOT NULL DEFAULT '',
    transdate   date,
    itemtype    varchar NOT NULL DEFAULT '',
    point       integer NOT NULL DEFAULT 0,
    remark      varchar NOT NULL DEFAULT '',
    userid      varchar NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp
);

-- PDateB/PDateE hold text: the code writes the placeholders '0000/00/00' and '9999/99/99'.
CREATE TABLE itempromo (
    rno          serial PRIMARY KEY,
    itemname     varchar NOT NULL DEFAULT '',
    itemcode     varchar NOT NULL DEFAULT '',
    pdateb       varchar(10) NOT NULL DEFAULT '',
    pdatee       varchar(10) NOT NULL DEFAULT '',
    ptimeb       varchar NOT NULL DEFAULT '',
    ptimee       varchar NOT NULL DEFAULT '',
    custtype     varchar NOT NULL DEFAULT '',
    specialprice numeric(15,4) NOT NULL DEFAULT 0,
    discountrate numeric(15,4) NOT NULL DEFAULT 0,
    storeid      varchar NOT NULL DEFAULT '',
    remark       varchar NOT NULL DEFAULT '',
    userid       varchar NOT NULL DEFAULT '',
    filedate     timestamp,
    upddate      timestamp
);

-- Columns as in the code's own CREATE TABLE (fmPromo.2.vb), so that path never runs.
CREATE TABLE promol2 (
    rno         serial PRIMARY KEY,
    promoname   varchar(40) NOT NULL DEFAULT '',
    promotype   varchar(10) NOT NULL DEFAULT '',
    pdateb      varchar(10) NOT NULL DEFAULT '',
    pdatee      varchar(10) NOT NULL DEFAULT '',
    checkitem   varchar(60) NOT NULL DEFAULT '',
    checkgroup  varchar(10) NOT NULL DEFAULT '',
    matchitem   varchar(60) NOT NULL DEFAULT '',
    matchgroup  varchar(10) NOT NULL DEFAULT '',
    matchitem2  varchar(60) NOT NULL DEFAULT '',
    matchgroup2 varchar(10) NOT NULL DEFAULT '',
    matchqty    varchar(10) NOT NULL DEFAULT '',
    pricecode   varchar(10) NOT NULL DEFAULT '',
    availtime   varchar(40) NOT NULL DEFAULT '',
    availwday   varchar(10) NOT NULL DEFAULT '',
    flag1       varchar(40) NOT NULL DEFAULT '',
    flag2       varchar(40) NOT NULL DEFAULT '',
    remark      varchar(100) NOT NULL DEFAULT '',
    storeid     varchar(12) NOT NULL DEFAULT '',
    userid      varchar(20) NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp
);

-- ---------------------------------------------------------------- pre-orders
-- ShipDate is text ('yyyy/MM/dd' or ''): the code tests shipdate = ''.
CREATE TABLE po_h (
    rno          serial PRIMARY KEY,
    sourceid     varchar NOT NULL DEFAULT '',
    ordertype    varchar NOT NULL DEFAULT '',
    orderno      varchar NOT NULL DEFAULT '',
    orderdate    date,
    areacode     varchar NOT NULL DEFAULT '',
    custname     varchar NOT NULL DEFAULT '',
    vipno        varchar NOT NULL DEFAULT '',
    addr         varchar NOT NULL DEFAULT '',
    tel1         varchar NOT NULL DEFAULT '',
    tel2         varchar NOT NULL DEFAULT '',
    ubno         varchar NOT NULL DEFAULT '',
    invcustname  varchar NOT NULL DEFAULT '',
    invtype      varchar NOT NULL DEFAULT '',
    paytype      varchar NOT NULL DEFAULT '',
    shipdate     varchar(10) NOT NULL DEFAULT '',
    shiptime     varchar NOT NULL DEFAULT '',
    shipcustname varchar NOT NULL DEFAULT '',
    shipaddr     varchar NOT NULL DEFAULT '',
    shipterm     varchar NOT NULL DEFAULT '',
    shiptel1     varchar NOT NULL DEFAULT '',
    shiptel2     varchar NOT NULL DEFAULT '',
    discount     varchar NOT NULL DEFAULT '',
    miscamt      numeric(15,4) NOT NULL DEFAULT 0,
    amt          numeric(15,4) NOT NULL DEFAULT 0,
    invmark      varchar NOT NULL DEFAULT '',
    payedamt     numeric(15,4) NOT NULL DEFAULT 0,
    clearmark    varchar NOT NULL DEFAULT '',
    status       varchar NOT NULL DEFAULT '',
    posid        varchar NOT NULL DEFAULT '',
    upduserid    varchar NOT NULL DEFAULT '',
    storeid      varchar NOT NULL DEFAULT '',
    remark       varchar NOT NULL DEFAULT '',
    userid       varchar NOT NULL DEFAULT '',
    filedate     timestamp,
    upddate      timestamp
);
CREATE INDEX po_h_orderno ON po_h (orderno);

-- ShipDate is copied from PO_H, so it is text as well.
CREATE TABLE po_i (
    rno         serial PRIMARY KEY,
    sourceid    varchar NOT NULL DEFAULT '',
    ordertype   varchar NOT NULL DEFAULT '',
    orderno     varchar NOT NULL DEFAULT '',
    orderdate   date,
    areacode    varchar NOT NULL DEFAULT '',
    shipdate    varchar(10) NOT NULL DEFAULT '',
    shiptime    varchar NOT NULL DEFAULT '',
    paytype     varchar NOT NULL DEFAULT '',
    listno      integer NOT NULL DEFAULT 0,
    typeno      integer NOT NULL DEFAULT 0,
    typename    varchar NOT NULL DEFAULT '',
    itemname    varchar NOT NULL DEFAULT '',
    price       numeric(15,4) NOT NULL DEFAULT 0,
    pricetype   varchar NOT NULL DEFAULT '',
    pricecap    varchar NOT NULL DEFAULT '',
    qty         numeric(15,4) NOT NULL DEFAULT 0,
    amt         numeric(15,4) NOT NULL DEFAULT 0,
    kptype      varchar NOT NULL DEFAULT '',
    itemtype    varchar NOT NULL DEFAULT '',
    itemcode    varchar NOT NULL DEFAULT '',
    delmark     varchar NOT NULL DEFAULT '',
    posid       varchar NOT NULL DEFAULT '',
    upduserid   varchar NOT NULL DEFAULT '',
    storeid     varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT '',
    userid      varchar NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp
);
CREATE INDEX po_i_orderno_listno ON po_i (orderno, listno);

-- Columns as in the code's own CREATE TABLE (fmUCardPay3.vb), with AddAmtLog as its INSERTs use.
CREATE TABLE ucardlog2 (
    rno         serial PRIMARY KEY,
    storeid     varchar(12) NOT NULL DEFAULT '',
    opdate      date,
    txntype     varchar(10) NOT NULL DEFAULT '',
    cardid      varchar(40) NOT NULL DEFAULT '',
    deviceid    varchar(40) NOT NULL DEFAULT '',
    txnseq      integer NOT NULL DEFAULT 0,
    txnamt      numeric(15,4) NOT NULL DEFAULT 0,
    balanceamt  numeric(15,4) NOT NULL DEFAULT 0,
    txndatetime varchar(20) NOT NULL DEFAULT '',
    refno       varchar(20) NOT NULL DEFAULT '',
    logdata     varchar(650) NOT NULL DEFAULT '',
    addamtlog   varchar(650) NOT NULL DEFAULT '',
    posid       varchar(20) NOT NULL DEFAULT '',
    userid      varchar(20) NOT NULL DEFAULT '',
    remark      varchar(40) NOT NULL DEFAULT '',
    filedate    timestamp
);
CREATE INDEX idx_ucardlog21 ON ucardlog2 (opdate);
CREATE INDEX idx_ucardlog22 ON ucardlog2 (storeid, opdate);
CREATE INDEX idx_ucardlog23 ON ucardlog2 (cardid);

-- ---------------------------------------------------------------- tickets
CREATE TABLE tk_i (
    rno         serial PRIMARY KEY,
    tkbatch     varchar NOT NULL DEFAULT '',
    tktype      varchar NOT NULL DEFAULT '',
    tkno        varchar NOT NULL DEFAULT '',
    tkdates     date,
    tkdatee     date,
    tkdateu     date,
    tkprice     numeric(15,4) NOT NULL DEFAULT 0,
    tkremark    varchar NOT NULL DEFAULT '',
    storeid     varchar NOT NULL DEFAULT '',
    ustoreid    varchar NOT NULL DEFAULT '',
    estoreid    varchar NOT NULL DEFAULT '',
    csno        varchar NOT NULL DEFAULT '',
    checkno     varchar NOT NULL DEFAULT '',
    delmark     varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT '',
    userid      varchar NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp
);
CREATE INDEX tk_i_tktype_tkno ON tk_i (tktype, tkno);

CREATE TABLE tk_h (
    rno         serial PRIMARY KEY,
    tkbatch     varchar NOT NULL DEFAULT '',
    tktype      varchar NOT NULL DEFAULT '',
    tkdscp      varchar NOT NULL DEFAULT '',
    tknob       varchar NOT NULL DEFAULT '',
    tknoe       varchar NOT NULL DEFAULT '',
    tkdates     date,
    tkvaliddate date,
    tkcount     integer NOT NULL DEFAULT 0,
    tkprice     numeric(15,4) NOT NULL DEFAULT 0,
    tkamt       numeric(15,4) NOT NULL DEFAULT 0,
    tkcust      varchar NOT NULL DEFAULT '',
    storeid     varchar NOT NULL DEFAULT '',
    csno        varchar NOT NULL DEFAULT '',
    tel1        varchar NOT NULL DEFAULT '',
    tel2        varchar NOT NULL DEFAULT '',
    mobile      varchar NOT NULL DEFAULT '',
    zip         varchar NOT NULL DEFAULT '',
    addr1       varchar NOT NULL DEFAULT '',
    addr2       varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT '',
    userid      varchar NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp
);
CREATE INDEX tk_h_storeid_tkbatch ON tk_h (storeid, tkbatch);

CREATE TABLE tk_c (
    rno         serial PRIMARY KEY,
    csno        varchar NOT NULL DEFAULT '',
    tktype      varchar NOT NULL DEFAULT '',
    tknob       varchar NOT NULL DEFAULT '',
    tknoe       varchar NOT NULL DEFAULT ''
);
CREATE INDEX tk_c_tktype_tknob ON tk_c (tktype, tknob);

-- ---------------------------------------------------------------- codes, parameters, counters, log
-- CodeType, Code and ParamID are citext: the code compares them without regard to case
-- (KPType/KPTYPE, OPDate/OPDATE, KPbyArea/KPByArea).
CREATE TABLE xxcode (
    rno         serial PRIMARY KEY,
    codetype    citext NOT NULL DEFAULT '',
    code        citext NOT NULL DEFAULT '',
    dscp        varchar NOT NULL DEFAULT '',
    dscpe       varchar NOT NULL DEFAULT '',
    progcode    varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT '',
    userid      varchar NOT NULL DEFAULT '',
    filedate    timestamp,
    upddate     timestamp
);
CREATE INDEX xxcode_codetype_code ON xxcode (codetype, code);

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

-- Counter behind goFC.GetNextXXNo(NoType, NoKey): one row per number type and key.
CREATE TABLE xxno (
    notype      citext NOT NULL,
    nokey       varchar NOT NULL DEFAULT '',
    lastno      integer NOT NULL DEFAULT 0,
    PRIMARY KEY (notype, nokey)
);

-- Column order as fmID0104 lists "Select *": 記錄序號|作業人員|作業電腦|程式代號|作業別|記錄訊息|說明|建檔日期.
CREATE TABLE xxaplog (
    rno         serial PRIMARY KEY,
    userid      varchar NOT NULL DEFAULT '',
    posid       varchar NOT NULL DEFAULT '',
    progid      varchar NOT NULL DEFAULT '',
    actionid    varchar NOT NULL DEFAULT '',
    logmsg      varchar NOT NULL DEFAULT '',
    remark      varchar NOT NULL DEFAULT '',
    filedate    timestamp
);

-- ---------------------------------------------------------------- seed rows for a fresh shop
-- The business date ('yyyy/MM/dd', as the start compares it) and the shop's code.
INSERT INTO xxparam (paramid, paramname, paramvalue, filedate) VALUES
    ('OPDATE',  '營業日',   to_char(current_date, 'YYYY/MM/DD'), now()),
    ('StoreID', '門市代號', 'S001', now()),
    ('BakPath', '備份路徑', '/var/tmp/velroren-bak', now());

INSERT INTO xxcode (codetype, code, dscp, filedate) VALUES
    ('PayType', '1', '信用卡', now()),
    ('PayType', '2', '禮券',   now());

-- A small menu: two types, four items with one price each (Price1).
INSERT INTO menutype (typeno, typename) VALUES
    (1, '主餐'),
    (2, '飲料');

INSERT INTO menuitem (typeno, itemno, itemname, itemcode, price1) VALUES
    (1, 1, '牛肉麵', 'A001', 180),
    (1, 2, '炒飯',   'A002', 120),
    (2, 1, '紅茶',   'B001',  40),
    (2, 2, '咖啡',   'B002',  60);

-- Vouchers on the head office's database BHQ (param TKHost): CtrlFlag TS sells 餐券100 from its
-- issued range, TU redeems it (fmTK2 looks the type up by the name without its last two characters).
INSERT INTO menutype (typeno, typename) VALUES (3, '票券');
INSERT INTO menuitem (typeno, itemno, itemname, itemcode, price1, ctrlflag) VALUES
    (3, 1, '餐券100',     'T001',  100, 'TS'),
    (3, 2, '餐券100抵用', 'T002', -100, 'TU');

INSERT INTO tblarea (areano, areaname) VALUES (1, '大廳');

INSERT INTO tblinfo (areano, tblno, tblname, tblseat, disptop, displeft, dispwidth, dispheight, filedate) VALUES
    (1, 1, 'A1', 4, 300,  300, 1500, 1200, now()),
    (1, 2, 'A2', 4, 300, 2100, 1500, 1200, now()),
    (1, 3, 'A3', 6, 300, 3900, 1500, 1200, now());

INSERT INTO shift (shiftid, shiftname) VALUES ('1', '早班');

-- The update server (bmUpd, fmLoadAP): the FTP server that ftp.sh starts on this machine.
INSERT INTO xxparam (paramid, paramname, paramvalue, filedate) VALUES
    ('AP7Host', '程式更新主機', '127.0.0.1:2121', now());
