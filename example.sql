-- Example data: two doctors, an OP visit with two diagnoses and an IP admission, for
--   EMR/ElectroNeurophysiology.aspx?OPIP=OP&pt_no=P001&VisitNo=V001&DoCode=D01&Visitdate=14/12/2026
--   EMR/ElectroNeurophysiology.aspx?OPIP=IP&pt_no=P002&IPNo=IP001&DoCode=D01&Admitdate=10/12/2026&CvSlno=1&TrSlno=1
INSERT INTO DOCTOR VALUES ('D01', 'Dr. Anil Kumar'), ('D02', 'Dr. Meera Nair');
INSERT INTO OP_CONSULT VALUES (1, 'V001', 'P001', 'D01', 'Tingling in both hands');
INSERT INTO OP_DIAGNOSIS VALUES (1, 'P001', 1, 'G56.0', NULL, 'Carpal tunnel syndrome', 2),
    (1, 'P001', 0, 'E11.4', 'E11.40', 'Diabetic neuropathy', 1);
INSERT INTO IP_CONSULT VALUES (1, 'IP001', 'P002', 'D01', '2026-12-10', '1', '1', date('now', 'localtime'), 'Weakness of the left leg');
INSERT INTO IP_DIAGNOSIS VALUES (1, 'P002', 0, 'G61.0', NULL, 'Guillain-Barre syndrome', 1);
