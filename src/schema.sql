-- The CAS tables behind the Family History page (PostgreSQL).
CREATE TABLE emr_item (
    edn_slno serial PRIMARY KEY,
    edn_itemtype integer NOT NULL,
    edc_desc varchar(200) NOT NULL
);

CREATE TABLE emr_favourite (
    do_code varchar(20) NOT NULL,
    edn_slno integer NOT NULL REFERENCES emr_item,
    PRIMARY KEY (do_code, edn_slno)
);

CREATE TABLE family_history (
    pt_no varchar(20) PRIMARY KEY,
    mothersLiveDiceaseStatus char(1),
    fathersLiveDiceaseStatus char(1),
    mothersDiceasedReason varchar(150),
    fathersDiceasedReason varchar(150),
    numberOfLivingBros integer,
    numberOfDiceasedBros integer,
    brothersDiceasedReason varchar(150),
    numberOfLivingSrs integer,
    numberOfDiceasedSrs integer,
    sistersDiceasedReason varchar(150),
    user_code varchar(20)
);

CREATE TABLE family_disease_history (
    fd_slno serial PRIMARY KEY,
    pt_no varchar(20) NOT NULL,
    edn_slno integer NOT NULL REFERENCES emr_item,
    re_code integer NOT NULL,
    remarks varchar(150),
    diagnosis_age integer,
    death_age integer,
    user_code varchar(20),
    do_code varchar(20),
    visit_no varchar(20),
    visit_date date
);

CREATE TABLE nurse_assessment (
    nac_slno serial PRIMARY KEY,
    pt_no varchar(20) NOT NULL,
    visit_no varchar(20) NOT NULL,
    nac_famhistory text
);

CREATE TABLE op_consult (
    visit_no varchar(20) NOT NULL,
    pt_no varchar(20) NOT NULL,
    do_code varchar(20) NOT NULL,
    closed boolean NOT NULL DEFAULT false,
    PRIMARY KEY (visit_no, pt_no, do_code)
);
