-- The rows a start needs, and a few patients and bills to try. Bills are dated today, so the
-- lookup (by the financial year that holds the voucher's date) finds them whatever the day.
INSERT INTO hospital VALUES ('MH01', 'City Hospital', 2);
INSERT INTO counter VALUES ('IPC1', 'IP billing counter', 'DV', 1);
INSERT INTO users VALUES ('ADMIN', 'Administrator'), ('CLERK', 'Billing Clerk');
INSERT INTO user_rights VALUES ('ADMIN', 'MH01', 'IP', 'DISCOUNTVOUCHER', 'S', true, true, true);
INSERT INTO discount_authority VALUES ('MD', 'Medical Director'), ('ADM', 'Administrator');
INSERT INTO discount_category VALUES ('STAFF', 'Staff'), ('POOR', 'Poor patient');
INSERT INTO patient VALUES
    ('P0001', 'Mr', 'RAVI KUMAR'), ('P0002', 'Mrs', 'ANITA NAIR'), ('P0003', 'Mr', 'JOHN MATHEW'),
    ('P0004', 'Ms', 'LEENA GEORGE'), ('P0005', 'Mr', 'ABDUL RAHMAN');
INSERT INTO ip_bill (dm_no, dmd_date, dmc_cacr, mh_code, pt_no, ip_no, dmn_netamt, dmn_finalptpayable, dmn_credit,
                     dmn_recvd, dmc_close, dmc_detmodified) VALUES
    ('000101', current_date, 'C', 'MH01', 'P0001', 'IP101', 5000, 5000, 0, 1000, 'N', 'N'),      -- 1 balance 4000
    ('000102', current_date, 'R', 'MH01', 'P0002', 'IP102', 3000, 3000, 1000, 0, 'N', 'N'),      -- 2 credit, posted voucher
    ('000103', current_date, 'C', 'MH01', 'P0003', 'IP103', 2000, 2000, 0, 2000, 'Y', 'N'),      -- 3 already paid
    ('000104', current_date, 'C', 'MH01', 'P0003', 'IP104', 1500, 1500, 0, 1500, 'N', 'N'),      -- 4 no balance
    ('000105', current_date, 'C', 'MH01', 'P0004', 'IP105', 2500, 2500, 0, 0, 'N', 'N'),         -- 5 held for editing
    ('000106', current_date, 'C', 'MH01', 'P0004', 'IP106', 2500, 2500, 0, 0, 'N', 'Y'),         -- 6 modified
    ('000107', current_date, 'C', 'MH01', 'P0004', 'IP107', 2500, 2500, 0, 0, 'N', 'N'),         -- 7 transaction block
    ('000108', current_date, 'C', 'MH01', 'P0005', 'IP108', 4000, 4000, 0, 0, 'N', 'N'),         -- 8 patient with a due
    ('000109', current_date, 'C', 'MH01', 'P0005', 'IP109', 1200, 1200, 0, 200, 'Y', 'N');       -- 9 closed, 1000 due
INSERT INTO ip_receipt (ir_no, ird_date, dmc_slno, dmc_type, pt_no, irn_collected, irn_total, cn_code, ipc_mhcode) VALUES
    ('CL000001', localtimestamp, 1, 'C', 'P0001', 1000, 5000, 'IPC1', 'MH01'),
    ('CL000002', localtimestamp, 4, 'C', 'P0003', 1500, 1500, 'IPC1', 'MH01');
INSERT INTO ip_receipt (ir_no, ird_date, dmc_slno, dmc_type, pt_no, da_code, dc_code, irn_discount, irn_total, cn_code,
                        ipc_ent, irc_patient, irc_close, irc_desc, us_code, ipc_mhcode, irc_posted) VALUES
    ('DV000001', localtimestamp, 2, 'R', 'P0002', 'MD', 'STAFF', 500, 3000, 'IPC1', 'I', 'N', 'N', 'Staff concession', 'ADMIN', 'MH01', 'Y');
INSERT INTO edit_lock VALUES (5, 'DBED', 'WARD-3-PC', 'session-of-another-machine', 'CLERK');
INSERT INTO transaction_block VALUES (7, 'Bill is blocked for transactions by accounts');
