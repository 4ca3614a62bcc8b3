-- Sample rows: one hospital user (H01/U01), two doctors, two patients, a dozen ICD codes.
INSERT INTO doctor VALUES
    ('D001', 'Dr. Asha Menon', true, 'Y', 'Y'),
    ('D002', 'Dr. Ravi Kumar', false, 'N', 'N');
INSERT INTO insurance_plan VALUES ('PL01', 'Gold Care');
INSERT INTO icd_master VALUES
    ('J06.9', 'ICD10', 'Acute upper respiratory infection, unspecified'),
    ('I10', 'ICD10', 'Essential (primary) hypertension'),
    ('E11.9', 'ICD10', 'Type 2 diabetes mellitus without complications'),
    ('J45.9', 'ICD10', 'Asthma, unspecified'),
    ('K21.9', 'ICD10', 'Gastro-oesophageal reflux disease without oesophagitis'),
    ('M54.5', 'ICD10', 'Low back pain'),
    ('R51', 'ICD10', 'Headache'),
    ('N39.0', 'ICD10', 'Urinary tract infection, site not specified'),
    ('E78.5', 'ICD10', 'Hyperlipidaemia, unspecified'),
    ('J02.9', 'ICD10', 'Acute pharyngitis, unspecified'),
    ('R50.9', 'ICD10', 'Fever, unspecified'),
    ('L30.9', 'ICD10', 'Dermatitis, unspecified');
INSERT INTO plan_excluded_icd VALUES ('PL01', 'L30.9');
INSERT INTO patient VALUES
    ('P1001', 'John Mathew', '1970-05-12', 'PL01'),
    ('P1002', 'Sara Ali', '1988-09-30', NULL);
INSERT INTO poa_master VALUES
    ('Y', 'Yes present at admission'),
    ('N', 'No not present at admission'),
    ('U', 'Unknown documentation'),
    ('W', 'Clinically undetermined');
-- V1 is closed; V6 is a free follow-up of V5 with no diagnosis yet.
INSERT INTO visit (visit_no, pt_no, do_code, visit_date, free_visit, closed, vsc_status) VALUES
    ('V1', 'P1001', 'D001', '2026-10-01', 'N', 'Y', 'C'),
    ('V2', 'P1001', 'D001', '2026-11-10', 'N', 'N', 'C'),
    ('V3', 'P1001', 'D001', '2026-12-15', 'N', 'N', 'W'),
    ('V5', 'P1002', 'D002', '2026-12-01', 'N', 'N', 'C'),
    ('V6', 'P1002', 'D002', '2026-12-15', 'Y', 'N', 'W');
INSERT INTO op_consult (opn_key, visit_no, pt_no, do_code, visit_date, opc_diagn, day_age, month_age, year_age, user_code, ho_code) VALUES
    (1, 'V1', 'P1001', 'D001', '2026-10-01', 'Mild dizziness on standing', 19, 4, 56, 'U01', 'H01'),
    (2, 'V2', 'P1001', 'D001', '2026-11-10', 'Follow-up of lipid profile', 29, 5, 56, 'U01', 'H01'),
    (3, 'V3', 'P1001', 'D001', '2026-12-15', '', 3, 7, 56, 'U01', 'H01'),
    (4, 'V5', 'P1002', 'D002', '2026-12-01', 'Sleeps poorly', 1, 2, 38, 'U01', 'H01');
SELECT setval('op_consult_opn_key_seq', 4);
INSERT INTO op_diagnosis (opn_key, sl_no, icd_code, icd_version, icd_level, icd_type, pa_code, icd_verify, complaints) VALUES
    (1, 1, 'I10', 'ICD10', 1, 2, NULL, 'N', NULL),
    (1, 2, 'E11.9', 'ICD10', 2, 2, NULL, 'N', NULL),
    (2, 1, 'I10', 'ICD10', 1, 2, NULL, 'N', NULL),
    (2, 2, 'E78.5', 'ICD10', 2, 1, 'Y', 'N', NULL),
    (3, 1, 'J06.9', 'ICD10', 1, 1, NULL, 'N', NULL),
    (3, 2, 'R50.9', 'ICD10', 2, 2, NULL, 'N', NULL),
    (4, 1, 'K21.9', 'ICD10', 1, 2, NULL, 'N', 'Heartburn after meals'),
    (4, 2, 'R51', 'ICD10', 2, 1, NULL, 'N', 'Heartburn after meals');
INSERT INTO emr_complaints VALUES (3, 'Fever and sore throat for three days');
INSERT INTO doc_favourite VALUES ('D001', 'I10'), ('D001', 'J06.9'), ('D002', 'K21.9');
INSERT INTO admission VALUES ('IP1', 'P1001', 'D002', '2026-09-15', '2026-09-20');
INSERT INTO discharge_diagnosis VALUES
    ('IP1', 1, 'N39.0', 'ICD10', 1, 2, 'Y', 'N'),
    ('IP1', 2, 'R50.9', 'ICD10', 2, 2, 'N', 'N');
INSERT INTO direct_bill_diagnosis (module, module_no, bill_no, bill_date, pt_no, do_code, sl_no, icd_code, icd_version, icd_level, icd_type) VALUES
    ('LAB', 'M100', 'B400', '2026-11-01', 'P1001', 'D001', 1, 'E11.9', 'ICD10', 1, 2),
    ('LAB', 'M100', 'B500', '2026-11-25', 'P1001', 'D001', 1, 'I10', 'ICD10', 1, 2);
INSERT INTO mrd_settings VALUES (90);
INSERT INTO ins_link_settings VALUES ('Y');
INSERT INTO user_menu VALUES ('H01', 'U01', 'MD', 'MRDVF');
INSERT INTO mrd_rights VALUES ('H01', 'U01', 'MD', 'M1', 1, 1, 0);
