-- Tables of the Review Cancel screen. Loaded once by `bash scripts/site.sh start` into a new database.

CREATE TABLE users (
    us_code text PRIMARY KEY,
    us_name text NOT NULL,
    grp_id text NOT NULL
);

CREATE TABLE user_rights (
    grp_id text NOT NULL,
    module text NOT NULL,
    nsubmenuid text NOT NULL,
    nadd integer NOT NULL DEFAULT 0,
    nedit integer NOT NULL DEFAULT 0,
    ndelete integer NOT NULL DEFAULT 0,
    npdf integer NOT NULL DEFAULT 0,
    PRIMARY KEY (grp_id, module, nsubmenuid)
);

CREATE TABLE hospital_settings (
    webimagepath text
);
INSERT INTO hospital_settings (webimagepath) VALUES ('/Images');

CREATE TABLE patients (
    pt_no text PRIMARY KEY,
    sal text NOT NULL DEFAULT '',
    ptc_ptname text NOT NULL,
    gender text,
    patientphoto text,
    ptype text
);

CREATE TABLE doctors (
    do_code text PRIMARY KEY,
    doc_name text NOT NULL
);

CREATE TABLE tpas (
    tp_code text PRIMARY KEY,
    tpadesc text NOT NULL,
    receiverid text
);

CREATE TABLE insurers (
    ins_code text PRIMARY KEY,
    insurancedesc text NOT NULL,
    payerid text
);

-- OP bills (modulename 'OPC') and pharmacy bills ('PBL').
CREATE TABLE op_bills (
    moduleno serial PRIMARY KEY,
    modulename text NOT NULL,
    billno text NOT NULL,
    billdate timestamp NOT NULL,
    vsc_slno integer,
    vsd_date timestamp,
    do_code text NOT NULL REFERENCES doctors,
    pt_no text NOT NULL REFERENCES patients,
    tp_code text REFERENCES tpas,
    ins_code text REFERENCES insurers,
    policyname text,
    ins_slno integer,
    topupbill text NOT NULL DEFAULT 'N',
    topupbillinsslno integer,
    firstreviewdt timestamp,
    firstreviewuser text,
    firstreviewuscode text,
    secreviewdt timestamp,
    secreviewuser text,
    secreviewuscode text,
    audits text NOT NULL DEFAULT 'N',
    audituscode text,
    tpupfirstreviewdt timestamp,
    tpupfirstreviewuscode text,
    tpupsecreviewdt timestamp,
    tpupsecreviewuscode text,
    tpupaudits text NOT NULL DEFAULT 'N',
    tpupaudituscode text
);

CREATE TABLE ip_bills (
    moduleno serial PRIMARY KEY,
    dm_no text NOT NULL,
    ip_no text NOT NULL,
    admitdate timestamp NOT NULL,
    disdate timestamp NOT NULL,
    do_code text NOT NULL REFERENCES doctors,
    pt_no text NOT NULL REFERENCES patients,
    tp_code text REFERENCES tpas,
    ins_code text REFERENCES insurers,
    policyname text,
    ins_slno integer,
    topupbill text NOT NULL DEFAULT 'N',
    firstreviewdt timestamp,
    firstreviewuser text,
    firstreviewuscode text,
    secreviewdt timestamp,
    secreviewuser text,
    secreviewuscode text,
    audits text NOT NULL DEFAULT 'N',
    audituscode text,
    tpupfirstreviewdt timestamp,
    tpupfirstreviewuscode text,
    tpupsecreviewdt timestamp,
    tpupsecreviewuscode text,
    tpupaudits text NOT NULL DEFAULT 'N',
    tpupaudituscode text
);

-- E-claim status of a bill; the screen skips bills with status 'S'.
CREATE TABLE eclaim_status (
    module_no integer NOT NULL,
    module_name text NOT NULL,
    status text NOT NULL,
    PRIMARY KEY (module_no, module_name)
);

CREATE TABLE app_log (
    apl_id serial PRIMARY KEY,
    apc_action text,
    apc_before text,
    apc_after text,
    apc_module text,
    apc_modulefrom text,
    us_code text,
    created_us_code text,
    apc_reason text,
    apc_type text,
    apd_docdate timestamp,
    pt_no text,
    apc_docno text,
    apl_logged timestamp NOT NULL DEFAULT now()
);
