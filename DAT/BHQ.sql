-- BHQ: the head-office database of vouchers (fmTK2) and member points (bmTKPoint), reached through
-- param TKHost. pg.sh creates it with the two logins the code names (db_user, IDSA), which get
-- the rights on these tables. Columns as in BKSQL.sql; only the tables these jobs use.

CREATE EXTENSION IF NOT EXISTS citext;

-- The issue check in fmTK2 calls len(), which PostgreSQL lacks.
CREATE OR REPLACE FUNCTION len(text) RETURNS integer
    LANGUAGE sql IMMUTABLE STRICT AS 'SELECT length($1)';

-- Issued voucher ranges (read only at the store).
CREATE TABLE tk_c (
    rno         serial PRIMARY KEY,
    csno        varchar NOT NULL DEFAULT '',
    tktype      varchar NOT NULL DEFAULT '',
    tknob       varchar NOT NULL DEFAULT '',
    tknoe       varchar NOT NULL DEFAULT ''
);
CREATE INDEX tk_c_tktype_tknob ON tk_c (tktype, tknob);

-- Sale batches.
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

-- One row per sold voucher; UStoreID/TKDateU set when it is redeemed.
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

-- Members and their points.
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

-- ---------------------------------------------------------------- seed rows
-- Voucher type A1: the POS item 餐券100 sells it (fmTK2.ShowFormTS matches Dscp to the item
-- name) and 餐券100抵用 redeems it (ShowFormTU drops the item name's last two characters).
INSERT INTO xxcode (codetype, code, dscp, filedate) VALUES ('TKTYPE', 'A1', '餐券100', now());
-- Issued range A00100-A00199 of type A1.
INSERT INTO tk_c (csno, tktype, tknob, tknoe) VALUES ('CS0001', 'A1', 'A00100', 'A00199');
-- A member with 500 points (a number, as the POS's number keypad takes it).
INSERT INTO cust (custno, custname, mobile, tpoint, filedate) VALUES ('10001', '王小明', '0912345678', 500, now());
INSERT INTO vippointi (vipno, vipname, transdate, itemtype, point, remark, filedate)
    VALUES ('10001', '王小明', current_date, '開卡贈點', 500, 'HQ', now());

GRANT SELECT, INSERT, UPDATE, DELETE ON ALL TABLES IN SCHEMA public TO db_user, "IDSA";
GRANT USAGE ON ALL SEQUENCES IN SCHEMA public TO db_user, "IDSA";
