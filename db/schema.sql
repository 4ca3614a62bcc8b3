-- Schema of the outpatient diagnosis screen (PostgreSQL).
CREATE TABLE doctor (
    do_code            varchar(10) PRIMARY KEY,
    do_name            varchar(100) NOT NULL,
    show_all_diagnosis boolean NOT NULL DEFAULT false,
    disp_prev_oth_diag char(1) NOT NULL DEFAULT 'N',
    diag_mandatory     char(1) NOT NULL DEFAULT 'N'
);
CREATE TABLE insurance_plan (
    plan_code varchar(10) PRIMARY KEY,
    plan_name varchar(100) NOT NULL
);
CREATE TABLE icd_master (
    icd_code    varchar(10) PRIMARY KEY,
    icd_version varchar(10) NOT NULL,
    icd_desc    varchar(250) NOT NULL
);
CREATE TABLE plan_excluded_icd (
    plan_code varchar(10) REFERENCES insurance_plan,
    icd_code  varchar(10) REFERENCES icd_master,
    PRIMARY KEY (plan_code, icd_code)
);
CREATE TABLE patient (
    pt_no      varchar(20) PRIMARY KEY,
    pt_name    varchar(100) NOT NULL,
    birth_date date NOT NULL,
    plan_code  varchar(10) REFERENCES insurance_plan
);
CREATE TABLE visit (
    visit_no     varchar(20) PRIMARY KEY,
    pt_no        varchar(20) NOT NULL REFERENCES patient,
    do_code      varchar(10) NOT NULL REFERENCES doctor,
    visit_date   date NOT NULL,
    free_visit   char(1) NOT NULL DEFAULT 'N',
    closed       char(1) NOT NULL DEFAULT 'N',
    vsc_status   char(1),
    reconsult    char(1) NOT NULL DEFAULT 'N',
    result_ready char(1) NOT NULL DEFAULT 'N'
);
CREATE TABLE poa_master (
    pa_code  varchar(10) PRIMARY KEY,
    pac_desc varchar(100) NOT NULL
);
-- A consultation: one doctor's record of one visit; opc_diagn is its other-diagnosis text.
CREATE TABLE op_consult (
    opn_key    serial PRIMARY KEY,
    visit_no   varchar(20) NOT NULL,
    pt_no      varchar(20) NOT NULL REFERENCES patient,
    do_code    varchar(10) NOT NULL REFERENCES doctor,
    visit_date date NOT NULL,
    opc_diagn  text,
    day_age    int,
    month_age  int,
    year_age   int,
    user_code  varchar(20),
    ho_code    varchar(10),
    UNIQUE (visit_no, pt_no, do_code)
);
CREATE TABLE op_diagnosis (
    opn_key       int NOT NULL REFERENCES op_consult ON DELETE CASCADE,
    sl_no         int NOT NULL,
    icd_code      varchar(10) NOT NULL REFERENCES icd_master,
    icd_version   varchar(10),
    icd_level     int NOT NULL,  -- 1 Principal, 2 Secondary
    icd_type      int NOT NULL,  -- 1 Provisional, 2 Final
    pa_code       varchar(10) REFERENCES poa_master,
    icd_verify    char(1) NOT NULL DEFAULT 'N',
    verify_uscode varchar(20),
    verify_date   date,
    complaints    text,
    user_code     varchar(20),
    ho_code       varchar(10),
    PRIMARY KEY (opn_key, icd_code)
);
CREATE TABLE emr_complaints (
    opn_key    int PRIMARY KEY REFERENCES op_consult ON DELETE CASCADE,
    complaints text
);
CREATE TABLE doc_favourite (
    do_code  varchar(10) REFERENCES doctor,
    icd_code varchar(10) REFERENCES icd_master,
    PRIMARY KEY (do_code, icd_code)
);
CREATE TABLE admission (
    ip_no          varchar(20) PRIMARY KEY,
    pt_no          varchar(20) NOT NULL REFERENCES patient,
    do_code        varchar(10) NOT NULL REFERENCES doctor,
    admit_date     date NOT NULL,
    discharge_date date
);
CREATE TABLE discharge_diagnosis (
    ip_no       varchar(20) REFERENCES admission,
    sl_no       int NOT NULL,
    icd_code    varchar(10) REFERENCES icd_master,
    icd_version varchar(10),
    icd_level   int NOT NULL,
    icd_type    int NOT NULL,
    pa_code     varchar(10) REFERENCES poa_master,
    icd_verify  char(1) NOT NULL DEFAULT 'N',
    PRIMARY KEY (ip_no, icd_code)
);
-- The diagnoses of a bill made directly, without a consultation.
CREATE TABLE direct_bill_diagnosis (
    module        varchar(10) NOT NULL,
    module_no     varchar(20) NOT NULL,
    bill_no       varchar(20) NOT NULL,
    bill_date     date NOT NULL,
    pt_no         varchar(20) NOT NULL REFERENCES patient,
    do_code       varchar(10) REFERENCES doctor,
    sl_no         int NOT NULL,
    icd_code      varchar(10) NOT NULL REFERENCES icd_master,
    icd_version   varchar(10),
    icd_level     int NOT NULL,
    icd_type      int NOT NULL,
    pa_code       varchar(10) REFERENCES poa_master,
    icd_verify    char(1) NOT NULL DEFAULT 'N',
    verify_uscode varchar(20),
    verify_date   date,
    day_age       int,
    month_age     int,
    year_age      int,
    user_code     varchar(20),
    ho_code       varchar(10),
    PRIMARY KEY (module, module_no, bill_no, icd_code)
);
CREATE TABLE mrd_settings (
    mrd_view int NOT NULL  -- days before the visit that MRD coding shows
);
CREATE TABLE ins_link_settings (
    inc_diagmandatory char(1) NOT NULL
);
CREATE TABLE user_menu (
    ho_code        varchar(10),
    user_code      varchar(20),
    module         varchar(10),
    cmenu_uniqueid varchar(20),
    PRIMARY KEY (ho_code, user_code, module, cmenu_uniqueid)
);
CREATE TABLE mrd_rights (
    ho_code   varchar(10),
    user_code varchar(20),
    module    varchar(10),
    menu_id   varchar(20),
    nadd      int NOT NULL,
    nedit     int NOT NULL,
    ndelete   int NOT NULL,
    PRIMARY KEY (ho_code, user_code, module, menu_id)
);
