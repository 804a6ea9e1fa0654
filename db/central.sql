-- The company's central database NominasSis for MariaDB, with the tables, columns and stored
-- procedures the program uses, and the user its connection strings name. Loading it again keeps
-- the data that is there.
CREATE DATABASE IF NOT EXISTS NominasSis;
USE NominasSis;

CREATE TABLE IF NOT EXISTS NS_Empleados (
    DQId_Empleado INT AUTO_INCREMENT PRIMARY KEY, DQId_Empresa INT, DQNombre VARCHAR(60),
    DQAPaterno VARCHAR(60), DQAMaterno VARCHAR(60), DQClaveEmp VARCHAR(20), DQTipo_Empleado INT,
    DQId_TipoPago INT, DQCurp VARCHAR(18), DQImagen LONGBLOB, DQStatus INT);

CREATE TABLE IF NOT EXISTS NS_Huellas (
    NSH_IdEmpleado INT, NSH_Huella1 LONGTEXT, NSH_Huella2 LONGTEXT, NSH_Huella3 LONGTEXT,
    NSH_Huella4 LONGTEXT, NSH_Huella5 LONGTEXT, NSH_Huella6 LONGTEXT, NSH_Huella7 LONGTEXT,
    NSH_Huella8 LONGTEXT, NSH_Huella9 LONGTEXT, NSH_Huella10 LONGTEXT);

CREATE TABLE IF NOT EXISTS NS_TipoEmpleados (
    TE_Id INT PRIMARY KEY, TE_Descripcion VARCHAR(60), TE_Come INT, TE_TiempoComida VARCHAR(5),
    TE_HorasXTrabajar VARCHAR(5));

CREATE TABLE IF NOT EXISTS NS_HorariosTrab (NSH_IdTrab INT, NSH_IdDia INT, NSH_Horario TIME);

CREATE TABLE IF NOT EXISTS NS_Registros (
    NSR_IdTrab INT, NS_FecReg DATE, NS_Entrada DATETIME, NS_SComer DATETIME, NS_RComer DATETIME,
    NS_SComer1 DATETIME, NS_RComer1 DATETIME, NS_SPermiso DATETIME, NS_RPermiso DATETIME,
    NS_Salida DATETIME, NS_HoraEntrada TIME, NS_TiendaRegistro INT, NS_Puntual INT,
    NS_Asistencia INT, NS_IdTurno INT, NS_Retardo INT, UNIQUE (NSR_IdTrab, NS_FecReg));

CREATE TABLE IF NOT EXISTS NS_Incapacidades (
    NSI_Id INT AUTO_INCREMENT PRIMARY KEY, NSI_IdEmpleado INT, NSI_TipoIncapacidad INT,
    NSI_FechaInicial DATE, NSI_FechaFinal DATE, NSI_FechaReg DATETIME, NSI_Status INT);

CREATE TABLE IF NOT EXISTS NS_SolicitudPago (
    NS_Id INT AUTO_INCREMENT PRIMARY KEY, NS_Empleado INT, NSFecReg DATETIME);

-- The same employee types as the store's AS_TipoEmpleado.
INSERT IGNORE INTO NS_TipoEmpleados VALUES (1, 'CON COMIDA', 1, '01:00', '08:30');
INSERT IGNORE INTO NS_TipoEmpleados VALUES (2, 'SIN COMIDA', 0, '00:00', '08:00');
INSERT IGNORE INTO NS_TipoEmpleados VALUES (3, 'DOS COMIDAS', 2, '01:00', '09:00');

DELIMITER //

-- Adds an active employee of the store with its ten prints; the new id comes back in Idd, and is
-- the employee's key when the form sends the key '0'.
CREATE OR REPLACE PROCEDURE Alta_Empleados(
    IN IdEmpresa INT, IN Paterno VARCHAR(60), IN Materno VARCHAR(60), IN Nombres VARCHAR(60),
    IN ClaveEmp VARCHAR(20), IN TipoEmpleado INT,
    IN Huella1 LONGTEXT, IN Huella2 LONGTEXT, IN Huella3 LONGTEXT, IN Huella4 LONGTEXT,
    IN Huella5 LONGTEXT, IN Huella6 LONGTEXT, IN Huella7 LONGTEXT, IN Huella8 LONGTEXT,
    IN Huella9 LONGTEXT, IN Huella10 LONGTEXT, OUT Idd INT, IN ImagenEnBytes LONGBLOB,
    IN TipoEmple INT, IN TipoPago INT, IN CURP VARCHAR(18))
BEGIN
    INSERT INTO NS_Empleados (DQId_Empresa, DQNombre, DQAPaterno, DQAMaterno, DQClaveEmp,
        DQTipo_Empleado, DQId_TipoPago, DQCurp, DQImagen, DQStatus)
    VALUES (IdEmpresa, Nombres, Paterno, Materno, ClaveEmp, TipoEmpleado, TipoPago, CURP,
        ImagenEnBytes, 1);
    SET Idd = LAST_INSERT_ID();
    IF ClaveEmp = '0' THEN
        UPDATE NS_Empleados SET DQClaveEmp = Idd WHERE DQId_Empleado = Idd;
    END IF;
    INSERT INTO NS_Huellas VALUES (Idd, Huella1, Huella2, Huella3, Huella4, Huella5, Huella6,
        Huella7, Huella8, Huella9, Huella10);
END //

-- Writes a worker's record of a day, adding it or updating the one there; an empty time is stored
-- as none. Idd is 1 when it was written.
CREATE OR REPLACE PROCEDURE Insertar_Registros1(
    IN id_Empleado INT, IN Fecha VARCHAR(10), IN Hora_Entrada VARCHAR(19), IN S_Comer VARCHAR(19),
    IN R_Comer VARCHAR(19), IN S_Comer1 VARCHAR(19), IN R_Comer1 VARCHAR(19),
    IN S_Permiso VARCHAR(19), IN R_Permiso VARCHAR(19), IN Salida VARCHAR(19), IN IdTurno INT,
    IN IdTienda INT, OUT Idd INT, IN RetardoX INT)
BEGIN
    INSERT INTO NS_Registros (NSR_IdTrab, NS_FecReg, NS_Entrada, NS_SComer, NS_RComer, NS_SComer1,
        NS_RComer1, NS_SPermiso, NS_RPermiso, NS_Salida, NS_TiendaRegistro, NS_IdTurno, NS_Retardo)
    VALUES (id_Empleado, Fecha, NULLIF(Hora_Entrada, ''), NULLIF(S_Comer, ''), NULLIF(R_Comer, ''),
        NULLIF(S_Comer1, ''), NULLIF(R_Comer1, ''), NULLIF(S_Permiso, ''), NULLIF(R_Permiso, ''),
        NULLIF(Salida, ''), IdTienda, IdTurno, RetardoX)
    ON DUPLICATE KEY UPDATE NS_Entrada = VALUES(NS_Entrada), NS_SComer = VALUES(NS_SComer),
        NS_RComer = VALUES(NS_RComer), NS_SComer1 = VALUES(NS_SComer1),
        NS_RComer1 = VALUES(NS_RComer1), NS_SPermiso = VALUES(NS_SPermiso),
        NS_RPermiso = VALUES(NS_RPermiso), NS_Salida = VALUES(NS_Salida),
        NS_TiendaRegistro = VALUES(NS_TiendaRegistro), NS_IdTurno = VALUES(NS_IdTurno),
        NS_Retardo = VALUES(NS_Retardo);
    SET Idd = 1;
END //

DELIMITER ;

CREATE USER IF NOT EXISTS 'UserR'@'localhost' IDENTIFIED BY 'YOUR_PASSWORD';
CREATE USER IF NOT EXISTS 'UserR'@'127.0.0.1' IDENTIFIED BY 'YOUR_PASSWORD';
GRANT ALL PRIVILEGES ON NominasSis.* TO 'UserR'@'localhost';
GRANT ALL PRIVILEGES ON NominasSis.* TO 'UserR'@'127.0.0.1';
