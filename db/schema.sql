-- Doctors Leave schema and sample data. Run again to reset: the leaves are dated from today.
DROP TABLE IF EXISTS DOCTOR_LEAVE, DOCTOR, DEPARTMENT;

CREATE TABLE DEPARTMENT (
    DP_CODE VARCHAR(10) PRIMARY KEY,
    DP_NAME VARCHAR(100) NOT NULL
);

CREATE TABLE DOCTOR (
    DO_CODE VARCHAR(10) PRIMARY KEY,
    DO_NAME VARCHAR(100) NOT NULL,
    DO_SPECIALITY VARCHAR(100),
    DP_CODE VARCHAR(10) NOT NULL REFERENCES DEPARTMENT
);

-- One row a leave: DO_DATE is its first day, DO_TODATE its last.
CREATE TABLE DOCTOR_LEAVE (
    DO_CODE VARCHAR(10) NOT NULL REFERENCES DOCTOR,
    DO_DATE DATE NOT NULL,
    DO_TODATE DATE NOT NULL,
    DO_SESSION VARCHAR(50),
    DO_REMARKS VARCHAR(500)
);

-- The page's criteria use trunc on a date to drop its time part, which a date does not have here.
CREATE OR REPLACE FUNCTION trunc(d date) RETURNS date AS 'SELECT d' LANGUAGE sql IMMUTABLE;

INSERT INTO DEPARTMENT VALUES
    ('CARD', 'Cardiology'),
    ('ORTH', 'Orthopaedics'),
    ('PAED', 'Paediatrics');

INSERT INTO DOCTOR VALUES
    ('D001', 'Dr. Anita Rao', 'Interventional Cardiology', 'CARD'),
    ('D002', 'Dr. Vikram Menon', 'Joint Replacement', 'ORTH'),
    ('D003', 'Dr. Sara Thomas', 'Neonatology', 'PAED'),
    ('D004', 'Dr. John Mathew', 'Electrophysiology', 'CARD'),
    ('D005', 'Dr. Meera Nair', 'General Paediatrics', 'PAED');

INSERT INTO DOCTOR_LEAVE VALUES
    ('D001', CURRENT_DATE - 30, CURRENT_DATE - 28, 'Morning', 'Conference'),
    ('D001', CURRENT_DATE - 8, CURRENT_DATE - 8, 'Full Day', 'Personal'),
    ('D001', CURRENT_DATE - 7, CURRENT_DATE - 6, 'Full Day', 'Family function'),
    ('D001', CURRENT_DATE + 15, CURRENT_DATE + 16, 'Evening', 'Workshop'),
    ('D001', CURRENT_DATE + 16, CURRENT_DATE + 16, 'Morning', 'Personal'),
    ('D002', CURRENT_DATE - 2, CURRENT_DATE, 'Full Day', 'Medical leave'),
    ('D002', CURRENT_DATE + 3, CURRENT_DATE + 3, 'Morning', 'Surgery camp'),
    ('D003', CURRENT_DATE, CURRENT_DATE + 1, 'Evening', 'Training'),
    ('D003', CURRENT_DATE + 5, CURRENT_DATE + 9, 'Full Day', 'Annual leave'),
    ('D004', CURRENT_DATE - 1, CURRENT_DATE - 1, 'Morning', 'Personal'),
    ('D004', CURRENT_DATE + 10, CURRENT_DATE + 12, 'Full Day', 'Conference abroad'),
    ('D005', CURRENT_DATE + 20, CURRENT_DATE + 21, 'Morning', 'Personal');
