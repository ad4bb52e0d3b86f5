-- Stand-in for the rows that registration, billing, sample collection and user administration would have made.
INSERT INTO hospital VALUES ('XH01', 'Xmh General Hospital');
INSERT INTO doctor VALUES ('D01', 'Dr. Asha Menon');
INSERT INTO patient VALUES ('P1001', 'Ravi Kumar', 'M', 30, 2, 0), ('P1002', 'Meera Nair', 'F', 0, 5, 12);
INSERT INTO bill VALUES ('BS1001', 'BILL/2026/1001', 'HO', 'XH01', 'P1001', 'D01', 'O'),
                        ('BS1002', 'BILL/2026/1002', 'HO', 'XH01', 'P1002', 'D01', 'I');
INSERT INTO test_line (bmc_slno, bmc_cnt, pd_code, tsc_pdcodesub, test_name, pg_code, pdc_testreptype, lb_code, smc_slno,
                       work_num, sample_num, tsc_resultentered) VALUES
    ('BS1001', '1', 'URINE', 'UM', 'Urine Microscopy', 'CP', 'U', 'L1', 'SC1001', 'WL-0007', 'SN-1001', 'N'),
    ('BS1001', '2', 'HAEM', 'CBC', 'Complete Blood Count', 'HM', 'H', 'L1', 'SC1002', 'WL-0008', 'SN-1002', 'Y'),
    ('BS1002', '1', 'URINE', 'UM', 'Urine Microscopy', 'CP', 'U', 'L1', 'SC1003', 'WL-0009', 'SN-1003', 'N');
INSERT INTO lab_technician VALUES ('LT01', 'Anil Joseph', 'LABUSER'), ('LT02', 'Sunita Rao', 'VIEWER');
INSERT INTO lab_parameter VALUES ('HO', 'L1', 'Y', 'Y');
-- LABUSER has the three rights the screen asks for; VIEWER has none.
INSERT INTO user_right VALUES ('HO', 'LABUSER', 'LR', 'ALLOW_LABTECH_CHANGE'), ('HO', 'LABUSER', 'LR', 'PROVI_RESULTMARK_INENTRY'),
                              ('HO', 'LABUSER', 'LR', 'ALLOW_TO_VIEW_HIDDEN_RESU');
