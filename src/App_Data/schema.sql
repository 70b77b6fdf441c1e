-- The EMR tables this page reads and writes. The consultation, diagnosis and complaint
-- tables are written by other parts of the record.
CREATE TABLE IF NOT EXISTS op_consultation (
    opn_key serial PRIMARY KEY,
    opn_visitno varchar(20) NOT NULL,
    opn_ptno varchar(20) NOT NULL,
    opn_docode varchar(20) NOT NULL,
    opn_otherdiagnosis varchar(2000),
    opn_cancelled char(1) NOT NULL DEFAULT 'N'
);
CREATE TABLE IF NOT EXISTS emr_diagnosis (
    opn_key integer NOT NULL REFERENCES op_consultation,
    icd_ptno varchar(20) NOT NULL,
    icd_code varchar(20) NOT NULL,
    icd_desc varchar(500) NOT NULL,
    icd_type smallint NOT NULL,
    icd_level integer NOT NULL,
    icc_orgicdcode varchar(20)
);
CREATE TABLE IF NOT EXISTS emr_complaints (
    edc_slno serial PRIMARY KEY,
    opn_key integer NOT NULL REFERENCES op_consultation,
    edc_remarks varchar(2000) NOT NULL
);
CREATE TABLE IF NOT EXISTS mri_master (
    mri_code varchar(20) PRIMARY KEY,
    mri_desc varchar(200) NOT NULL,
    mri_type char(1) NOT NULL CHECK (mri_type IN ('R', 'S', 'O'))
);
CREATE TABLE IF NOT EXISTS mri_request (
    mr_slno serial PRIMARY KEY,
    mr_ptno varchar(20) NOT NULL,
    mr_docode varchar(20) NOT NULL,
    mr_visitno varchar(20) NOT NULL,
    mr_reqdate date NOT NULL,
    mr_appdate timestamp,
    mr_history varchar(2000),
    diagnosis varchar(2000),
    others varchar(500),
    mettalicimplant char(1),
    UNIQUE (mr_ptno, mr_docode, mr_visitno)
);
CREATE TABLE IF NOT EXISTS mri_request_study (
    mr_slno integer NOT NULL REFERENCES mri_request,
    mri_code varchar(20) NOT NULL REFERENCES mri_master,
    PRIMARY KEY (mr_slno, mri_code)
);
INSERT INTO mri_master (mri_code, mri_desc, mri_type) VALUES
    ('R01', 'MRI Brain', 'R'), ('R02', 'MRI Cervical Spine', 'R'), ('R03', 'MRI Lumbar Spine', 'R'), ('R04', 'MRI Knee', 'R'),
    ('S01', 'MR Angiography', 'S'), ('S02', 'MR Spectroscopy', 'S'), ('S03', 'MRCP', 'S'),
    ('O01', 'Cardiac MRI', 'O'), ('O02', 'MRI with Contrast', 'O')
ON CONFLICT (mri_code) DO NOTHING;
