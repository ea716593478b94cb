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

-- Rooms: the room catalogue (numerossala). Room keys are three digits: 101 to 111 the ordinary
-- rooms by age (109 to 111 preschool, Constants.salasPreescolaresYEspeciales and
-- frmImpEvaluacionPreescolares), 112 to 115 the special rooms (régimen 02, frmCambioSalaArea);
-- frmReportes and frmDocEstadistico list the same keys. The first room starts at 43 days
-- (CtrlPobConsultaSalasComboCmd); the other limits are in months, one room after the other.
insert into numerossala (CveNumeroSala, Descripcion, DescripcionCorta, CveTipoSala, EdadMinima, UnidadEdadMinima, EdadMaxima, UnidadEdadMaxima, CveRegimen) values
  ('101', 'LACTANTES A', 'LACT A', 'LAC', 43, 'D', 6, 'M', '01'),
  ('102', 'LACTANTES B', 'LACT B', 'LAC', 7, 'M', 12, 'M', '01'),
  ('103', 'LACTANTES C', 'LACT C', 'LAC', 13, 'M', 18, 'M', '01'),
  ('104', 'MATERNAL A', 'MAT A', 'MAT', 19, 'M', 24, 'M', '01'),
  ('105', 'MATERNAL B1', 'MAT B1', 'MAT', 25, 'M', 30, 'M', '01'),
  ('106', 'MATERNAL B2', 'MAT B2', 'MAT', 31, 'M', 36, 'M', '01'),
  ('107', 'MATERNAL C1', 'MAT C1', 'MAT', 37, 'M', 42, 'M', '01'),
  ('108', 'MATERNAL C2', 'MAT C2', 'MAT', 43, 'M', 47, 'M', '01'),
  ('109', 'PREESCOLAR 1', 'PREESC 1', 'PRE', 48, 'M', 59, 'M', '01'),
  ('110', 'PREESCOLAR 2', 'PREESC 2', 'PRE', 60, 'M', 71, 'M', '01'),
  ('111', 'PREESCOLAR 3', 'PREESC 3', 'PRE', 72, 'M', 83, 'M', '01'),
  ('112', 'ESPECIAL LACTANTES', 'ESP LACT', 'ESP', 43, 'D', 18, 'M', '02'),
  ('113', 'ESPECIAL MATERNALES', 'ESP MAT', 'ESP', 19, 'M', 47, 'M', '02'),
  ('114', 'ESPECIAL PREESCOLAR', 'ESP PREESC', 'ESP', 48, 'M', 83, 'M', '02'),
  ('115', 'ESPECIAL MIXTA', 'ESP MIXTA', 'ESP', 43, 'D', 83, 'M', '02');
