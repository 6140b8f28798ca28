-- The tables of the TV rooms page, and one sample hospital (H01) with its user (ADMIN). Safe to run again.
SET client_min_messages = warning;
CREATE TABLE IF NOT EXISTS hospitals (
    mh_code varchar(10) PRIMARY KEY,
    mhc_desc varchar(100) NOT NULL,
    central boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS user_groups (
    user_code varchar(20) NOT NULL,
    mh_code varchar(10) NOT NULL REFERENCES hospitals,
    PRIMARY KEY (user_code, mh_code)
);

CREATE TABLE IF NOT EXISTS tv_rooms (
    trn_slno integer GENERATED ALWAYS AS IDENTITY PRIMARY KEY,
    mh_code varchar(10) NOT NULL,
    trc_type varchar(3) NOT NULL,
    trc_displayname varchar(30) NOT NULL,
    trc_desc varchar(250) NOT NULL DEFAULT '',
    trc_status char(1) NOT NULL DEFAULT 'Y',
    user_code varchar(20),
    trd_edit_date timestamp
);

INSERT INTO hospitals VALUES ('H01', 'Main Hospital', true) ON CONFLICT DO NOTHING;
INSERT INTO user_groups VALUES ('ADMIN', 'H01') ON CONFLICT DO NOTHING;
