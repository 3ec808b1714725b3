-- Demo data: patient P1001 and stay IP2001, with a current, a never-given, a completed and a
-- stopped schedule. The tests read these rows too.
INSERT INTO hospital_settings VALUES ('Y');

INSERT INTO patient VALUES ('P1001', 'Ms', 'Maria O''Neil', '12 Palm Street', NULL, 'Riverside', 'Eastport',
                            'F', '1985-04-20', 'maria@example.com', '0501234567', 'Irish');

INSERT INTO drug_schedule VALUES
    ('S1', 'IP2001', '2026-12-10 08:00', 'Paracetamol 500mg Tab', 'Ahmed Khan', '500mg', 'Three times a day', 1, 'TAB', 2, 6, 'N', NULL, NULL, NULL),
    ('S2', 'IP2001', '2026-12-12 09:00', 'Amoxicillin 250mg Cap', 'Lena Varga', '250mg', 'Twice a day', 1, 'CAP', 1, 2, 'N', NULL, NULL, NULL),
    ('S3', 'IP2001', '2026-12-08 07:00', 'Omeprazole 20mg Cap', 'Ahmed Khan', '20mg', 'Once a day', 1, 'CAP', 2, 2, 'N', NULL, NULL, NULL),
    ('S4', 'IP2001', '2026-12-09 10:00', 'Ceftriaxone 1g Inj', 'Lena Varga', '1g', 'Once a day', 1, 'VIAL', 2, 2, 'S', '2026-12-10 11:30', 'nurse.joy', 'Allergic rash');

INSERT INTO drug_dose VALUES
    ('S1', '2026-12-10 08:00', 'Y', 'N'),
    ('S1', '2026-12-10 14:00', 'R', 'N'),
    ('S1', '2026-12-10 20:00', 'N', 'Y'),
    ('S1', '2026-12-11 08:00', 'N', 'N'),
    ('S2', '2026-12-12 09:00', 'N', 'N'),
    ('S2', '2026-12-12 21:00', 'N', 'N'),
    ('S3', '2026-12-08 07:00', 'Y', 'N'),
    ('S3', '2026-12-09 07:00', 'Y', 'N'),
    ('S4', '2026-12-09 10:00', 'Y', 'N'),
    ('S4', '2026-12-10 10:00', 'N', 'N');
