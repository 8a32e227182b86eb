-- The page's tables; run on an empty database, and again at will.
CREATE TABLE IF NOT EXISTS fa_income_group (
    dm_grcode varchar(20) PRIMARY KEY,
    dm_grdesc varchar(200) NOT NULL
);

CREATE TABLE IF NOT EXISTS fa_account_master (
    nacc_code integer PRIMARY KEY,
    cacc_desc varchar(200) NOT NULL
);

-- Each hospital's account for each income group; a group with no row here is pending.
CREATE TABLE IF NOT EXISTS fa_hospital_income_group_map (
    hospital_code varchar(20) NOT NULL,
    dm_grcode varchar(20) NOT NULL REFERENCES fa_income_group,
    nacc_code integer NOT NULL REFERENCES fa_account_master,
    PRIMARY KEY (hospital_code, dm_grcode)
);
