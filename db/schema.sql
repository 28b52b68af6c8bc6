-- Schema of the stock consumption page's business layer (PostgreSQL).
DROP TABLE IF EXISTS consumption_item, consumption, slno_counter, stock_month, stock, item, category,
    patient, user_menu, app_user, outlet, clinic CASCADE;

CREATE TABLE clinic (
    ho_code   varchar(10) PRIMARY KEY,
    mhc_desc  varchar(100) NOT NULL
);

-- Outlets: stores (S) and pharmacies (P); ou_opendate is the stock open date.
CREATE TABLE outlet (
    ou_code     varchar(10) PRIMARY KEY,
    ou_name     varchar(100) NOT NULL,
    ou_type     char(1) NOT NULL,
    ho_code     varchar(10) NOT NULL REFERENCES clinic,
    ou_opendate date
);

CREATE TABLE app_user (
    us_code   varchar(10) PRIMARY KEY,
    usc_name  varchar(100) NOT NULL,
    ho_code   varchar(10) NOT NULL REFERENCES clinic
);

CREATE TABLE user_menu (
    us_code     varchar(10) NOT NULL REFERENCES app_user,
    mnu_module  varchar(5) NOT NULL,
    mnu_type    char(1) NOT NULL,
    mnu_name    varchar(100) NOT NULL
);

CREATE TABLE patient (
    pt_no       varchar(10) PRIMARY KEY,
    ptc_ptname  varchar(100) NOT NULL
);

CREATE TABLE category (
    mc_code       varchar(10) PRIMARY KEY,
    mcc_desc      varchar(100) NOT NULL,
    mcc_batchrqd  char(1) NOT NULL DEFAULT 'N'
);

-- itc_mrptype: N (MRP per unit), B (MRP per box of packs of strips), other (MRP per strip).
CREATE TABLE item (
    it_code        varchar(10) PRIMARY KEY,
    itc_desc       varchar(100) NOT NULL,
    mc_code        varchar(10) NOT NULL REFERENCES category,
    itc_breakable  char(1) NOT NULL DEFAULT 'N',
    itn_breakqty   integer NOT NULL DEFAULT 0,
    itc_mrptype    char(1) NOT NULL,
    itc_purtype    char(1)
);

-- One stock row per outlet, item, batch and receipt (document type, number and line).
CREATE TABLE stock (
    ou_code      varchar(10) NOT NULL REFERENCES outlet,
    it_code      varchar(10) NOT NULL REFERENCES item,
    batch        varchar(20) NOT NULL,
    itc_doctype  varchar(5) NOT NULL,
    itc_docno    varchar(10) NOT NULL,
    itc_slno     varchar(10) NOT NULL,
    itd_expdate  date NOT NULL,
    itn_qty      numeric NOT NULL DEFAULT 0,
    itn_loose    numeric NOT NULL DEFAULT 0,
    itn_mrp      numeric,
    itn_strip    integer,
    itn_pack     integer,
    txn_salper   numeric,
    PRIMARY KEY (ou_code, it_code, batch, itc_doctype, itc_docno, itc_slno)
);

-- The monthly stock process of an outlet: O open, C processed.
CREATE TABLE stock_month (
    ou_code     varchar(10) NOT NULL REFERENCES outlet,
    smn_month   date NOT NULL,
    smn_status  char(1) NOT NULL,
    PRIMARY KEY (ou_code, smn_month)
);

CREATE TABLE slno_counter (
    ctr_name   varchar(20) PRIMARY KEY,
    last_slno  integer NOT NULL
);
INSERT INTO slno_counter VALUES ('CONSUMPTION', 0);

CREATE TABLE consumption (
    dec_slno       integer PRIMARY KEY,
    dec_no         char(6) NOT NULL,
    ded_date       date NOT NULL,
    ou_code        varchar(10) NOT NULL REFERENCES outlet,
    ho_code        varchar(10) REFERENCES clinic,
    us_code        varchar(10) REFERENCES app_user,
    pt_no          varchar(10) REFERENCES patient,
    dec_totamount  numeric NOT NULL DEFAULT 0,
    dec_cancel     char(1) NOT NULL DEFAULT 'N'
);

-- dcc_mark: Y once the line is approved.
CREATE TABLE consumption_item (
    dec_slno     integer NOT NULL REFERENCES consumption,
    ded_slno     integer NOT NULL,
    it_code      varchar(10) NOT NULL REFERENCES item,
    batch        varchar(20) NOT NULL,
    itc_doctype  varchar(5) NOT NULL,
    itc_docno    varchar(10) NOT NULL,
    itc_slno     varchar(10) NOT NULL,
    ded_qty      numeric NOT NULL DEFAULT 0,
    ded_loose    numeric NOT NULL DEFAULT 0,
    ded_qoh      numeric,
    ded_looseoh  numeric,
    ded_mrp      numeric,
    ded_amount   numeric,
    ded_remarks  varchar(200),
    dcc_mark     char(1) NOT NULL DEFAULT 'N',
    PRIMARY KEY (dec_slno, ded_slno)
);
