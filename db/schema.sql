-- Diet booking schema. Idempotent: loaded on every start with
--   psql -v ON_ERROR_STOP=1 -f db/schema.sql

-- Patients and their admissions (with doctor, nursing station, room and bed).
CREATE TABLE IF NOT EXISTS patient (
    pt_no      varchar(20) PRIMARY KEY,
    pt_name    varchar(100) NOT NULL,
    pt_sex     varchar(1) NOT NULL DEFAULT 'O',          -- M, F, T, O
    pt_dob     date
);

CREATE TABLE IF NOT EXISTS doctor (
    do_code    varchar(20) PRIMARY KEY,
    do_name    varchar(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS nursing_station (
    ns_code    varchar(20) PRIMARY KEY,
    nsc_desc   varchar(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS room (
    rm_code    varchar(20) PRIMARY KEY,
    rmc_desc   varchar(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS bed (
    bed_code   varchar(20) PRIMARY KEY,
    bed_no     varchar(20) NOT NULL,
    rm_code    varchar(20) REFERENCES room,
    ns_code    varchar(20) REFERENCES nursing_station
);

CREATE TABLE IF NOT EXISTS admission (
    ip_no          varchar(20) PRIMARY KEY,
    pt_no          varchar(20) NOT NULL REFERENCES patient,
    admit_date     timestamp NOT NULL DEFAULT now(),
    admit_reason   varchar(200),
    do_code        varchar(20) REFERENCES doctor,
    bed_code       varchar(20) REFERENCES bed,
    discharge_date timestamp                              -- NULL while admitted
);

-- Dietary reference data.
CREATE TABLE IF NOT EXISTS diet_type (
    dt_code    varchar(20) PRIMARY KEY,
    dtc_desc   varchar(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS supply_time (
    cs_code    varchar(20) PRIMARY KEY,
    csc_desc   varchar(100) NOT NULL,
    csc_rank   integer NOT NULL
);

CREATE TABLE IF NOT EXISTS extra_food (
    fi_code    varchar(20) PRIMARY KEY,
    fic_desc   varchar(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS diet_group (
    dg_code    varchar(20) PRIMARY KEY,
    dgc_desc   varchar(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS daily_diet (
    ddc_code        varchar(20) PRIMARY KEY,
    ddc_description varchar(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS daily_diet_line (
    ddc_code   varchar(20) NOT NULL REFERENCES daily_diet,
    ddn_order  integer NOT NULL,
    dt_code    varchar(20) NOT NULL REFERENCES diet_type,
    cs_code    varchar(20) NOT NULL REFERENCES supply_time,
    PRIMARY KEY (ddc_code, ddn_order)
);

CREATE TABLE IF NOT EXISTS diet_settings (
    ho_code                  varchar(20) PRIMARY KEY,
    dpc_ptdietchargewithroom varchar(1) NOT NULL DEFAULT 'N',
    dpc_autodietschedule     varchar(1) NOT NULL DEFAULT 'N'
);

CREATE TABLE IF NOT EXISTS user_menu_right (
    ho_code        varchar(20) NOT NULL,
    user_code      varchar(20) NOT NULL,
    module_code    varchar(20) NOT NULL,
    menu_type      varchar(5) NOT NULL,
    cmenu_uniqueid varchar(50) NOT NULL,
    PRIMARY KEY (ho_code, user_code, module_code, menu_type, cmenu_uniqueid)
);

-- Special diet status: one row per admission.
CREATE TABLE IF NOT EXISTS special_diet_status (
    ip_no         varchar(20) PRIMARY KEY REFERENCES admission,
    sdc_npo       varchar(1) NOT NULL DEFAULT 'N',        -- N, Y (NPO), F (no food)
    sdc_restart   varchar(1) NOT NULL DEFAULT 'N',
    sdc_bystander varchar(1) NOT NULL DEFAULT 'N',        -- bystander diet goes on under NPO
    do_code       varchar(20),
    ou_code       varchar(20),
    sdc_eddate    timestamp NOT NULL DEFAULT now()
);

-- Diet bookings: a header, its lines (G diet group, D diet, E extra food) and one detail row
-- per booked day and line. Detail rows exist only for lines and bookings that are not cancelled.
CREATE TABLE IF NOT EXISTS diet_booking (
    db_slno          serial PRIMARY KEY,
    ip_no            varchar(20) NOT NULL REFERENCES admission,
    ho_code          varchar(20),
    ou_code          varchar(20),
    bed_code         varchar(20),
    db_fromdate      date NOT NULL,
    db_todate        date NOT NULL,
    dbc_diettype     varchar(1) NOT NULL DEFAULT 'V',     -- V, N
    dbc_remarks      varchar(500),
    dbc_disposable   varchar(1) NOT NULL DEFAULT 'N',
    dbc_totalcalorie varchar(20),
    dbc_dietchanged  varchar(1) NOT NULL DEFAULT 'N',
    dbc_approved     varchar(1) NOT NULL DEFAULT 'N',
    dbc_cancel       varchar(1) NOT NULL DEFAULT 'N',
    req_id           varchar(20),
    us_code          varchar(20),
    us_eddate        timestamp NOT NULL DEFAULT now(),
    ns_uscode        varchar(20),
    ns_eddate        timestamp
);

CREATE TABLE IF NOT EXISTS diet_booking_line (
    db_slno        integer NOT NULL REFERENCES diet_booking,
    dbn_order      integer NOT NULL,
    dbc_linetype   varchar(1) NOT NULL,                   -- G, D, E
    dbc_type       varchar(20) NOT NULL,                  -- person type
    dg_code        varchar(20) REFERENCES diet_group,
    dt_code        varchar(20) REFERENCES diet_type,
    fi_code        varchar(20) REFERENCES extra_food,
    cs_code        varchar(20) REFERENCES supply_time,
    dbn_qty        numeric,
    dbc_chargeable varchar(1) NOT NULL DEFAULT 'N',
    dbc_remarks    varchar(200),
    dbc_cancel     varchar(1) NOT NULL DEFAULT 'N',       -- C when cancelled
    dbc_billed     varchar(1) NOT NULL DEFAULT 'N',
    PRIMARY KEY (db_slno, dbn_order)
);

CREATE TABLE IF NOT EXISTS diet_booking_detail (
    db_slno    integer NOT NULL,
    dbn_order  integer NOT NULL,
    dbd_date   date NOT NULL,
    dbc_stop   varchar(1) NOT NULL DEFAULT 'N',
    stop_user  varchar(20),
    stop_reqid varchar(20),
    PRIMARY KEY (db_slno, dbn_order, dbd_date),
    FOREIGN KEY (db_slno, dbn_order) REFERENCES diet_booking_line
);

CREATE INDEX IF NOT EXISTS diet_booking_ip_no ON diet_booking (ip_no);
CREATE INDEX IF NOT EXISTS diet_booking_detail_date ON diet_booking_detail (dbd_date);

-- Reference rows.
INSERT INTO doctor VALUES ('D001', 'General Physician') ON CONFLICT DO NOTHING;
INSERT INTO nursing_station VALUES ('NS1', 'Ward 1') ON CONFLICT DO NOTHING;
INSERT INTO room VALUES ('R101', 'Room 101') ON CONFLICT DO NOTHING;
INSERT INTO bed VALUES ('B101A', '101-A', 'R101', 'NS1') ON CONFLICT DO NOTHING;

INSERT INTO diet_type VALUES
    ('NORMAL', 'Normal Diet'), ('SOFT', 'Soft Diet'), ('LIQUID', 'Liquid Diet'),
    ('DIAB', 'Diabetic Diet') ON CONFLICT DO NOTHING;
INSERT INTO supply_time VALUES
    ('E', 'Early Morning', 1), ('B', 'Breakfast', 2), ('M', 'Mid Morning', 3), ('L', 'Lunch', 4),
    ('T', 'Tea', 5), ('D', 'Dinner', 6) ON CONFLICT DO NOTHING;
INSERT INTO extra_food VALUES
    ('MILK', 'Milk'), ('JUICE', 'Fruit Juice'), ('EGG', 'Boiled Egg') ON CONFLICT DO NOTHING;
INSERT INTO diet_group VALUES
    ('GEN', 'General'), ('RENAL', 'Renal'), ('CARD', 'Cardiac') ON CONFLICT DO NOTHING;
INSERT INTO daily_diet VALUES ('DAY1', 'Standard Day') ON CONFLICT DO NOTHING;
INSERT INTO daily_diet_line VALUES
    ('DAY1', 1, 'NORMAL', 'B'), ('DAY1', 2, 'NORMAL', 'L'), ('DAY1', 3, 'SOFT', 'D')
    ON CONFLICT DO NOTHING;
INSERT INTO diet_settings VALUES ('HO1', 'Y', 'N') ON CONFLICT DO NOTHING;
INSERT INTO user_menu_right VALUES ('HO1', 'U001', 'NS', 'S', 'BLOCKDIETENTRY') ON CONFLICT DO NOTHING;
