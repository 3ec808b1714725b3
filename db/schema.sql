-- The tables that the page's classes in src/Core read, named as the page reads them
-- (PostgreSQL folds the names to lower case). Loaded afresh by start.sh.
DROP TABLE IF EXISTS drug_dose, drug_schedule, patient, hospital_settings;

CREATE TABLE hospital_settings (
    autodrugschedule varchar(1) NOT NULL
);

CREATE TABLE patient (
    ptc_ptno        varchar(20) PRIMARY KEY,
    ptc_title       varchar(10),
    ptc_ptname      varchar(100),
    ptc_loadd1      varchar(100),
    ptc_loadd2      varchar(100),
    ptc_loadd3      varchar(100),
    ptc_loadd4      varchar(100),
    ptc_sex         varchar(1),
    ptd_dob         date,
    ptc_email       varchar(100),
    ptc_mobile      varchar(20),
    ptc_nationality varchar(50)
);

-- A drug schedule of an inpatient stay: status N, or S once stopped (with who stopped it and why).
CREATE TABLE drug_schedule (
    pdcslno           varchar(20) PRIMARY KEY,
    ipno              varchar(20) NOT NULL,
    pdddate           timestamp NOT NULL,
    itmdesc           varchar(200),
    docname           varchar(100),
    pdc_strength      varchar(50),
    freqdesc          varchar(50),
    dosageqty         numeric,
    unc_alias         varchar(20),
    daystogive        int,
    totqty            numeric,
    drgschstat        varchar(1) NOT NULL DEFAULT 'N',
    stoppeddate       timestamp,
    username          varchar(50),
    pdc_discontreason varchar(200)
);

-- A dose of a schedule: drggivn Y given, R rejected, N not given (omitted when omitted is Y).
CREATE TABLE drug_dose (
    pdcslno   varchar(20) NOT NULL REFERENCES drug_schedule,
    givondate timestamp NOT NULL,
    drggivn   varchar(1) NOT NULL DEFAULT 'N',
    omitted   varchar(1) NOT NULL DEFAULT 'N'
);
