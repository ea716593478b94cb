-- Catalogue rows a fresh unit needs and that no setup path of the code creates.
-- Only what the code names: the unit row, its rooms and shifts come from DBConfig's first
-- configuration (usp_UpdateUnidadStockAlimDetalle, usp_CreateTurno, usp_CreateSala); the rest of
-- the catalogues reach a unit from central (data-version commands) and are not invented here.

-- First user: the program cannot be entered without a login (usp_ReadIdentidadGetByLogin).
-- Login admin / password admin (frmAdminAcceso stores passwords as typed), profile ADMINISTRADOR.
insert into perfiles (OIDPerfil, strDescripcion, blnIsPermanente) values ('0001', 'ADMINISTRADOR', 0);
insert into personas (OIDPersona, strNombre, strAp_pat, strAp_mat, strEmail, dtFecAlta)
  values ('0001', 'ADMINISTRADOR', '', '', '', now());
insert into identidad (OIDPersona, OIDPerfil, strLogin, strPwd, dtTiempoVida, blnIsActivo, dtFecPwd)
  values ('0001', '0001', 'admin', 'admin', '2099-12-31', '1', '31/12/2099');

-- Status codes the commands set and test (requests, children, insured persons, credentials).
insert into estatus (CveEstatus, Descripcion) values
  (1, 'REGISTRADA'),   -- request registered
  (2, 'EN TRAMITE'),   -- request in process
  (3, 'INSCRITO'),     -- child/request enrolled, insured person active
  (4, 'BAJA'),         -- withdrawn
  (6, 'ACTIVA'),       -- active credential
  (7, 'EMITIDA'),      -- credential issued by frmEmisionCredencial, ready to print
  (8, 'BAJA');         -- withdrawn credential

-- Withdrawal types (frmBajaReporte: 01 DEFINITIVAS, 02 TEMPORALES).
insert into tipobaja (CveTipoBaja, Descripcion) values ('01', 'DEFINITIVA'), ('02', 'TEMPORAL');
-- Withdrawal reasons the commands test by code.
insert into motivobaja (CveMotivoBaja, Descripcion, CveTipoBaja) values
  ('01', 'LIMITE DE EDAD', '01'),
  ('04', 'NO RECOGER CREDENCIAL', '01'),
  ('07', 'CAMBIO DE UNIDAD', '01');

-- Who passes the door: 1 the insured person (the child's credential), 2 an authorised person.
insert into tipopersona (CveTipoPersona, Descripcion) values (1, 'ASEGURADO'), (2, 'PERSONA AUTORIZADA');

-- States (INEGI codes), listed by the address forms.
insert into entidadfederativa (CveEntidadFederativa, Descripcion) values
  (1, 'AGUASCALIENTES'), (2, 'BAJA CALIFORNIA'), (3, 'BAJA CALIFORNIA SUR'), (4, 'CAMPECHE'),
  (5, 'COAHUILA'), (6, 'COLIMA'), (7, 'CHIAPAS'), (8, 'CHIHUAHUA'), (9, 'CIUDAD DE MEXICO'),
  (10, 'DURANGO'), (11, 'GUANAJUATO'), (12, 'GUERRERO'), (13, 'HIDALGO'), (14, 'JALISCO'),
  (15, 'MEXICO'), (16, 'MICHOACAN'), (17, 'MORELOS'), (18, 'NAYARIT'), (19, 'NUEVO LEON'),
  (20, 'OAXACA'), (21, 'PUEBLA'), (22, 'QUERETARO'), (23, 'QUINTANA ROO'), (24, 'SAN LUIS POTOSI'),
  (25, 'SINALOA'), (26, 'SONORA'), (27, 'TABASCO'), (28, 'TAMAULIPAS'), (29, 'TLAXCALA'),
  (30, 'VERACRUZ'), (31, 'YUCATAN'), (32, 'ZACATECAS');

-- Food-planning parameters: InicioProcesosIniciales reads the last row on every start and divides
-- by iMinutasPorCiclo / 5 (a six-week cycle of five menus a week, as its comments work it out);
-- READ_PARAMETROS converts every date of the row, so the planning date is set too.
insert into tbl_pca_parametros (iCveParametro, dPlaneacion, dPrimeraMinuta, iMinutasPorCiclo, iMinutasPorPeriodo, cDescripcion)
  values (1, '2018-01-01', '2018-01-01', 30, 5, 'CICLO DE MINUTAS');

-- Menu permissions: one per permission number an item of frmMain's menu carries in its Tag
-- (MergeIndex = the Tag; AsignaPermisos enables the item when the profile is granted it), described
-- by the item's place in the menu; the ADMINISTRADOR profile is granted all of them.
insert into permisos (OIDPermiso, strDescripcion, MergeIndex) values
  ('1', 'Solicitudes Pendientes > Registro', 1),
  ('2', 'Solicitudes Pendientes > Listado Solicitudes Pendientes', 2),
  ('3', 'Solicitudes en Trámite > Registro', 3),
  ('4', 'Solicitudes en Trámite > Listado de Solicitudes en Trámite', 4),
  ('5', 'Expediente > Registro', 5),
  ('6', 'Expediente > Personas Autorizadas', 6),
  ('7', 'Expediente > Credenciales', 7),
  ('8', 'Expediente > Modificar CURP', 8),
  ('9', 'Expediente > Modificar NSS', 9),
  ('10', 'Expediente > Control de Inmunizaciones', 10),
  ('11', 'Expediente > Control de Peso y Talla', 11),
  ('12', 'Expediente > Consulta de Controles > Peso y Talla', 12),
  ('13', 'Expediente > Consulta de Controles > Inmunizaciones', 13),
  ('14', 'Expediente > Lista de Tutores', 14),
  ('15', 'Expediente > Reportes', 15),
  ('17', 'Control Población Niños > Registro de Asistencias > Registro Manual/Código de Barras', 17),
  ('18', 'Control Población Niños > Registro de Asistencias > Registro por Bloque', 18),
  ('19', 'Control Población Niños > Registro de Asistencias > Registro por Emergencia', 19),
  ('20', 'Control Población Niños > Proyección de Salas > Proyección de Una Sala', 20),
  ('21', 'Control Población Niños > Proyección de Salas > Proyección de Tres Salas', 21),
  ('22', 'Control Población Niños > Registro de Justificaciones', 22),
  ('23', 'Control Población Niños > Consultas de Entradas y Salidas', 23),
  ('24', 'Control Población Niños > Reportes', 24),
  ('25', 'Bajas > Registro', 25),
  ('26', 'Bajas > Reportes', 26),
  ('28', 'Interfaces > SINDO', 28),
  ('29', 'Interfaces > Documentos Estadísticos', 29),
  ('30', 'Sistema > Delegaciones', 30),
  ('31', 'Sistema > Unidad Médica', 31),
  ('32', 'Sistema > Tipo Bajas', 32),
  ('33', 'Sistema > Parentescos', 33),
  ('34', 'Sistema > Estados Civil', 34),
  ('35', 'Sistema > Turnos', 35),
  ('36', 'Sistema > Discapacidades', 36),
  ('37', 'Sistema > Entidades Federativas', 37),
  ('38', 'Sistema > Configuración > Días No Laborales', 38),
  ('39', 'Sistema > Documentos', 39),
  ('40', 'Configuración > Cambio de contraseña', 40),
  ('41', 'Sistema > Consultar Bitácora', 41),
  ('42', 'Sistema > Configuración > Acceso', 42),
  ('43', 'Sistema > Buscar Actualización', 43),
  ('44', 'Solicitudes Pendientes > Depurar Solicitudes', 44),
  ('46', 'Sistema > PreFactura', 46),
  ('47', 'Sistema > Configuración > Servicio Windows Sincronización', 47),
  ('48', 'Placa', 48),
  ('50', 'Configuración > Parámetros', 50);
insert into privilegios (OIDPerfil, OIDGrupo, OIDPermiso) select '0001', '0000', OIDPermiso from permisos;
