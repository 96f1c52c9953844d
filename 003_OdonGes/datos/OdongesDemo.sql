-- Demo rows of Base\OdongesDemo.accdb, the database FormDatosIniciales' demo button copies over the working one.
-- scripts/datos builds it from OdonGes.sql followed by this file, so it differs from the empty database only
-- by these rows. The demo button writes no practice data, and Proteccion ends the program on an empty CIF,
-- so the demo practice carries one (the code's own test NIF, FormDatosIniciales.vb:269). No licence key:
-- CLAVE PRIMARIA is written by PrimeraEjecucion after the copy, and the copy runs as a 31-day demo.
-- CrearRegistrosDemo then books two appointments for patients 1 and 2 with titular 1, states 11 and 10,
-- made by user 4.

INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, TIPO) VALUES
  ('DATOS EMPRESA', 'EMPRESA', 'CLINICA DENTAL DEMO', 'TEXT'),
  ('DATOS EMPRESA', 'CIF', '00000000T', 'TEXT'),
  ('DATOS EMPRESA', 'DIRECCION', 'C/. CALLE EJEMPLO, 1', 'TEXT'),
  ('DATOS EMPRESA', 'LOCALIDAD', 'CIUDAD EJEMPLO', 'TEXT'),
  ('DATOS EMPRESA', 'PROVINCIA', 'PROVINCIA EJEMPLO', 'TEXT'),
  ('DATOS EMPRESA', 'CP', '00000', 'TEXT'),
  ('DATOS EMPRESA', 'TELEFONO', '928000000', 'TEXT'),
  ('DATOS EMPRESA', 'CORREO ELECTRONICO', 'demo@correo.example', 'TEXT');

-- The doctor keeps Recetator in the program: the demo button copies RecetatorUSB\Base to RecetatorUSB\1\, his folder.
UPDATE Usuarios SET Nombre = 'DOCTOR DEMO', NombreCorto = 'DR. DEMO', Iniciales = 'DD', Clave = 'demo', EjecutarPrograma = 1,
  EsMedico = 1, NumColegiado = '35000000', EsAdministrador = 1, TieneAgenda = 1, Genero = 1, Activo = 1, AccesoFotos = 1,
  Recetator = 1, RecetatorEnPrograma = 1, AccesoOdontograma = 1 WHERE Id = 1;
UPDATE Usuarios SET Nombre = 'RECEPCION DEMO', NombreCorto = 'RECEPCION', Iniciales = 'RD', Clave = 'demo', EjecutarPrograma = 1,
  Activo = 1 WHERE Id = 4;

INSERT INTO ESTADOS_LEYENDAS (Id, Numero, Leyenda, Color) VALUES (10, 2, 'EN SALA DE ESPERA', -256), (11, 3, 'ATENDIDO', -16711936);

INSERT INTO PACIENTES (cp, HC, NIF, Nombre, Apellidos, Direccion, CPostal, Localidad, Provincia, Telefono, Movil, FechaN, F_Ult_Act,
  Sexo, MedicoId, TutorId) VALUES
  (1, 1, '00000001R', 'LUISA', 'FERNANDEZ MEJIAS', 'C/. CALLE EJEMPLO, 2', '00000', 'CIUDAD EJEMPLO', 'PROVINCIA EJEMPLO',
   '928123123', '667123123', '1975-04-12 00:00:00', '2024-01-10 00:00:00', 'M', 1, 0),
  (2, 2, '', 'MARIANO', 'SOCORRO FERNANDEZ', 'C/. CALLE EJEMPLO, 2', '00000', 'CIUDAD EJEMPLO', 'PROVINCIA EJEMPLO',
   '928123123', '667123123', '2012-09-03 00:00:00', '2024-01-10 00:00:00', 'H', 1, 1);

INSERT INTO O_TRATAMIENTOS_GRUPOS (C_grupo, Grupo, ColorGrupo) VALUES
  ('01', 'PREVENTIVA', -8355585), ('02', 'CONSERVADORA', -32640), ('03', 'ENDODONCIA', -8323200), ('04', 'PROTESIS', -128);
INSERT INTO O_TRATAMIENTOS_SUBGRUPOS (C_SubGrupo, SubGrupo, C_Grupo, Importe, PC, C_imagen, Ambito) VALUES
  ('0101', 'LIMPIEZA COMPLETA', '01', 40, 5, 'limpieza.png', 'BOCA'),
  ('0102', 'SELLADO DE FISURAS', '01', 25, 3, 'sellado.png', 'PIEZA'),
  ('0103', 'RASPADO POR CUADRANTE', '01', 30, 4, NULL, 'CUAD'),
  ('0201', 'CARIES', '02', 0, 0, 'caries.png', 'ZONA'),
  ('0202', 'EMPASTE', '02', 50, 8, 'empaste.png', 'ZONA'),
  ('0301', 'ENDODONCIA', '03', 180, 20, 'endodoncia.png', '1 RAIZ'),
  ('0401', 'CORONA', '04', 350, 120, 'corona.png', 'PIEZA'),
  ('0402', 'AUSENTE', '04', 0, 0, 'ausente.png', 'PIEZA');
INSERT INTO O_TRATAMIENTOS (cp, Fecha, Codigo, Pieza, Fase, Superficies, C_medico, Importe, Observaciones, Id_documento) VALUES
  (1, '2024-01-10 00:00:00', '0101', 0, 4, '', 1, 40, '', 0),
  (1, '2024-01-10 00:00:00', '0201', 36, 1, '1;3', 1, 0, '', 0),
  (1, '2024-01-10 00:00:00', '0202', 36, 2, '1;3', 1, 50, 'Pendiente de hacer', 0),
  (2, '2024-01-10 00:00:00', '0102', 46, 4, '', 1, 25, '', 0);

-- DR. DEMO's weekly diary, the slots CrearRegistrosDemo books in: Monday, Wednesday and Friday mornings every 15 minutes,
-- the other days afternoons every 30 minutes, each slot available.
INSERT INTO AGENDA_PLANTILLAS (Id, Intervalo, Desde, Hasta, Operario, Dias, Huecos) VALUES
  (1, 15, '09:00', '14:00', 1, 'L,X,V', 0), (2, 30, '15:00', '20:00', 1, 'M,J,S,D', 0);
INSERT INTO AGENDA_PLANTILLA_HORAS (Plantilla_Id, Hora) VALUES
  (1, '09:00'), (1, '09:15'), (1, '09:30'), (1, '09:45'), (1, '10:00'), (1, '10:15'), (1, '10:30'), (1, '10:45'), (1, '11:00'),
  (1, '11:15'), (1, '11:30'), (1, '11:45'), (1, '12:00'), (1, '12:15'), (1, '12:30'), (1, '12:45'), (1, '13:00'), (1, '13:15'),
  (1, '13:30'), (1, '13:45'), (1, '14:00'),
  (2, '15:00'), (2, '15:30'), (2, '16:00'), (2, '16:30'), (2, '17:00'), (2, '17:30'), (2, '18:00'), (2, '18:30'), (2, '19:00'),
  (2, '19:30'), (2, '20:00');
