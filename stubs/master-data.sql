-- Stand-in master data: the hospital system's own hospital, clinic, user, doctor and TV room
-- records are not part of this program. site.sh loads this into a new database.
INSERT INTO HOSPITAL VALUES ('MH01', 'City General Hospital', 1);
INSERT INTO CLINIC VALUES ('CL01', 'General Medicine'), ('CL02', 'Paediatrics'), ('CL03', 'Orthopaedics');
INSERT INTO USER_CLINIC VALUES ('ADMIN', 'CL01'), ('ADMIN', 'CL02'), ('NURSE', 'CL03');
INSERT INTO DOCTOR VALUES
    ('DR001', 'Dr Anil Kumar', 'CL01'), ('DR002', 'Dr Mary O''Neil', 'CL01'), ('DR003', 'Dr Sara Thomas', 'CL01'),
    ('DR004', 'Dr John Smith', 'CL02'), ('DR005', 'Dr Priya Nair', 'CL02'),
    ('DR006', 'Dr Fatima Noor', 'CL03');
INSERT INTO TV_ROOM VALUES
    (1, 'Room 101', 'DRC', 'CL01'), (2, 'Room 102', 'DRC', 'CL01'), (3, 'X-Ray Room 1', 'RAD', 'CL01'),
    (4, 'Room 201', 'DRC', 'CL02'), (5, 'X-Ray Room 2', 'RAD', 'CL02'),
    (6, 'Room 301', 'DRC', 'CL03'), (7, 'X-Ray Room 3', 'RAD', 'CL03');
