-- Sample rows: the one person and the one department that EACS_74 already holds.
INSERT INTO Personnels (persid, name, surname, department, IdentityNo) VALUES ('1003', 'Mehmet', 'Kaya', 'MUHASEBE', '33333333330');
INSERT INTO Departments (department, password) VALUES ('MUHASEBE', '1111');
