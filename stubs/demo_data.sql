-- Demo data for the local services (stubs/servicios.sh): not the print shop's data.
USE torlavo;

INSERT INTO configuracion (version, activo, NOMBRE_SOFT, FTP, USUARIO_FTP, PASS_FTP)
VALUES ('1.0.0.0', 1, 'torlavo_setup.exe', '127.0.0.1:2121', 'torlavo', 'torlavo');

INSERT INTO clientes (id_cliente, usuario, contrasena, mail, estado, cotizar, reducir) VALUES
 (1, 'cliente', '1234', 'cliente@example.com', 'Activo', 'SI', 'SI'),
 (2, 'sincotizar', '1234', 'sincotizar@example.com', 'Activo', 'NO', 'NO'),
 (3, 'mostrador', '1234', 'mostrador@example.com', 'Activo', 'SI', 'NO'),
 (4, 'inactivo', '1234', 'inactivo@example.com', 'Inactivo', 'NO', 'NO');

INSERT INTO aviso (id_cliente, desde, hasta, mensaje)
VALUES (',1,', '2000-01-01', '2099-12-31', 'Aviso de prueba para el cliente');

INSERT INTO papel (descripcion, habilitado) VALUES
 ('BRILLANTE', 'Si'), ('MATE', 'No'), ('CARPETAS_VELVEZA', 'Si'), ('CARPETAS_VELVEZA_REIMPRESAS', 'Si');

ALTER TABLE precios
 ADD COLUMN BRILLANTE DECIMAL(10,2) NOT NULL DEFAULT 0,
 ADD COLUMN MATE DECIMAL(10,2) NOT NULL DEFAULT 0,
 ADD COLUMN CARPETAS_VELVEZA DECIMAL(10,2) NOT NULL DEFAULT 0,
 ADD COLUMN CARPETAS_VELVEZA_REIMPRESAS DECIMAL(10,2) NOT NULL DEFAULT 0;
INSERT INTO precios (medidas, BRILLANTE, MATE, CARPETAS_VELVEZA, CARPETAS_VELVEZA_REIMPRESAS) VALUES
 ('10X15', 10, 12, 0, 0),
 ('13X18', 15, 18, 0, 0),
 ('20X30', 0, 30, 0, 0),
 ('CARPETA_A4', 0, 0, 50, 2),
 ('CARPETA_A5', 0, 0, 40, 1.5);

INSERT INTO precios_plus VALUES (5, 10, 15, 20, 25, 30);
