-- Lab portal schema (PostgreSQL): requests, their test lines and the sample numbers given to them.
CREATE TABLE doctor (
    do_code     varchar(20) PRIMARY KEY,
    doc_name    varchar(100) NOT NULL
);

CREATE TABLE patient (
    pt_no       varchar(20) PRIMARY KEY,
    prefix      varchar(10),
    ptc_name    varchar(100) NOT NULL,
    ptc_sex     char(1),
    ptd_dob     date,
    ptc_mobile  varchar(20),
    ptc_servno  varchar(30),
    do_code     varchar(20) REFERENCES doctor
);

CREATE TABLE lab_outlet (
    ou_code         varchar(20) PRIMARY KEY,
    ho_code         varchar(20) NOT NULL,
    groupwise_view  char(1) NOT NULL DEFAULT 'N'
);

CREATE TABLE sample_type (
    sm_code         varchar(20) PRIMARY KEY,
    sm_name         varchar(100) NOT NULL,
    sm_barcodechar  varchar(5)
);

-- Main tests: their sample type, label aliases and turnaround (duration in D days, H hours, else minutes).
CREATE TABLE procedure_master (
    pd_code     varchar(20) PRIMARY KEY,
    pd_name     varchar(100) NOT NULL,
    pd_alias    varchar(20),
    pg_alias    varchar(20),
    sm_code     varchar(20) NOT NULL REFERENCES sample_type,
    duration    numeric,
    dur_type    char(1)
);

CREATE TABLE sub_test (
    pd_code         varchar(20) REFERENCES procedure_master,
    tsc_pdcodesub   varchar(20),
    tsc_name        varchar(100) NOT NULL,
    PRIMARY KEY (pd_code, tsc_pdcodesub)
);

-- A referring centre's (lprh_code) request for a hospital (ho_code).
CREATE TABLE procedure_request (
    pr_slno         serial PRIMARY KEY,
    prd_date        timestamp NOT NULL DEFAULT now(),
    pt_no           varchar(20) NOT NULL REFERENCES patient,
    lprh_code       varchar(20) NOT NULL,
    ho_code         varchar(20) NOT NULL,
    refclinicptno   varchar(30),
    bm_no           varchar(30),
    bmc_cacr        char(1),
    bmc_ipop        char(1) NOT NULL DEFAULT 'O'
);

CREATE TABLE procedure_request_line (
    pr_slno         integer REFERENCES procedure_request,
    prn_itemslno    integer,
    pd_code         varchar(20) NOT NULL REFERENCES procedure_master,
    tsc_pdcodesub   varchar(20),
    laboutlet       varchar(20),
    PRIMARY KEY (pr_slno, prn_itemslno)
);

CREATE SEQUENCE sample_number_seq;

-- The sample number of a request line; the lines of a request that share a sample type and outlet share it.
CREATE TABLE sample_collection (
    pr_slno             integer,
    prn_itemslno        integer,
    smc_slno            varchar(20) NOT NULL,
    pd_code             varchar(20) NOT NULL,
    smc_tscpdcode       varchar(20),
    smc_marked          char(1) NOT NULL DEFAULT 'Y',
    smc_date            timestamp NOT NULL DEFAULT now(),
    smc_dispatched      timestamp,
    outside_test        char(1),
    outside_remarks     varchar(200),
    original_oucode     varchar(20),
    destination_outlet  varchar(20),
    user_code           varchar(20),
    ho_code             varchar(20),
    user_domain         varchar(100),
    machine_name        varchar(100),
    app_name            varchar(100),
    PRIMARY KEY (pr_slno, prn_itemslno),
    FOREIGN KEY (pr_slno, prn_itemslno) REFERENCES procedure_request_line
);

CREATE TABLE sample_deletion (
    id              serial PRIMARY KEY,
    pr_slno         integer,
    prn_itemslno    integer,
    pd_code         varchar(20),
    tsc_pdcode      varchar(20),
    smc_slno        varchar(20),
    remarks         varchar(500),
    user_code       varchar(20),
    ho_code         varchar(20),
    user_name       varchar(100),
    user_domain     varchar(100),
    machine_name    varchar(100),
    app_name        varchar(100),
    patient_id      varchar(20),
    patient_name    varchar(100),
    sample_date     timestamp,
    sample_name     varchar(100),
    deleted_at      timestamp NOT NULL DEFAULT now()
);

-- Labels sent to the label printer.
CREATE TABLE barcode_print (
    id          serial PRIMARY KEY,
    smc_slno    varchar(20),
    pr_slno     varchar(20),
    pt_no       varchar(20),
    copies      integer NOT NULL,
    label       text NOT NULL,
    user_code   varchar(20),
    printed_at  timestamp NOT NULL DEFAULT now()
);
