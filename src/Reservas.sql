-- The program's database, DatosGestion.mdb: the OleDb stand-in creates it from this script when
-- the file is missing. Sample data: three rooms (one hidden), their tables, clients, settings and
-- the reservations of the day the file is created.
CREATE TABLE empresa (IdEmp INTEGER PRIMARY KEY, disco TEXT, procesador TEXT, mail_direccion_Emp TEXT);
INSERT INTO empresa VALUES (0, 'C:\', 'Reservas', 'reservas@restaurante.example');

CREATE TABLE configuracion (codigo TEXT PRIMARY KEY, valor TEXT);
INSERT INTO configuracion VALUES ('Idioma', 'Español');
CREATE TABLE traducciones (idioma TEXT, original TEXT, traducido TEXT);
INSERT INTO traducciones VALUES ('English', 'Salir', 'Exit'), ('English', 'Cena', 'Dinner'), ('English', 'Almuerzo', 'Lunch');

CREATE TABLE salones (codigo INTEGER PRIMARY KEY, Nombre TEXT, Plazas INTEGER, color TEXT, colorbase INTEGER, descripcion TEXT, Visible BOOLEAN, orden INTEGER);
INSERT INTO salones VALUES (2, 'Terraza', 24, 'verde', -7278960, 'Exterior', 1, 1),
                           (1, 'Comedor', 40, 'azul', -5192482, 'Planta baja', 1, 2),
                           (3, 'Reservado', 12, 'gris', -2894893, 'Uso interno', 0, 3);
CREATE TABLE mesas (codigo INTEGER PRIMARY KEY, denominacion TEXT);
INSERT INTO mesas VALUES (1, 'Mesa 1'), (2, 'Mesa 2'), (3, 'Mesa 3'), (4, 'Barra'), (5, 'T1'), (6, 'T2'), (7, 'T3'), (8, 'R1'), (9, 'R2');
CREATE TABLE salonesmesas (codsalon INTEGER, codmesa INTEGER, orden INTEGER);
INSERT INTO salonesmesas VALUES (1, 1, 1), (1, 2, 2), (1, 3, 3), (1, 4, 0), (2, 5, 1), (2, 6, 2), (2, 7, 3), (3, 8, 1), (3, 9, 2);

-- A booking files its contact (name and phone) in contactos, as the grid shows it from there;
-- personas and numreserva are the booking's comensales and codigo under the names the grid reads.
CREATE TABLE contactos (codigo INTEGER PRIMARY KEY AUTOINCREMENT, nomcontacto TEXT, telfcontacto TEXT);
CREATE TABLE reservas (codigo INTEGER PRIMARY KEY, fecha DATETIME, hora DATETIME, codsalon INTEGER, mesa INTEGER,
    comensales INTEGER, nombre TEXT, telefono TEXT, email TEXT, descripcion TEXT NOT NULL DEFAULT '', codcontacto INTEGER,
    envmensaje BOOLEAN, telvisitado BOOLEAN, fechaini DATETIME, fechamod DATETIME, correo_enviado BOOLEAN, mensaje_enviado BOOLEAN, codigo_cliente INTEGER,
    personas INTEGER GENERATED ALWAYS AS (comensales), numreserva INTEGER GENERATED ALWAYS AS (codigo),
    IdReserva INTEGER GENERATED ALWAYS AS (codigo));
CREATE TRIGGER reservas_contacto AFTER INSERT ON reservas WHEN new.codcontacto IS NULL BEGIN
    INSERT INTO contactos (nomcontacto, telfcontacto) VALUES (new.nombre, new.telefono);
    UPDATE reservas SET codcontacto = (SELECT max(codigo) FROM contactos) WHERE codigo = new.codigo;
END;
CREATE TRIGGER reservas_contacto_cambio AFTER UPDATE OF nombre, telefono ON reservas BEGIN
    UPDATE contactos SET nomcontacto = new.nombre, telfcontacto = new.telefono WHERE codigo = new.codcontacto;
END;
CREATE TABLE reservasmesas (numreserva INTEGER);
INSERT INTO reservas (codigo, fecha, hora, codsalon, mesa, comensales, nombre, telefono, email, descripcion, envmensaje, telvisitado) VALUES
    (1, date('now', 'localtime'), '1899-12-30 14:00:00', 2, 5, 4, 'Lucía Pérez', '600111222', 'lucia@correo.example', 'Cumpleaños', 0, 0),
    (2, date('now', 'localtime'), '1899-12-30 21:00:00', 2, 6, 2, 'Marcos Ruiz', '600333444', '', 'Junto a la ventana', 0, 0),
    (3, date('now', 'localtime'), '1899-12-30 21:30:00', 1, 2, 6, 'Elena Gil', '600555666', 'elena@correo.example', 'Trona', 0, 0),
    (4, date('now', 'localtime', '+1 day'), '1899-12-30 13:30:00', 2, 7, 3, 'Pablo Sanz', '600777888', '', 'Mañana', 0, 0);

CREATE TABLE correoconfig (codformato TEXT);
INSERT INTO correoconfig VALUES ('ConfirmacionReserva');
CREATE TABLE msgconfig (codigo TEXT);
CREATE TABLE opciones_usuario (nombre_comercial TEXT, nombre_reserva TEXT, telefono_reserva TEXT, notas TEXT, hora_reserva TEXT,
    comentarios_reserva TEXT, mensaje_movil_bloqueo TEXT, meses TEXT, dias TEXT);
INSERT INTO opciones_usuario VALUES ('Casa Reservas', 'Casa Reservas', '910000000', '', '', '', 'Reserva confirmada', '', '');
CREATE TABLE opciones_correo (tipo_plantilla INTEGER);
INSERT INTO opciones_correo VALUES (1);

-- The day's list and the clients behind it.
CREATE TABLE Restaurantes (Servicio INTEGER PRIMARY KEY, Nombre_Restaurante TEXT);
INSERT INTO Restaurantes VALUES (1, 'Casa Reservas');
CREATE TABLE clientes (codigo INTEGER PRIMARY KEY, cliente INTEGER, nombre TEXT, apellidos TEXT, email TEXT, telefono1 TEXT, creadoenreserva BOOLEAN);
INSERT INTO clientes VALUES (1, 1, 'Lucía', 'Pérez', 'lucia@correo.example', '600111222', 0), (2, 2, 'Marcos', 'Ruiz', '', '600333444', 0);
CREATE TABLE clientes_lista_negra_correo (correo TEXT, idCliente INTEGER);
CREATE TABLE R_reserva (id INTEGER PRIMARY KEY, id_evento INTEGER, nombre_reserva TEXT, comensales INTEGER, restaurante INTEGER,
    comentarios_reserva TEXT, hora_reserva DATETIME, notas TEXT, telefono_reserva TEXT, dia_reserva DATETIME,
    confirmacion_correo BOOLEAN, confirmacion_whatsapp BOOLEAN);
INSERT INTO R_reserva VALUES (1, 1, 'Lucía Pérez', 4, 1, 'Cumpleaños', '1899-12-30 14:00:00', '', '600111222', date('now', 'localtime'), 0, 0),
                             (2, 2, 'Marcos Ruiz', 2, 1, '', '1899-12-30 21:00:00', 'Ventana', '600333444', date('now', 'localtime'), 0, 0);

-- The client search (cliente, and Casa_Rural for the customers it creates) and the stored e-mail addresses (correo).
CREATE TABLE cliente (codigo INTEGER PRIMARY KEY AUTOINCREMENT, codigo_cliente INTEGER, nomCli TEXT, Telefono TEXT, Telefono1 TEXT,
    Movil TEXT, Codigo_Postal TEXT, cif TEXT, E_mail TEXT, Numero TEXT, Piso TEXT, Puerta TEXT, Direccion TEXT, Poblacion TEXT, Provincia TEXT);
INSERT INTO cliente (codigo_cliente, nomCli, Telefono, Telefono1, Movil, Codigo_Postal, cif, E_mail, Numero, Piso, Puerta, Direccion, Poblacion, Provincia) VALUES
    (1, 'Lucía Pérez', '910111222', '600111222', '600111222', '28001', '12345678A', 'lucia@correo.example', '5', '2', 'B', 'Calle Mayor', 'Madrid', 'Madrid'),
    (2, 'Marcos Ruiz', '910333444', '600333444', '600333444', '41002', '87654321B', 'marcos@correo.example', '12', '1', 'A', 'Avenida del Puerto', 'Sevilla', 'Sevilla'),
    (3, 'Elena Gil', '910555666', '600555666', '600555666', '46003', '11223344C', 'elena@correo.example', '3', '4', 'C', 'Plaza Nueva', 'Valencia', 'Valencia');
CREATE TABLE Casa_Rural (Codigo_Clientes INTEGER);
CREATE TABLE correo (mail_direccion TEXT);
INSERT INTO correo VALUES ('lucia@correo.example');
