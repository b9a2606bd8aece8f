-- The tables the canteen bill page reads, and sample rows. Loaded again at each start.
SET client_min_messages = warning;
DROP TABLE IF EXISTS canteen_bill_detail, canteen_bill, food_item, ip_admission, patient;

CREATE TABLE patient (
    ptc_ptno varchar(10) PRIMARY KEY,
    ptc_ptname varchar(100) NOT NULL,
    ptc_sex varchar(1) NOT NULL,
    ptd_dob date NOT NULL,
    hoc_code varchar(10) NOT NULL
);

CREATE TABLE ip_admission (
    ipc_ipno varchar(12) PRIMARY KEY,
    ipc_ptno varchar(10) NOT NULL REFERENCES patient,
    bdc_no varchar(10) NOT NULL,
    ipd_admdate timestamp NOT NULL,
    ipd_disdate timestamp
);

CREATE TABLE food_item (
    fic_code varchar(10) PRIMARY KEY,
    fic_desc varchar(100) NOT NULL
);

CREATE TABLE canteen_bill (
    cm_no varchar(12) PRIMARY KEY,
    ipc_ipno varchar(12) NOT NULL REFERENCES ip_admission,
    cmd_date date NOT NULL
);

CREATE TABLE canteen_bill_detail (
    cm_no varchar(12) NOT NULL REFERENCES canteen_bill,
    fic_code varchar(10) NOT NULL REFERENCES food_item,
    cdn_qty integer NOT NULL,
    cdn_rate numeric(10, 2) NOT NULL
);

-- Hospital H01: 0000000001 is admitted with bills on two dates (12 lines), 0000000002 and 0000000005 are
-- admitted with no bills, 0000000003 was discharged in the past. 0000000004 belongs to hospital H02.
INSERT INTO patient VALUES
    ('0000000001', 'Ravi Kumar', 'M', current_date - interval '34 years 2 months 5 days', 'H01'),
    ('0000000002', 'Alex Das', 'T', current_date - interval '28 years', 'H01'),
    ('0000000003', 'Meena Iyer', 'F', current_date - interval '61 years', 'H01'),
    ('0000000004', 'John Mathew', 'M', current_date - interval '45 years', 'H02'),
    ('0000000005', 'Sam Roy', '', current_date - interval '19 years', 'H01');

INSERT INTO ip_admission VALUES
    ('IP0001', '0000000001', 'B-101', current_date - 3, NULL),
    ('IP0002', '0000000002', 'B-102', current_date - 1, NULL),
    ('IP0003', '0000000003', 'B-103', current_date - 40, current_date - 30),
    ('IP0004', '0000000004', 'W-201', current_date - 2, NULL),
    ('IP0005', '0000000005', 'B-105', current_date - 1, NULL);

INSERT INTO food_item SELECT 'F' || n, 'Item ' || n FROM generate_series(1, 6) n;

INSERT INTO canteen_bill VALUES
    ('CM0001', 'IP0001', current_date - 2),
    ('CM0002', 'IP0001', current_date - 1);

INSERT INTO canteen_bill_detail SELECT b, 'F' || n, n, 10 * n + 0.50 FROM unnest(ARRAY['CM0001', 'CM0002']) b, generate_series(1, 6) n;
