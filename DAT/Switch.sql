-- Switch: the rows that bmDRADAVEX's lookups read, here instead of the SQL Servers that the code
-- names (192.168.1.72 for staff and companies, 192.168.1.48 for member cards). Params
-- DRADAVEX_ServIDCnt, DRADAVEX_CompanyCnt and DRADAVEX_CardNbrCnt point the lookups at it.

-- Departments and employees (DRADAVEX_getOCheckServID).
CREATE TABLE ehrms_dept_pos (
    department_code  varchar NOT NULL PRIMARY KEY,
    department_cname varchar NOT NULL DEFAULT ''
);
CREATE TABLE ehrms_emp_pos (
    employee_no      varchar NOT NULL PRIMARY KEY,
    employee_cname   varchar NOT NULL DEFAULT '',
    department_code  varchar NOT NULL DEFAULT ''
);

-- Affiliated companies (DRADAVEX_getCompanyID).
CREATE TABLE affiliated_cmy (
    vat_number  varchar NOT NULL PRIMARY KEY,
    cmy_name    varchar NOT NULL DEFAULT ''
);

-- Member cards by mobile number (DRADAVEX_QryCardNbr).
CREATE TABLE member_data (
    card_nbr    varchar NOT NULL PRIMARY KEY,
    local_name  varchar NOT NULL DEFAULT '',
    mobile      varchar NOT NULL DEFAULT '',
    member_id   varchar NOT NULL DEFAULT ''
);

INSERT INTO ehrms_dept_pos VALUES ('D01', '餐飲部'), ('D02', '業務部');
INSERT INTO ehrms_emp_pos VALUES
    ('E1001', '陳大文', 'D01'),
    ('E1002', '林美玲', 'D01'),
    ('E2001', '張志明', 'D02');
INSERT INTO affiliated_cmy VALUES ('12345675', '德瑞餐飲股份有限公司'), ('24536806', '德瑞旅行社');
INSERT INTO member_data VALUES ('HC00001234', '王小明', '0912345678', 'MB0001');
