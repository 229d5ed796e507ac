-- STAND-IN data: the records that the rest of the hospital program keeps and this screen reads
-- (the hospital and its settings, a user with rights and authorities, banks, swiping machines,
-- counters, patients with advances). Loaded once, after src/App_Data/schema.sql.
INSERT INTO hospital (mh_code, mhc_name, hon_decimal, hon_fmonth) VALUES ('01', 'General Hospital', 2, 4);
INSERT INTO hospitalsettings (hsc_webimagepath) VALUES ('../img');
INSERT INTO userrights (us_code, mh_code, urc_module, urc_menuid, urc_add, urc_delete) VALUES
    ('CASH1', '01', 'OP', 'ADVANCEREFUND', 'Y', 'Y'), ('CASH1', '01', 'IP', 'ADVANCEREFUND', 'Y', 'Y'),
    ('CASH1', '01', 'BL', 'ADVANCEREFUND', 'Y', 'Y'), ('CASH1', '01', 'PB', 'ADVANCEREFUND', 'Y', 'Y');
INSERT INTO authority (da_code, dac_desc) VALUES ('MD', 'Medical Director'), ('ADM', 'Administrator');
INSERT INTO userauthority (us_code, da_code) VALUES ('CASH1', 'MD'), ('CASH1', 'ADM');
INSERT INTO bank (bkc_code, bkc_desc) VALUES ('SBI', 'State Bank'), ('HDF', 'City Savings Bank');
INSERT INTO swipemachine (sw_code, swc_desc, bkc_code) VALUES ('SW1', 'Front desk machine', 'SBI'), ('SW2', 'Pharmacy machine', 'HDF');
INSERT INTO counter (cn_code, cnc_desc, opc_op, opc_ip, opc_bill, opc_pharm) VALUES
    ('OPC', 'OP counter', 'Y', 'N', 'Y', 'N'), ('IPC', 'IP counter', 'N', 'Y', 'N', 'N'),
    ('BLC', 'Billing counter', 'Y', 'N', 'Y', 'N'), ('PHC', 'Pharmacy counter', 'N', 'N', 'N', 'Y');
INSERT INTO patient (pt_no, ptc_name, ptc_sex, ptn_yearage, ptn_monthage, ptn_dayage, ptc_loadd1, ptc_loadd2, ptc_mobile) VALUES
    ('P0001', 'Anil Kumar', 'M', 42, 0, 0, '12 Hill Road', 'Kochi', '9800000001'),
    ('P0002', 'Mary Thomas', 'F', 35, 6, 0, '4 Lake View', 'Kottayam', '9800000002'),
    ('P0003', 'Baby of Mary', 'M', 0, 2, 10, '4 Lake View', 'Kottayam', NULL);
INSERT INTO advance (ar_slno, ar_no, ard_date, pt_no, mh_code, cn_code, arn_amount, arn_cash, arn_cheque, arn_card, arc_description) VALUES
    ('012026000001', '000001', current_date - 5, 'P0001', '01', 'OPC', 5000, 5000, 0, 0, 'Advance for surgery'),
    ('012026000002', '000002', current_date - 2, 'P0002', '01', 'OPC', 2000, 0, 2000, 0, 'Advance for scan'),
    ('012026000003', '000003', current_date, 'P0003', '01', 'IPC', 10000, 0, 0, 10000, 'Admission advance');
INSERT INTO cashshift (us_code, mh_code, csd_open) VALUES ('CASH1', '01', current_date);
