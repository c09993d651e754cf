-- Schema of database torlavo: the tables and columns that the client reads and writes.
CREATE DATABASE IF NOT EXISTS torlavo CHARACTER SET utf8mb4;
USE torlavo;

CREATE TABLE configuracion (
  version VARCHAR(20) NOT NULL,
  activo INT NOT NULL DEFAULT 1,
  NOMBRE_SOFT VARCHAR(100),
  FTP VARCHAR(100),
  USUARIO_FTP VARCHAR(50),
  PASS_FTP VARCHAR(50)
);

CREATE TABLE clientes (
  id_cliente INT AUTO_INCREMENT PRIMARY KEY,
  usuario VARCHAR(50) NOT NULL UNIQUE,
  contrasena VARCHAR(50) NOT NULL,
  mail VARCHAR(100),
  estado VARCHAR(20) NOT NULL DEFAULT 'Activo',
  cotizar VARCHAR(2) NOT NULL DEFAULT 'NO',
  reducir VARCHAR(2) NOT NULL DEFAULT 'NO',
  recupero VARCHAR(1)
);

-- One row per login: id_sesion is the session id.
CREATE TABLE log (
  id_sesion INT AUTO_INCREMENT PRIMARY KEY,
  id_cliente INT NOT NULL,
  fecha DATETIME NOT NULL
);

-- id_cliente is '*' for everyone, or the ids between commas: ',1,4,'.
CREATE TABLE aviso (
  id_cliente VARCHAR(255) NOT NULL,
  desde DATE NOT NULL,
  hasta DATE NOT NULL,
  mensaje VARCHAR(500) NOT NULL
);

CREATE TABLE papel (
  descripcion VARCHAR(50) PRIMARY KEY,
  habilitado VARCHAR(2) NOT NULL DEFAULT 'Si'
);

-- One price column per papel.descripcion, added with the paper.
CREATE TABLE precios (
  medidas VARCHAR(20) PRIMARY KEY
);

-- Surcharge of folder reprints by number of copies.
CREATE TABLE precios_plus (
  `0-99` DECIMAL(10,2) NOT NULL DEFAULT 0,
  `100-199` DECIMAL(10,2) NOT NULL DEFAULT 0,
  `200-299` DECIMAL(10,2) NOT NULL DEFAULT 0,
  `300-399` DECIMAL(10,2) NOT NULL DEFAULT 0,
  `400-499` DECIMAL(10,2) NOT NULL DEFAULT 0,
  `500-1000` DECIMAL(10,2) NOT NULL DEFAULT 0
);

CREATE TABLE ordenes (
  id_orden INT AUTO_INCREMENT PRIMARY KEY,
  id_cliente INT NOT NULL,
  id_sesion INT NOT NULL,
  fecha_creacion DATETIME NOT NULL,
  papel VARCHAR(50),
  archivos INT,
  cotizacion DECIMAL(10,2),
  estado VARCHAR(40),
  comentarios TEXT,
  usuario_temp VARCHAR(50),
  comanda VARCHAR(2),
  fecha_fin DATETIME
);

CREATE TABLE archivos (
  id_orden INT NOT NULL,
  papel VARCHAR(50),
  medida VARCHAR(20),
  nombre VARCHAR(255),
  size BIGINT,
  copias INT,
  flag VARCHAR(20),
  reducido VARCHAR(2)
);
