-- Tables read by the data layer (src/Core/BLL.vb).
CREATE TABLE IF NOT EXISTS hospitals (
    mh_code   varchar(20) PRIMARY KEY,
    mhc_desc  varchar(200)
);

CREATE TABLE IF NOT EXISTS doctors (
    docode      varchar(20) PRIMARY KEY,
    docname     varchar(200) NOT NULL,
    salutation  varchar(20),
    speciality  varchar(200)
);

CREATE TABLE IF NOT EXISTS patients (
    pt_no       varchar(20) PRIMARY KEY,
    ptc_ptname  varchar(200) NOT NULL,
    ptc_sex     char(1),
    ptc_dob     date
);

CREATE TABLE IF NOT EXISTS op_nurse_visits (
    slno        serial PRIMARY KEY,
    pt_no       varchar(20) NOT NULL REFERENCES patients,
    visit_date  date,
    mh_code     varchar(20) REFERENCES hospitals,
    do_code     varchar(20) REFERENCES doctors
);

CREATE TABLE IF NOT EXISTS ip_admissions (
    ip_no    varchar(20) PRIMARY KEY,
    pt_no    varchar(20) NOT NULL REFERENCES patients,
    mh_code  varchar(20) REFERENCES hospitals,
    do_code  varchar(20) REFERENCES doctors
);

CREATE TABLE IF NOT EXISTS ip_nurse_assessments (
    id           serial PRIMARY KEY,
    ip_no        varchar(20) NOT NULL REFERENCES ip_admissions,
    ipd_entdate  timestamp
);
-- For databases created while the column was still NOT NULL.
ALTER TABLE ip_nurse_assessments ALTER COLUMN ipd_entdate DROP NOT NULL;

CREATE TABLE IF NOT EXISTS care_desk_settings (
    ho_code                varchar(20) PRIMARY KEY,
    show_significant_data  boolean NOT NULL
);
