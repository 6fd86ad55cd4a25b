-- Tables and procedures that CambioPassword uses. Safe to load again and again.
CREATE TABLE IF NOT EXISTS Usuario (
    Usuario VARCHAR(50) PRIMARY KEY,
    Password VARCHAR(100) NOT NULL,
    Nombre VARCHAR(50) NOT NULL,
    APELLIDOPATERNO VARCHAR(50) NOT NULL,
    APELLIDOMATERNO VARCHAR(50) NOT NULL
);

CREATE TABLE IF NOT EXISTS Cat_Password (
    IdPassword INT AUTO_INCREMENT PRIMARY KEY,
    Palabra VARCHAR(50) NOT NULL,
    Activo INT NOT NULL
);

CREATE TABLE IF NOT EXISTS Hist_Password (
    Usuario VARCHAR(50) NOT NULL,
    Password VARCHAR(100) NOT NULL,
    Fecha DATE NOT NULL
);

-- One row: how many of the user's history rows hold this password.
CREATE OR REPLACE PROCEDURE spValidaHistPwd(pUsuario VARCHAR(50), pPassword VARCHAR(100))
    SELECT COUNT(*) FROM Hist_Password WHERE Usuario = pUsuario AND Password = pPassword;

-- Fecha arrives as dd/MM/yyyy text.
DELIMITER //
CREATE OR REPLACE PROCEDURE spCambioPassword(pFecha VARCHAR(10), pUsuario VARCHAR(50), pPassword VARCHAR(100))
BEGIN
    UPDATE Usuario SET Password = pPassword WHERE Usuario = pUsuario;
    INSERT INTO Hist_Password (Usuario, Password, Fecha) VALUES (pUsuario, pPassword, STR_TO_DATE(pFecha, '%d/%m/%Y'));
END //
DELIMITER ;
