-- Sample data for trying the program on the SQL Server stand-in (stubs/SqlServerStandIn):
-- generation 2025, level 1, cycle 2025-2026 period AGO-DIC (active and first in order).

INSERT INTO Carreras VALUES ('001', 'LICENCIATURA EN ENFERMERÍA', 'L'), ('002', 'TÉCNICO EN ENFERMERÍA', 'T'), ('003', 'MAESTRÍA EN ENFERMERÍA', 'M');
INSERT INTO PlanesEstudios VALUES ('001', 2019, 1), ('002', 2019, 1), ('003', 2015, 1);
INSERT INTO CiclosEscolares VALUES
    ('2022-2023', 'AGO-DIC'), ('2022-2023', 'ENE-JUN'),
    ('2023-2024', 'AGO-DIC'), ('2023-2024', 'ENE-JUN'),
    ('2024-2025', 'AGO-DIC'), ('2024-2025', 'ENE-JUN'),
    ('2025-2026', 'AGO-DIC'), ('2025-2026', 'ENE-JUN'), ('2025-2026', 'VERANO');
INSERT INTO DetallesPeriodos VALUES ('AGO-DIC', 1, 1), ('ENE-JUN', 2, 1), ('VERANO', 3, 0);

INSERT INTO Alumnos VALUES
    ('250001', 'ANA LÓPEZ PÉREZ'), ('250002', 'BRUNO GARCÍA RUIZ'), ('250003', 'CARLA MÉNDEZ SOTO'),
    ('250004', 'DIEGO NÚÑEZ LARA'), ('250005', 'ELENA ORTIZ VEGA'), ('250006', 'FERNANDO RÍOS CRUZ'),
    ('250007', 'GABRIELA SALAS MORA'), ('250008', 'HÉCTOR TORRES LUNA'), ('250009', 'IRENE VARGAS DÍAZ'),
    ('250010', 'JORGE ZAVALA REYES'), ('250011', 'KARLA ACOSTA PEÑA');
INSERT INTO AlumnosCarreras VALUES
    ('250001', '001', 2019, 2025, 1, 1, 'L', 0), ('250002', '001', 2019, 2025, 1, 1, 'L', 0),
    ('250003', '001', 2019, 2025, 1, 1, 'L', 0), ('250004', '001', 2019, 2025, 1, 8, 'L', 0),
    ('250005', '001', 2019, 2025, 1, 1, 'L', 0), ('250006', '001', 2019, 2025, 1, 2, 'L', 0),
    ('250007', '002', 2019, 2025, 1, 1, 'T', 0), ('250008', '002', 2019, 2025, 1, 1, 'T', 0),
    ('250009', '002', 2019, 2025, 1, 1, 'T', 0), ('250010', '002', 2019, 2025, 1, 3, 'T', 0),
    ('250011', '001', 2019, 2025, 12, 1, 'L', 0);
INSERT INTO AlumnosDatosFacultad VALUES
    ('250001', '001', 2019, 2025, 0), ('250002', '001', 2019, 2025, 0), ('250003', '001', 2019, 2025, 0),
    ('250004', '001', 2019, 2025, 0), ('250005', '001', 2019, 2025, 0), ('250006', '001', 2019, 2025, 0),
    ('250007', '002', 2019, 2025, 0), ('250008', '002', 2019, 2025, 0), ('250009', '002', 2019, 2025, 0),
    ('250010', '002', 2019, 2025, 0), ('250011', '001', 2019, 2025, 1);

INSERT INTO AlumnosPaqueteCarrera (clave_carrera, clave_paquete, Total_Alumnos, nivel) VALUES
    ('001', 1, 3, 1), ('001', 2, 3, 1), ('002', 1, 4, 1);

INSERT INTO Materias VALUES
    ('001', 101, 'ANATOMÍA', 0), ('001', 102, 'LABORATORIO DE ANATOMÍA I', 0), ('001', 103, 'LABORATORIO DE ANATOMÍA II', 0),
    ('001', 104, 'BIOQUÍMICA', 0), ('002', 201, 'FUNDAMENTOS DE ENFERMERÍA', 0), ('000', 900, 'INGLÉS I', 1);
INSERT INTO MateriasDetalleLaboratorio VALUES ('001', 101, 102), ('001', 101, 103);
INSERT INTO Grupos VALUES
    ('2025-2026', 'AGO-DIC', '001', 101, 1, 10, 0), ('2025-2026', 'AGO-DIC', '001', 101, 2, 10, 0),
    ('2025-2026', 'AGO-DIC', '001', 102, 1, 5, 0), ('2025-2026', 'AGO-DIC', '001', 102, 2, 5, 0),
    ('2025-2026', 'AGO-DIC', '001', 103, 1, 5, 0), ('2025-2026', 'AGO-DIC', '001', 103, 2, 5, 0),
    ('2025-2026', 'AGO-DIC', '001', 104, 1, 10, 0), ('2025-2026', 'AGO-DIC', '002', 201, 1, 10, 0),
    ('2025-2026', 'AGO-DIC', '000', 900, 1, 20, 0), ('2025-2026', 'AGO-DIC', '000', 900, 2, 20, 0);
INSERT INTO PaquetesGrupos VALUES
    ('2025-2026', 'AGO-DIC', '001', 1, 1, '001', 101, 1), ('2025-2026', 'AGO-DIC', '001', 1, 1, '001', 102, 1),
    ('2025-2026', 'AGO-DIC', '001', 1, 1, '001', 102, 2), ('2025-2026', 'AGO-DIC', '001', 1, 1, '001', 103, 1),
    ('2025-2026', 'AGO-DIC', '001', 1, 1, '001', 103, 2), ('2025-2026', 'AGO-DIC', '001', 1, 1, '001', 104, 1),
    ('2025-2026', 'AGO-DIC', '001', 1, 1, '000', 900, 1),
    ('2025-2026', 'AGO-DIC', '001', 1, 2, '001', 101, 2), ('2025-2026', 'AGO-DIC', '001', 1, 2, '001', 102, 1),
    ('2025-2026', 'AGO-DIC', '001', 1, 2, '001', 102, 2), ('2025-2026', 'AGO-DIC', '001', 1, 2, '001', 103, 1),
    ('2025-2026', 'AGO-DIC', '001', 1, 2, '001', 103, 2), ('2025-2026', 'AGO-DIC', '001', 1, 2, '001', 104, 1),
    ('2025-2026', 'AGO-DIC', '001', 1, 2, '000', 900, 2),
    ('2025-2026', 'AGO-DIC', '002', 1, 1, '002', 201, 1), ('2025-2026', 'AGO-DIC', '002', 1, 1, '000', 900, 1);
