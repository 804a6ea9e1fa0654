-- The store's local database (the Access file of the Jet connection), in SQLite's SQL, with the
-- tables and columns the program uses. Dates are DATETIME so that they read back as dates; the
-- times the code reads as "HH:mm" text are TEXT.
CREATE TABLE AS_Empleados (
    AS_Id INTEGER, AS_Nombre TEXT, AS_Paterno TEXT, AS_Materno TEXT, AS_CveEmp TEXT,
    AS_TipoEmpleado INTEGER,
    AS_Huella1 TEXT, AS_Huella2 TEXT, AS_Huella3 TEXT, AS_Huella4 TEXT, AS_Huella5 TEXT,
    AS_Huella6 TEXT, AS_Huella7 TEXT, AS_Huella8 TEXT, AS_Huella9 TEXT, AS_Huella10 TEXT,
    AS_Status INTEGER, AS_Empresa INTEGER, AS_Curp TEXT);

CREATE TABLE AS_HorariosTrab (ATH_IdEmpleado INTEGER, ATH_NDia INTEGER, ATH_Horario TEXT);

CREATE TABLE AS_Registros (
    ASR_Id INTEGER PRIMARY KEY AUTOINCREMENT, ASR_IdEmp INTEGER, ASR_Fecha DATETIME,
    ASR_Entr DATETIME, ASR_SComer DATETIME, ASR_RComer DATETIME, ASR_SComer1 DATETIME,
    ASR_RComer1 DATETIME, ASR_SPermiso DATETIME, ASR_RPermiso DATETIME, ASR_Salida DATETIME,
    ASR_HorasTrabajar TEXT, ASR_DiaActual INTEGER, ASR_Subir INTEGER, ASR_HoraEntrada TEXT,
    ASR_Retardo INTEGER);

-- The scheduled entry time of each employee and day, for the late mark.
CREATE TABLE AS_RegistroAccesos (ASRA_IdEmpleado INTEGER, ASRA_Fecha DATETIME, ASRA_HoraEntrada TEXT);

CREATE TABLE AS_TipoEmpleado (
    TE_Id INTEGER PRIMARY KEY, TE_Descripcion TEXT, TE_Status INTEGER, TE_Come INTEGER,
    TE_TiempoComida TEXT, TE_HorasXTrabajar TEXT);

CREATE TABLE NS_TipoPago (TP_Id INTEGER PRIMARY KEY, TP_Descripcion TEXT, TP_Status INTEGER);

CREATE TABLE NS_TipoIncapacidades (
    DTI_Id INTEGER PRIMARY KEY, DTI_Descripcion TEXT, DTI_DiasInc INTEGER,
    DTI_HorasIncapDiario INTEGER, DTI_Status INTEGER);

CREATE TABLE NS_Incapacidades (
    NSI_IdEmpleado INTEGER, NSI_TipoIncapacidad INTEGER, NSI_FechaInicial DATETIME,
    NSI_FechaFinal DATETIME, NSI_FechaReg DATETIME, NSI_Status INTEGER);

-- The same employee types as the central NS_TipoEmpleados.
INSERT INTO AS_TipoEmpleado VALUES (1, 'CON COMIDA', 1, 1, '01:00', '08:30');
INSERT INTO AS_TipoEmpleado VALUES (2, 'SIN COMIDA', 1, 0, '00:00', '08:00');
INSERT INTO AS_TipoEmpleado VALUES (3, 'DOS COMIDAS', 1, 2, '01:00', '09:00');

INSERT INTO NS_TipoPago VALUES (1, 'SEMANAL', 1);
INSERT INTO NS_TipoPago VALUES (2, 'QUINCENAL', 1);

INSERT INTO NS_TipoIncapacidades VALUES (1, 'ENFERMEDAD GENERAL', 3, 8, 1);
INSERT INTO NS_TipoIncapacidades VALUES (2, 'RIESGO DE TRABAJO', 7, 8, 1);
INSERT INTO NS_TipoIncapacidades VALUES (3, 'MATERNIDAD', 84, 8, 1);
