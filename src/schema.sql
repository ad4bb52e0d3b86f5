-- Tables the urine microscopy result screen reads and writes (PostgreSQL).
CREATE TABLE hospital (
    hospital_code varchar(10) PRIMARY KEY,
    hospital_name varchar(100) NOT NULL
);
CREATE TABLE doctor (
    doctor_code varchar(10) PRIMARY KEY,
    doctor_name varchar(100) NOT NULL
);
CREATE TABLE patient (
    patient_no varchar(20) PRIMARY KEY,
    patient_name varchar(100) NOT NULL,
    sex_code char(1) NOT NULL,          -- M, F, T or O
    ptn_yearage int NOT NULL DEFAULT 0,
    ptn_monthage int NOT NULL DEFAULT 0,
    ptn_dayage int NOT NULL DEFAULT 0
);
CREATE TABLE bill (
    bmc_slno varchar(20) PRIMARY KEY,
    bm_no varchar(20) NOT NULL,
    ho_code varchar(10) NOT NULL,
    hospital_code varchar(10) NOT NULL REFERENCES hospital,
    patient_no varchar(20) NOT NULL REFERENCES patient,
    doctor_code varchar(10) REFERENCES doctor,
    bmc_ipop char(1)                    -- I in-patient, O out-patient
);
-- A bill's test lines: bmc_cnt is the bill line, pd_code its procedure, tsc_pdcodesub the test.
CREATE TABLE test_line (
    bmc_slno varchar(20) NOT NULL REFERENCES bill,
    bmc_cnt varchar(10) NOT NULL,
    pd_code varchar(20) NOT NULL,
    tsc_pdcodesub varchar(20) NOT NULL,
    test_name varchar(100) NOT NULL,
    pg_code varchar(20) NOT NULL,
    pdc_testreptype char(1) NOT NULL,   -- report type, U for urine microscopy
    lb_code varchar(10) NOT NULL,
    smc_slno varchar(20),
    work_num varchar(20),
    sample_num varchar(20),
    tsc_resultentered char(1) NOT NULL DEFAULT 'N',
    tsc_provisional char(1) NOT NULL DEFAULT 'F',  -- P provisional
    tsc_resulthide char(1) NOT NULL DEFAULT 'N',
    tsc_verified char(1) NOT NULL DEFAULT 'N',
    tsc_printed char(1) NOT NULL DEFAULT 'N',      -- B blocked
    PRIMARY KEY (bmc_slno, bmc_cnt, tsc_pdcodesub)
);
CREATE TABLE lab_technician (
    lt_code varchar(10) PRIMARY KEY,
    ltc_desc varchar(100) NOT NULL,
    user_code varchar(20)               -- the user whose own lab technician this is
);
CREATE TABLE lab_parameter (
    ho_code varchar(10) NOT NULL,
    lb_code varchar(10) NOT NULL,
    worklist_required char(1) NOT NULL,
    sc_required char(1) NOT NULL,
    PRIMARY KEY (ho_code, lb_code)
);
CREATE TABLE user_right (
    ho_code varchar(10) NOT NULL,
    user_code varchar(20) NOT NULL,
    module varchar(10) NOT NULL,
    cmenu_uniqueid varchar(50) NOT NULL,
    PRIMARY KEY (ho_code, user_code, module, cmenu_uniqueid)
);
CREATE TABLE urine_microscopy_result (
    urc_slno varchar(30) PRIMARY KEY,
    bmc_slno varchar(20) NOT NULL,
    bmc_cnt varchar(10) NOT NULL,
    pd_code varchar(20) NOT NULL,
    tsc_pdcodesub varchar(20) NOT NULL,
    urc_pus varchar(10) NOT NULL,
    urc_rbc varchar(10) NOT NULL,
    urc_epith varchar(10) NOT NULL,
    urc_crystal varchar(10) NOT NULL,
    urc_cast varchar(10) NOT NULL,
    urc_parasite varchar(10) NOT NULL,
    remarks varchar(100),
    urd_done varchar(10) NOT NULL REFERENCES lab_technician,
    outlet_code varchar(10) NOT NULL,
    user_code varchar(20) NOT NULL,
    entry_date timestamp NOT NULL,
    FOREIGN KEY (bmc_slno, bmc_cnt, tsc_pdcodesub) REFERENCES test_line
);
CREATE TABLE urine_serial (
    hospital_code varchar(10) NOT NULL,
    serial_year int NOT NULL,
    last_no int NOT NULL,
    PRIMARY KEY (hospital_code, serial_year)
);
