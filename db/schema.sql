-- The portal's tables, only what its pages read. Portal users, patients, links and attachments are data
-- that a user or a test inserts; the one configuration row is this installation's hospital.
-- start.sh runs this file at every start: it adds only what is missing.
CREATE TABLE IF NOT EXISTS hospital (ho_code varchar(10) PRIMARY KEY);
CREATE TABLE IF NOT EXISTS multi_hospital (
    mh_code varchar(10) PRIMARY KEY,
    mh_name varchar(100) NOT NULL,
    active char(1) NOT NULL DEFAULT 'Y');
CREATE TABLE IF NOT EXISTS portal_settings (
    psc_ho_code varchar(10) PRIMARY KEY REFERENCES multi_hospital ON DELETE CASCADE,
    psc_distributed char(1) NOT NULL DEFAULT 'N');
CREATE TABLE IF NOT EXISTS portal_user (
    pun_code serial PRIMARY KEY,
    pun_ho_code varchar(10) NOT NULL REFERENCES multi_hospital ON DELETE CASCADE,
    pun_user_name varchar(50) NOT NULL,
    pun_password varchar(50) NOT NULL,
    pun_pt_no varchar(20),
    pun_display_name varchar(100),
    pun_balance numeric(12, 2) NOT NULL DEFAULT 0,
    UNIQUE (pun_ho_code, pun_user_name));
CREATE TABLE IF NOT EXISTS patient (
    pt_no varchar(20) PRIMARY KEY,
    pt_name varchar(100) NOT NULL);
CREATE TABLE IF NOT EXISTS portal_patient_link (
    ppn_pun_code integer NOT NULL REFERENCES portal_user ON DELETE CASCADE,
    ppn_pt_no varchar(20) NOT NULL REFERENCES patient ON DELETE CASCADE,
    ppn_active integer NOT NULL DEFAULT 1,
    PRIMARY KEY (ppn_pun_code, ppn_pt_no));
CREATE TABLE IF NOT EXISTS patient_attachment (
    bm_pt_no varchar(20) NOT NULL REFERENCES patient ON DELETE CASCADE,
    bm_slno integer NOT NULL,
    bm_no varchar(20) NOT NULL,
    bm_ddt date NOT NULL,
    bm_file_name varchar(200) NOT NULL,
    bm_content bytea NOT NULL,
    PRIMARY KEY (bm_pt_no, bm_slno));

INSERT INTO multi_hospital (mh_code, mh_name) VALUES ('H1', 'Main Hospital') ON CONFLICT DO NOTHING;
INSERT INTO hospital (ho_code) VALUES ('H1') ON CONFLICT DO NOTHING;
