-- Esquema de la base de datos del programa: tablas que usan ConsultasSQL y los procedimientos
-- almacenados Regresa_DatosAlumnosxGeneracion2, RetornaInformacionPaqueteCarrera y
-- Regresa_Grupos_Inscribir_Curso_Basico3. Lotes separados por GO.

CREATE TABLE Carreras (
    clave_carrera VARCHAR(3) NOT NULL PRIMARY KEY,
    nombre VARCHAR(100) NOT NULL,
    clave_grado CHAR(1) NOT NULL
);

CREATE TABLE PlanesEstudios (
    clave_carrera VARCHAR(3) NOT NULL,
    clave_plan_estudios SMALLINT NOT NULL,
    plan_vigente BIT NOT NULL
);

CREATE TABLE CiclosEscolares (
    clave_ciclo_escolar VARCHAR(9) NOT NULL,
    periodo VARCHAR(10) NOT NULL
);

CREATE TABLE DetallesPeriodos (
    periodo VARCHAR(10) NOT NULL PRIMARY KEY,
    orden SMALLINT NOT NULL,
    activo BIT NOT NULL
);

CREATE TABLE Alumnos (
    clave_unica VARCHAR(10) NOT NULL PRIMARY KEY,
    nombre VARCHAR(150) NOT NULL
);

CREATE TABLE AlumnosCarreras (
    clave_unica VARCHAR(10) NOT NULL,
    clave_carrera VARCHAR(3) NOT NULL,
    clave_plan_estudios SMALLINT NOT NULL,
    generacion SMALLINT NOT NULL,
    clave_estatus SMALLINT NOT NULL,
    tipo_ingreso SMALLINT NOT NULL,
    clave_grado CHAR(1) NOT NULL,
    no_paquete SMALLINT NOT NULL DEFAULT 0
);

CREATE TABLE AlumnosDatosFacultad (
    clave_unica VARCHAR(10) NOT NULL,
    clave_carrera VARCHAR(3) NOT NULL,
    clave_plan_estudios SMALLINT NOT NULL,
    generacion SMALLINT NOT NULL,
    semestre_actual SMALLINT NOT NULL
);

-- Columnas en el orden de FGeneraPaquetes.GenerarTablaGuardado (SqlBulkCopy las toma por posición)
CREATE TABLE AlumnosPaqueteCarrera (
    id INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    clave_carrera VARCHAR(3) NOT NULL,
    clave_paquete SMALLINT NOT NULL,
    Total_Alumnos SMALLINT NOT NULL,
    nivel SMALLINT NOT NULL
);

CREATE TABLE Materias (
    clave_carrera_materia VARCHAR(3) NOT NULL,
    clave_materia SMALLINT NOT NULL,
    nombre VARCHAR(100) NOT NULL,
    materia_comun BIT NOT NULL
);

CREATE TABLE MateriasDetalleLaboratorio (
    clave_carrera VARCHAR(3) NOT NULL,
    clave_materia SMALLINT NOT NULL,
    clave_laboratorio SMALLINT NOT NULL
);

CREATE TABLE Grupos (
    clave_ciclo_escolar VARCHAR(9) NOT NULL,
    periodo VARCHAR(10) NOT NULL,
    clave_carrera_materia VARCHAR(3) NOT NULL,
    clave_materia SMALLINT NOT NULL,
    clave_grupo SMALLINT NOT NULL,
    capacidad SMALLINT NOT NULL,
    inscritos SMALLINT NOT NULL
);

-- Grupos que se ofrecen a cada paquete de una carrera y nivel en el ciclo y periodo
CREATE TABLE PaquetesGrupos (
    clave_ciclo_escolar VARCHAR(9) NOT NULL,
    periodo VARCHAR(10) NOT NULL,
    clave_carrera VARCHAR(3) NOT NULL,
    nivel SMALLINT NOT NULL,
    clave_paquete SMALLINT NOT NULL,
    clave_carrera_materia VARCHAR(3) NOT NULL,
    clave_materia SMALLINT NOT NULL,
    clave_grupo SMALLINT NOT NULL
);

CREATE TABLE AlumnosxPaquetes (
    clave_unica VARCHAR(10) NOT NULL,
    clave_materia SMALLINT NOT NULL,
    no_paquete SMALLINT NOT NULL,
    clave_grupo VARCHAR(3) NOT NULL,
    clave_ciclo_escolar VARCHAR(9) NOT NULL,
    periodo VARCHAR(10) NOT NULL,
    clave_carrera VARCHAR(3) NOT NULL,
    clave_plan_estudios SMALLINT NOT NULL,
    clave_carrera_materia VARCHAR(3) NOT NULL
);

-- Columnas en el orden del resultado de Regresa_Grupos_Inscribir_Curso_Basico3 (CopiarDTSQL)
CREATE TABLE AlumnosInscripciones (
    clave_unica VARCHAR(10) NOT NULL,
    cve_carrera VARCHAR(3) NOT NULL,
    cve_plan_estudios SMALLINT NOT NULL,
    generacion SMALLINT NOT NULL,
    clave_ciclo_escolar VARCHAR(9) NOT NULL,
    periodo VARCHAR(10) NOT NULL,
    clave_carrera_materia VARCHAR(3) NOT NULL,
    clave_materia SMALLINT NOT NULL,
    clave_grupo VARCHAR(3) NOT NULL,
    inscribio VARCHAR(20) NOT NULL
);
GO

-- Resultado 0: alumnos de la generación en el nivel; 1: paquetes del nivel; 2: grupos de cada paquete.
-- El nivel es el semestre siguiente para los estatus 1, 11, 16, 7 y 18, y el actual para el 12.
CREATE PROCEDURE Regresa_DatosAlumnosxGeneracion2
    @generacion SMALLINT,
    @nivel SMALLINT,
    @ciclo VARCHAR(9),
    @periodo VARCHAR(10),
    @cambioInterno BIT,
    @cambioJALVIVIO BIT,
    @carrera VARCHAR(3) = NULL
AS
BEGIN
    SELECT AC.clave_unica, A.nombre, AC.clave_carrera, C.nombre AS nombre_carrera, AC.clave_plan_estudios, AC.no_paquete
    FROM AlumnosCarreras AC
        INNER JOIN AlumnosDatosFacultad ADF ON ADF.clave_unica = AC.clave_unica
                                            AND ADF.clave_carrera = AC.clave_carrera
                                            AND ADF.clave_plan_estudios = AC.clave_plan_estudios
                                            AND ADF.generacion = AC.generacion
        INNER JOIN Alumnos A ON A.clave_unica = AC.clave_unica
        INNER JOIN Carreras C ON C.clave_carrera = AC.clave_carrera
    WHERE AC.generacion = @generacion
        AND AC.clave_estatus IN (1, 11, 16, 7, 18, 12)
        AND CASE WHEN AC.clave_estatus IN (1, 11, 16, 7, 18) THEN ADF.semestre_actual + 1 ELSE ADF.semestre_actual END = @nivel
        AND (AC.tipo_ingreso IN (1, 8) OR (@cambioInterno = 1 AND AC.tipo_ingreso = 2) OR (@cambioJALVIVIO = 1 AND AC.tipo_ingreso = 3))
        AND AC.clave_grado IN ('L', 'T')
        AND (@carrera IS NULL OR AC.clave_carrera = @carrera);

    SELECT APC.clave_carrera, C.nombre AS nombre_carrera, APC.clave_paquete, APC.Total_Alumnos
    FROM AlumnosPaqueteCarrera APC
        INNER JOIN Carreras C ON C.clave_carrera = APC.clave_carrera
    WHERE APC.nivel = @nivel
        AND (@carrera IS NULL OR APC.clave_carrera = @carrera);

    SELECT PG.clave_carrera, PG.clave_paquete, PG.clave_materia, M.nombre AS nombre_materia, PG.clave_carrera_materia,
           M.materia_comun, PG.clave_grupo, G.capacidad, G.inscritos
    FROM PaquetesGrupos PG
        INNER JOIN Materias M ON M.clave_carrera_materia = PG.clave_carrera_materia
                              AND M.clave_materia = PG.clave_materia
        INNER JOIN Grupos G ON G.clave_ciclo_escolar = PG.clave_ciclo_escolar
                            AND G.periodo = PG.periodo
                            AND G.clave_carrera_materia = PG.clave_carrera_materia
                            AND G.clave_materia = PG.clave_materia
                            AND G.clave_grupo = PG.clave_grupo
    WHERE PG.clave_ciclo_escolar = @ciclo
        AND PG.periodo = @periodo
        AND PG.nivel = @nivel
        AND (@carrera IS NULL OR PG.clave_carrera = @carrera);
END
GO

-- Resultado 0: paquetes guardados de la carrera y nivel; 1: total de alumnos de la carrera en ese nivel.
CREATE PROCEDURE RetornaInformacionPaqueteCarrera
    @carrera VARCHAR(3),
    @nivel SMALLINT
AS
BEGIN
    SELECT APC.clave_carrera, C.nombre AS nombre_carrera, APC.clave_paquete, APC.Total_Alumnos AS total_Alumnos
    FROM AlumnosPaqueteCarrera APC
        INNER JOIN Carreras C ON C.clave_carrera = APC.clave_carrera
    WHERE APC.clave_carrera = @carrera
        AND APC.nivel = @nivel;

    SELECT COUNT(*) AS total_alumnos
    FROM AlumnosCarreras AC
        INNER JOIN AlumnosDatosFacultad ADF ON ADF.clave_unica = AC.clave_unica
                                            AND ADF.clave_carrera = AC.clave_carrera
                                            AND ADF.clave_plan_estudios = AC.clave_plan_estudios
                                            AND ADF.generacion = AC.generacion
    WHERE AC.clave_carrera = @carrera
        AND AC.clave_estatus IN (1, 11, 16, 7, 18, 12)
        AND CASE WHEN AC.clave_estatus IN (1, 11, 16, 7, 18) THEN ADF.semestre_actual + 1 ELSE ADF.semestre_actual END = @nivel
        AND AC.clave_grado IN ('L', 'T');
END
GO

-- Filas para AlumnosInscripciones, en el orden de sus columnas, a partir de AlumnosxPaquetes del ciclo
-- y periodo; una sola fila con -1 cuando no hay grupos configurados en ese ciclo y periodo.
CREATE PROCEDURE Regresa_Grupos_Inscribir_Curso_Basico3
    @carrera VARCHAR(3) = NULL,
    @generacion SMALLINT,
    @nivel SMALLINT,
    @ciclo VARCHAR(9),
    @periodo VARCHAR(10),
    @inscribio VARCHAR(20),
    @cambioInterno BIT,
    @cambioJALVIVIO BIT
AS
BEGIN
    SELECT AXP.clave_unica, AXP.clave_carrera AS cve_carrera, AXP.clave_plan_estudios AS cve_plan_estudios, AC.generacion,
           AXP.clave_ciclo_escolar, AXP.periodo, AXP.clave_carrera_materia, AXP.clave_materia, AXP.clave_grupo, @inscribio AS inscribio
    FROM AlumnosxPaquetes AXP
        INNER JOIN AlumnosCarreras AC ON AC.clave_unica = AXP.clave_unica
                                      AND AC.clave_carrera = AXP.clave_carrera
                                      AND AC.clave_plan_estudios = AXP.clave_plan_estudios
        INNER JOIN AlumnosDatosFacultad ADF ON ADF.clave_unica = AC.clave_unica
                                            AND ADF.clave_carrera = AC.clave_carrera
                                            AND ADF.clave_plan_estudios = AC.clave_plan_estudios
                                            AND ADF.generacion = AC.generacion
    WHERE AXP.clave_ciclo_escolar = @ciclo
        AND AXP.periodo = @periodo
        AND AC.generacion = @generacion
        AND AC.clave_estatus IN (1, 11, 16, 7, 18, 12)
        AND CASE WHEN AC.clave_estatus IN (1, 11, 16, 7, 18) THEN ADF.semestre_actual + 1 ELSE ADF.semestre_actual END = @nivel
        AND (AC.tipo_ingreso IN (1, 8) OR (@cambioInterno = 1 AND AC.tipo_ingreso = 2) OR (@cambioJALVIVIO = 1 AND AC.tipo_ingreso = 3))
        AND AC.clave_grado IN ('L', 'T')
        AND (@carrera IS NULL OR AXP.clave_carrera = @carrera)
        AND EXISTS (SELECT 1 FROM Grupos WHERE clave_ciclo_escolar = @ciclo AND periodo = @periodo)
    UNION ALL
    SELECT '-1', NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL
    WHERE NOT EXISTS (SELECT 1 FROM Grupos WHERE clave_ciclo_escolar = @ciclo AND periodo = @periodo);
END
GO
