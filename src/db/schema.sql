-- Schema of the discount voucher page (PostgreSQL), loaded into an empty database.
CREATE TABLE hospital (
    mh_code     varchar(10) PRIMARY KEY,
    mhc_name    varchar(100) NOT NULL,
    mhn_decimal integer NOT NULL DEFAULT 2          -- decimals that amounts show
);

-- A billing counter and the last receipt number it gave.
CREATE TABLE counter (
    cn_code    varchar(10) PRIMARY KEY,
    cnc_desc   varchar(50) NOT NULL,
    cnc_prefix varchar(10) NOT NULL DEFAULT '',
    cnn_lastno integer NOT NULL DEFAULT 0
);

CREATE TABLE users (
    us_code  varchar(20) PRIMARY KEY,
    usc_name varchar(100) NOT NULL
);

-- The screens (urc_type S) a user may open in a module, with the user's rights on each.
CREATE TABLE user_rights (
    us_code    varchar(20) NOT NULL REFERENCES users,
    mh_code    varchar(10) NOT NULL REFERENCES hospital,
    urc_module varchar(10) NOT NULL,
    urc_screen varchar(50) NOT NULL,
    urc_type   varchar(1) NOT NULL DEFAULT 'S',
    urc_add    boolean NOT NULL DEFAULT false,
    urc_edit   boolean NOT NULL DEFAULT false,
    urc_delete boolean NOT NULL DEFAULT false,
    PRIMARY KEY (us_code, mh_code, urc_module, urc_screen)
);

CREATE TABLE discount_authority (
    da_code  varchar(10) PRIMARY KEY,
    dac_desc varchar(100) NOT NULL
);

CREATE TABLE discount_category (
    dc_code  varchar(10) PRIMARY KEY,
    dcc_desc varchar(100) NOT NULL
);

CREATE TABLE patient (
    pt_no      varchar(20) PRIMARY KEY,
    sac_alias  varchar(10) NOT NULL DEFAULT '',     -- title: Mr, Mrs, ...
    ptc_ptname varchar(100) NOT NULL
);

-- In-patient discharge bills; dmc_cacr C cash, R credit.
CREATE TABLE ip_bill (
    dmc_slno           serial PRIMARY KEY,
    dm_no              varchar(6) NOT NULL,
    dmd_date           date NOT NULL,
    dmc_cacr           varchar(1) NOT NULL,
    mh_code            varchar(10) NOT NULL REFERENCES hospital,
    pt_no              varchar(20) NOT NULL REFERENCES patient,
    ip_no              varchar(20) NOT NULL,
    dmn_netamt         numeric(12,2) NOT NULL DEFAULT 0,
    dmn_finalptpayable numeric(12,2) NOT NULL DEFAULT 0,
    dmn_credit         numeric(12,2) NOT NULL DEFAULT 0,
    advch              numeric(12,2) NOT NULL DEFAULT 0,
    dmn_recvd          numeric(12,2) NOT NULL DEFAULT 0,
    salestaxchcoll     numeric(12,2) NOT NULL DEFAULT 0,
    dmc_close          varchar(1) NOT NULL DEFAULT 'N',
    dmc_detmodified    varchar(1) NOT NULL DEFAULT 'N'
);

-- IP receipts: collections and discount vouchers. irc_cancel C once cancelled, irc_posted Y once posted to accounts.
CREATE TABLE ip_receipt (
    irc_slno        serial PRIMARY KEY,
    ir_no           varchar(20) NOT NULL,
    ird_date        timestamp NOT NULL,
    dmc_slno        integer NOT NULL REFERENCES ip_bill,
    dmc_type        varchar(1),
    pt_no           varchar(20) NOT NULL REFERENCES patient,
    da_code         varchar(10),
    dc_code         varchar(10),
    irn_discount    numeric(12,2) DEFAULT 0,
    irn_amount      numeric(12,2) DEFAULT 0,
    irn_cheque      numeric(12,2),
    irc_chqno       varchar(20),
    ird_chqdate     date,
    irc_accno       varchar(30),
    irc_bank        varchar(50),
    irn_card        numeric(12,2),
    irc_cardno      varchar(30),
    irc_cardname    varchar(50),
    irn_balance     numeric(12,2),
    irn_refcheq     numeric(12,2),
    irc_refchqno    varchar(20),
    ird_refchqdt    date,
    irc_refaccno    varchar(30),
    irc_refbank     varchar(50),
    irn_collected   numeric(12,2) DEFAULT 0,
    irn_outstand    numeric(12,2),
    irc_cancel      varchar(1) NOT NULL DEFAULT '',
    irc_desc        varchar(500),
    irn_adjpaid     numeric(12,2),
    irn_adjrecv     numeric(12,2),
    us_code         varchar(20),
    irc_patient     varchar(1),
    irn_total       numeric(12,2),
    cn_code         varchar(10),
    ipc_ent         varchar(1),
    irc_close       varchar(1),
    irc_finyear     varchar(9),
    irn_saletax     numeric(12,2),
    irn_cess        numeric(12,2),
    irn_saletaxcoll numeric(12,2),
    irn_cesscoll    numeric(12,2),
    irn_neft        numeric(12,2),
    ipc_mhcode      varchar(10),
    irc_posted      varchar(1) NOT NULL DEFAULT 'N'
);

-- A bill blocked from transactions, with the message to show.
CREATE TABLE transaction_block (
    dmc_slno    integer NOT NULL REFERENCES ip_bill,
    tbc_message varchar(200) NOT NULL
);

-- A bill taken for editing (lock type DBED) from a machine and web session.
CREATE TABLE edit_lock (
    dmc_slno         integer NOT NULL REFERENCES ip_bill,
    trc_locktype     varchar(10) NOT NULL,
    trc_machine      varchar(50) NOT NULL,
    trc_websessionid varchar(100) NOT NULL,
    us_code          varchar(20) NOT NULL REFERENCES users
);

CREATE TABLE app_log (
    apn_slno        serial PRIMARY KEY,
    apc_module      varchar(10),
    apd_date        timestamp NOT NULL,
    apc_docno       varchar(20),
    apd_docdate     timestamp,
    apc_type        varchar(50),
    apc_before      varchar(200),
    apc_after       varchar(200),
    apc_action      varchar(1),
    pt_no           varchar(20),
    us_code         varchar(20),
    apc_reason      varchar(500),
    created_us_code varchar(20),
    apc_mhcode      varchar(10)
);
