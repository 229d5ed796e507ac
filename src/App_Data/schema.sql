-- The tables that the Advance Refund screen reads and writes (PostgreSQL).
CREATE TABLE hospital (
    mh_code varchar(10) PRIMARY KEY,
    mhc_name varchar(100) NOT NULL,
    hon_decimal integer NOT NULL DEFAULT 2,
    hon_fmonth integer NOT NULL DEFAULT 4,
    advancerefundreq char(1) NOT NULL DEFAULT 'N',
    mhc_usercashshift char(1) NOT NULL DEFAULT 'N'
);
CREATE TABLE hospitalsettings (hsc_webimagepath varchar(200) NOT NULL DEFAULT '');
CREATE TABLE userrights (
    us_code varchar(20), mh_code varchar(10), urc_module varchar(10), urc_menuid varchar(50),
    urc_add char(1) NOT NULL DEFAULT 'N', urc_delete char(1) NOT NULL DEFAULT 'N',
    PRIMARY KEY (us_code, mh_code, urc_module, urc_menuid)
);
CREATE TABLE authority (da_code varchar(10) PRIMARY KEY, dac_desc varchar(100) NOT NULL);
CREATE TABLE userauthority (us_code varchar(20), da_code varchar(10) REFERENCES authority, PRIMARY KEY (us_code, da_code));
CREATE TABLE bank (bkc_code varchar(10) PRIMARY KEY, bkc_desc varchar(100) NOT NULL);
CREATE TABLE swipemachine (sw_code varchar(10) PRIMARY KEY, swc_desc varchar(100) NOT NULL, bkc_code varchar(10) REFERENCES bank);
CREATE TABLE counter (
    cn_code varchar(10) PRIMARY KEY, cnc_desc varchar(100) NOT NULL,
    opc_op char(1) NOT NULL DEFAULT 'N', opc_ip char(1) NOT NULL DEFAULT 'N',
    opc_bill char(1) NOT NULL DEFAULT 'N', opc_pharm char(1) NOT NULL DEFAULT 'N'
);
CREATE TABLE patient (
    pt_no varchar(20) PRIMARY KEY, ptc_name varchar(100) NOT NULL, ptc_sex char(1),
    ptn_yearage integer, ptn_monthage integer, ptn_dayage integer,
    ptc_loadd1 varchar(100), ptc_loadd2 varchar(100), ptc_loadd3 varchar(100), ptc_loadd4 varchar(100),
    ptc_mobile varchar(20), ptc_patientimagename varchar(100)
);
CREATE TABLE advance (
    ar_slno varchar(20) PRIMARY KEY, ar_no varchar(10) NOT NULL, ard_date timestamp NOT NULL,
    pt_no varchar(20) NOT NULL REFERENCES patient, mh_code varchar(10) NOT NULL REFERENCES hospital,
    cn_code varchar(10) REFERENCES counter, arn_amount numeric(14,2) NOT NULL,
    arn_cash numeric(14,2), arn_cheque numeric(14,2), arn_card numeric(14,2), arc_description varchar(500)
);
CREATE TABLE refund (
    rfc_slno varchar(20) PRIMARY KEY, rf_no varchar(10) NOT NULL, rfd_date timestamp NOT NULL,
    ar_slno varchar(20) NOT NULL REFERENCES advance, mh_code varchar(10) NOT NULL, cn_code varchar(10),
    us_code varchar(20), bl_code varchar(10), ip_no varchar(20), rfn_amt numeric(14,2) NOT NULL,
    rfc_cacr char(1) NOT NULL, rfc_chequno varchar(20), rfc_cheqdate timestamp, rfc_bank varchar(30),
    bkc_code varchar(10), sw_code varchar(10), rfc_finyear varchar(10), rfc_description varchar(100),
    rfc_cancel char(1) NOT NULL DEFAULT 'N', rfc_ccauthcode varchar(10)
);
CREATE TABLE refundreqmast (
    rrc_slno varchar(20) PRIMARY KEY, rfc_module varchar(10) NOT NULL, rfc_moduleslno varchar(20) NOT NULL,
    mh_code varchar(10) NOT NULL, rfn_rate numeric(14,2) NOT NULL, rfc_approved char(1),
    rfc_refunded char(1) NOT NULL DEFAULT 'N'
);
CREATE TABLE admission (
    ip_no varchar(20) PRIMARY KEY, pt_no varchar(20) NOT NULL, mh_code varchar(10) NOT NULL,
    ipd_admit timestamp NOT NULL, ipd_discharge timestamp
);
CREATE TABLE cashshift (us_code varchar(20) NOT NULL, mh_code varchar(10) NOT NULL, csd_open timestamp NOT NULL, csd_close timestamp);
CREATE TABLE dayclose (cn_code varchar(10) NOT NULL, dcd_from timestamp NOT NULL, dcd_to timestamp NOT NULL);
CREATE TABLE applog (
    apc_module varchar(10), apc_docno varchar(20), apd_docdate timestamp, apc_type varchar(30),
    apc_before varchar(100), apc_after varchar(100), apc_action char(1), pt_no varchar(20),
    us_code varchar(20), apc_reason varchar(200), created_us_code varchar(20), apc_mhcode varchar(10),
    apc_machine varchar(50), apc_modulefrom varchar(50), apd_created timestamp NOT NULL DEFAULT now()
);
