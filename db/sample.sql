-- Sample rows, dated from the day they are loaded.
INSERT INTO SALUTATIONMAST VALUES ('1', 'Mr'), ('2', 'Mrs');
INSERT INTO PATIENTMAST VALUES ('PT000012', '1', 'JOHN MATHEW'), ('PT000034', '2', 'MARY JOSEPH'),
    ('PT000056', '1', 'RAVI KUMAR'), ('PT000078', '2', 'ANNA THOMAS');
INSERT INTO USERMAST VALUES ('U1', 'DR. SMITH'), ('U2', 'NURSE LATHA');
INSERT INTO DEATHREGMAST VALUES
    (1, 'DR0001', 'PT000012', 'I', 'IP000101', NULL, current_date - 366 + time '22:15', current_date - 365 + time '09:30', 'MD', 'U1'),
    (2, 'DR0002', 'PT000012', 'O', NULL, 5501, current_date - 401 + time '14:05:09', current_date - 400 + time '10:00', 'CA', 'U2'),
    (3, 'DR0003', 'PT000034', 'I', 'IP000102', NULL, current_date - 10 + time '03:20', current_date - 10 + time '11:45', 'MRDICD', 'U1'),
    (4, 'DR0004', 'PT000056', 'I', 'IP000103', NULL, current_date + time '00:10', current_date + time '00:40', 'MD', 'U2'),
    (5, 'DR0005', 'PT000078', 'O', NULL, 5502, current_date - 366 + time '18:00', current_date - 366 + time '23:59', 'CA', 'U1'),
    (6, 'DR0006', 'PT000078', 'I', 'IP000104', NULL, current_date - 100 + time '16:30', current_date - 100 + time '17:00', 'CA', 'U2');
