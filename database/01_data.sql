-- Catalogue rows a fresh unit needs and that no setup path of the code creates (they come with the
-- database DBConfig restores). The unit row, its rooms and shifts come from DBConfig's first
-- configuration (usp_UpdateUnidadStockAlimDetalle, usp_CreateTurno, usp_CreateSala).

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

-- Status 0: a cancelled request (frmAcciones) or credential (frmAutorizadosParentesco).
insert into estatus (CveEstatus, Descripcion) values (0, 'CANCELADA');

-- ===================== Enrolment (frmAcciones, frmExamenMedico) =====================
insert into estadocivil (CveEstadoCivil, Descripcion) values
  ('1', 'SOLTERO(A)'), ('2', 'CASADO(A)'), ('3', 'UNION LIBRE'), ('4', 'DIVORCIADO(A)'), ('5', 'VIUDO(A)');
-- 01 and 02 are the parents (frmAutorizadosParentesco); the others may only pick up the child.
insert into parentesco (CveParentesco, Descripcion, AplicaAsegurado, AplicaAutorizado) values
  ('01', 'PADRE', true, true), ('02', 'MADRE', true, true), ('03', 'ABUELO(A)', false, true),
  ('04', 'TIO(A)', false, true), ('05', 'HERMANO(A)', false, true), ('06', 'TUTOR LEGAL', true, true);
-- Municipalities (INEGI keys): every alcaldia of Ciudad de Mexico, some of the State of Mexico and
-- the capital of each other state, so every state's combo has a municipality.
insert into municipio (CveEntidadFederativa, CveMunicipio, Descripcion) values
  (9, 2, 'AZCAPOTZALCO'), (9, 3, 'COYOACAN'), (9, 4, 'CUAJIMALPA DE MORELOS'), (9, 5, 'GUSTAVO A. MADERO'),
  (9, 6, 'IZTACALCO'), (9, 7, 'IZTAPALAPA'), (9, 8, 'LA MAGDALENA CONTRERAS'), (9, 9, 'MILPA ALTA'),
  (9, 10, 'ALVARO OBREGON'), (9, 11, 'TLAHUAC'), (9, 12, 'TLALPAN'), (9, 13, 'XOCHIMILCO'),
  (9, 14, 'BENITO JUAREZ'), (9, 15, 'CUAUHTEMOC'), (9, 16, 'MIGUEL HIDALGO'), (9, 17, 'VENUSTIANO CARRANZA'),
  (15, 33, 'ECATEPEC DE MORELOS'), (15, 57, 'NAUCALPAN DE JUAREZ'), (15, 58, 'NEZAHUALCOYOTL'),
  (15, 104, 'TLALNEPANTLA DE BAZ'), (15, 106, 'TOLUCA'),
  (1, 1, 'AGUASCALIENTES'), (2, 2, 'MEXICALI'), (3, 3, 'LA PAZ'), (4, 2, 'CAMPECHE'), (5, 30, 'SALTILLO'),
  (6, 2, 'COLIMA'), (7, 101, 'TUXTLA GUTIERREZ'), (8, 19, 'CHIHUAHUA'), (10, 5, 'DURANGO'), (11, 15, 'GUANAJUATO'),
  (12, 29, 'CHILPANCINGO DE LOS BRAVO'), (13, 48, 'PACHUCA DE SOTO'), (14, 39, 'GUADALAJARA'), (16, 53, 'MORELIA'),
  (17, 7, 'CUERNAVACA'), (18, 17, 'TEPIC'), (19, 39, 'MONTERREY'), (20, 67, 'OAXACA DE JUAREZ'), (21, 114, 'PUEBLA'),
  (22, 14, 'QUERETARO'), (23, 4, 'OTHON P. BLANCO'), (24, 28, 'SAN LUIS POTOSI'), (25, 6, 'CULIACAN'),
  (26, 30, 'HERMOSILLO'), (27, 4, 'CENTRO'), (28, 41, 'VICTORIA'), (29, 33, 'TLAXCALA'), (30, 87, 'XALAPA'),
  (31, 50, 'MERIDA'), (32, 56, 'ZACATECAS');
-- Delegations (09 is the one central's seed names), each with its localities and medical units.
insert into delegacion (CveDelegacion, Descripcion, DescripcionCorta) values
  ('01', 'DELEGACION AGUASCALIENTES', 'AGUASCALIENTES'), ('09', 'DELEGACION CIUDAD DE MEXICO', 'CDMX'),
  ('14', 'DELEGACION JALISCO', 'JALISCO'), ('15', 'DELEGACION ESTADO DE MEXICO', 'EDOMEX'),
  ('19', 'DELEGACION NUEVO LEON', 'NUEVO LEON');
-- Sub-delegations (the unit's, from its first configuration, is printed on the rights certificate).
insert into subdelegaciones (CveDelegacion, CveSubdelegacion, Descripcion, Calle, NumeroExterior, NumeroInterior, CodigoPostal, Colonia, Ciudad) values
  ('09', '01', 'SUBDELEGACION CENTRO', 'AV. CUAUHTEMOC', '330', '', '06720', 'DOCTORES', 'CIUDAD DE MEXICO'),
  ('09', '02', 'SUBDELEGACION NORTE', 'AV. INSTITUTO POLITECNICO NACIONAL', '1500', '', '07300', 'LINDAVISTA', 'CIUDAD DE MEXICO');
insert into localidad (CveDelegacion, CveLocalidad, Descripcion) values
  ('09', '01', 'CIUDAD CENTRO'), ('09', '02', 'CIUDAD NORTE'), ('09', '03', 'CIUDAD SUR'),
  ('01', '01', 'AGUASCALIENTES'), ('14', '01', 'GUADALAJARA'), ('15', '01', 'TOLUCA'), ('19', '01', 'MONTERREY');
insert into unidadmedica (CveDelegacion, CveUnidadMedica, Nombre) values
  ('09', '001', 'UMF 1 CUAUHTEMOC'), ('09', '002', 'UMF 2 SANTA MARIA LA RIBERA'), ('09', '003', 'UMF 3 LA JOYA'),
  ('01', '001', 'UMF 1 AGUASCALIENTES'), ('14', '001', 'UMF 1 GUADALAJARA'), ('15', '001', 'UMF 1 TOLUCA'),
  ('19', '001', 'UMF 1 MONTERREY');
-- Insurance modalities; 10 and 13 are the ones the commands test.
insert into modalidadaseguramiento (CveModalidad, Descripcion) values
  ('10', 'TRABAJADORES PERMANENTES Y EVENTUALES DE LA CIUDAD'),
  ('13', 'TRABAJADORES PERMANENTES Y EVENTUALES DEL CAMPO'),
  ('17', 'REVERSION DE CUOTAS POR SUBROGACION DE SERVICIOS'),
  ('34', 'TRABAJADORES DOMESTICOS');
-- Cancellation reasons (5: cancelled by the system, 6: the medical exam) and media (1: at the unit,
-- 2: by the medical exam, 3: the system).
insert into tbl_catmotivocancelacion (iIdMotivoCancelacion, cNombre, bActivo) values
  (1, 'A PETICION DEL TUTOR', true), (2, 'NO SE PRESENTO A LA PLATICA', true), (3, 'DOCUMENTACION INCOMPLETA', true),
  (4, 'CAMBIO DE DOMICILIO', true), (5, 'CANCELACION AUTOMATICA DEL SISTEMA', true), (6, 'NO APTO EN EXAMEN MEDICO', true);
insert into tbl_catmediocancelacion (iIdMedioCancelacion, cNombre, bActivo) values
  (1, 'EN LA UNIDAD', true), (2, 'EXAMEN MEDICO', true), (3, 'SISTEMA AUTOMATICO', true);
-- Request priorities (Constants.EPrioridad).
insert into tbl_catprioridadsolicitud (iId, cDescripcion, iPrioridad, bActivo) values
  (1, 'UNIDAD CON CONVENIO', 1, true), (2, 'MISMO CENTRO DE TRABAJO', 2, true), (3, 'HERMANO EN LA GUARDERIA', 3, true),
  (4, 'BAJA', 4, true), (5, 'BECARIOS CON SENTENCIA', 5, true);
-- Tutor types (Constants.eTipoTutor: 1 insured person, 2 student).
insert into tbl_cattipotutor (iIdCatTipoTutor, cDescripcion) values (1, 'ASEGURADO'), (2, 'BECARIO');
-- Documents of the child's file (Discapacidad: asked only of a disability request).
insert into grupodocumento (CveGrupoDocumento, Descripcion) values
  ('01', 'DOCUMENTOS DEL MENOR'), ('02', 'DOCUMENTOS DEL TUTOR'), ('03', 'DOCUMENTOS DE DISCAPACIDAD');
insert into documento (CveGrupoDocumento, CveDocumento, Descripcion, Discapacidad) values
  ('01', '01', 'ACTA DE NACIMIENTO', false), ('01', '02', 'CURP DEL MENOR', false),
  ('01', '03', 'CARTILLA NACIONAL DE VACUNACION', false), ('01', '04', 'FOTOGRAFIAS TAMAÑO INFANTIL', false),
  ('02', '01', 'IDENTIFICACION OFICIAL', false), ('02', '02', 'COMPROBANTE DE DOMICILIO', false),
  ('02', '03', 'CONSTANCIA DE HORARIO DE TRABAJO', false),
  ('03', '01', 'CERTIFICADO MEDICO DE DISCAPACIDAD', true);
insert into grupodiscapacidad (CveGrupoDiscapacidad, Descripcion) values
  ('01', 'MOTRIZ'), ('02', 'SENSORIAL'), ('03', 'INTELECTUAL');
insert into discapacidad (CveGrupoDiscapacidad, CveDiscapacidad, Descripcion) values
  ('01', '01', 'DISMINUCION DE LA MOVILIDAD DE EXTREMIDADES'), ('01', '02', 'PARALISIS CEREBRAL LEVE'),
  ('02', '01', 'AUDITIVA'), ('02', '02', 'VISUAL'), ('03', '01', 'SINDROME DE DOWN');
-- Hands and fingers of the fingerprints, as frmAcciones' combos number them.
insert into mano (CveMano, Descripcion) values (1, 'DERECHA'), (2, 'IZQUIERDA');
insert into dedo (CveDedo, Descripcion) values (1, 'PULGAR'), (2, 'INDICE'), (3, 'MEDIO'), (4, 'ANULAR'), (5, 'MEÑIQUE');

-- ===================== Vaccines and growth (Expediente) =====================
-- Vaccine types: 3 the additional vaccines (frmVacunaAdicional).
insert into tipovacuna (CveTipoVacuna, Descripcion) values (1, 'ESQUEMA BASICO'), (2, 'REFUERZO'), (3, 'ADICIONAL');
insert into esquemavacunacion (CveEsquemaVacunacion, Descripcion, FechaInicio, Actual) values
  (1, 'ESQUEMA NACIONAL DE VACUNACION', '2000-01-01', true);
insert into vacuna (CveVacuna, Descripcion, Enfermedad, CveTipoVacuna, Icono) values
  ('01', 'BCG', 'TUBERCULOSIS', 1, null),
  ('02', 'HEPATITIS B', 'HEPATITIS B', 1, null),
  ('03', 'HEXAVALENTE', 'DIFTERIA, TOSFERINA, TETANOS, POLIOMIELITIS, HAEMOPHILUS INFLUENZAE B Y HEPATITIS B', 1, null),
  ('04', 'ROTAVIRUS', 'DIARREA POR ROTAVIRUS', 1, null),
  ('05', 'NEUMOCOCICA CONJUGADA', 'INFECCIONES POR NEUMOCOCO', 1, null),
  ('06', 'INFLUENZA', 'INFLUENZA', 1, null),
  ('07', 'SRP', 'SARAMPION, RUBEOLA Y PAROTIDITIS', 1, null),
  ('08', 'DPT', 'DIFTERIA, TOSFERINA Y TETANOS', 2, null),
  -- Type 3, the additional doses of the campaigns (frmVacunaAdicional numbers 16 and 17 itself).
  ('16', 'SABIN', 'POLIOMIELITIS', 3, null),
  ('17', 'SR', 'SARAMPION Y RUBEOLA', 3, null);
-- Doses: Meses is the age in months the dose is due.
insert into dosis (CveVacuna, CveDosis, Meses, CveEsquemaVacunacion, Descripcion) values
  ('01', '1', 0, 1, 'UNICA'),
  ('02', '1', 0, 1, 'PRIMERA'), ('02', '2', 2, 1, 'SEGUNDA'), ('02', '3', 6, 1, 'TERCERA'),
  ('03', '1', 2, 1, 'PRIMERA'), ('03', '2', 4, 1, 'SEGUNDA'), ('03', '3', 6, 1, 'TERCERA'), ('03', '4', 18, 1, 'CUARTA'),
  ('04', '1', 2, 1, 'PRIMERA'), ('04', '2', 4, 1, 'SEGUNDA'), ('04', '3', 6, 1, 'TERCERA'),
  ('05', '1', 2, 1, 'PRIMERA'), ('05', '2', 4, 1, 'SEGUNDA'), ('05', '3', 12, 1, 'REFUERZO'),
  ('06', '1', 6, 1, 'PRIMERA'), ('06', '2', 7, 1, 'SEGUNDA'),
  ('07', '1', 12, 1, 'PRIMERA'), ('07', '2', 18, 1, 'SEGUNDA'),
  ('08', '1', 48, 1, 'REFUERZO');
insert into tipoaplicaciondosis (CveTipoAplicacionDosis, Descripcion) values
  (1, 'APLICADA EN LA UNIDAD'), (2, 'APLICADA EN OTRA INSTITUCION');
-- Weight and height verdicts, as frmDictamenMed numbers its options (weight 1 obesity ... 7 severe
-- wasting; height 1 tall ... 7 severely short).
insert into catindpeso (CveIndPeso, Descripcion) values
  (1, 'OBESIDAD'), (2, 'SOBREPESO'), (3, 'PESO NORMAL CON POSIBLE RIESGO DE SOBREPESO'), (4, 'PESO IDEAL'),
  (5, 'PESO NORMAL'), (6, 'EMACIACION'), (7, 'EMACIACION SEVERA');
insert into catindtalla (CveIndTalla, Descripcion) values
  (1, 'TALLA ALTA'), (2, 'TALLA NORMAL (+2)'), (3, 'TALLA NORMAL (+1)'), (4, 'TALLA IDEAL'), (5, 'TALLA NORMAL (-1)'),
  (6, 'TALLA BAJA'), (7, 'TALLA BAJA SEVERA');
-- WHO tables (frmTablasOMS): Genero H / M; weight by length or stature (cm) and by age (Meses),
-- height by age in months (UnidadTiempo M); the columns are -3 ... +3 standard deviations.
insert into catpesooms (Medida, Genero, TipoTabla, EmaciacionSevera, Emaciacion, Normal, Ideal, NormalCPRS, Sobrepeso, Obesidad)
select v.Medida, v.Genero, t.TipoTabla, v.a, v.b, v.c, v.d, v.e, v.f, v.g
from (values
  (50, 'H', 2.6, 2.8, 3.0, 3.3, 3.6, 4.0, 4.3), (60, 'H', 4.7, 5.1, 5.5, 6.0, 6.5, 7.1, 7.8),
  (70, 'H', 6.8, 7.3, 7.9, 8.6, 9.3, 10.1, 11.0), (80, 'H', 8.6, 9.2, 9.9, 10.8, 11.7, 12.8, 13.9),
  (90, 'H', 10.6, 11.3, 12.2, 13.2, 14.4, 15.7, 17.0), (100, 'H', 12.7, 13.6, 14.6, 15.9, 17.3, 18.9, 20.6),
  (50, 'M', 2.6, 2.8, 3.1, 3.4, 3.7, 4.0, 4.5), (60, 'M', 4.5, 4.9, 5.4, 5.9, 6.4, 7.1, 7.8),
  (70, 'M', 6.6, 7.1, 7.7, 8.4, 9.1, 10.0, 11.0), (80, 'M', 8.4, 9.0, 9.7, 10.6, 11.5, 12.6, 13.9),
  (90, 'M', 10.4, 11.2, 12.1, 13.1, 14.3, 15.7, 17.2), (100, 'M', 12.6, 13.5, 14.6, 15.9, 17.3, 19.0, 20.9))
  as v (Medida, Genero, a, b, c, d, e, f, g)
cross join (values ('Longitud'), ('Estatura')) as t (TipoTabla);
insert into catpesooms (Medida, Genero, TipoTabla, EmaciacionSevera, Emaciacion, Normal, Ideal, NormalCPRS, Sobrepeso, Obesidad) values
  (0, 'H', 'Meses', 2.1, 2.5, 2.9, 3.3, 3.9, 4.4, 5.0), (6, 'H', 'Meses', 5.7, 6.4, 7.1, 7.9, 8.8, 9.8, 10.9),
  (12, 'H', 'Meses', 6.9, 7.7, 8.6, 9.6, 10.8, 12.0, 13.3), (24, 'H', 'Meses', 8.6, 9.7, 10.8, 12.2, 13.6, 15.3, 17.1),
  (36, 'H', 'Meses', 10.0, 11.3, 12.7, 14.3, 16.2, 18.3, 20.7), (48, 'H', 'Meses', 11.2, 12.7, 14.4, 16.3, 18.6, 21.2, 24.2),
  (60, 'H', 'Meses', 12.4, 14.1, 16.0, 18.3, 21.0, 24.2, 27.9),
  (0, 'M', 'Meses', 2.0, 2.4, 2.8, 3.2, 3.7, 4.2, 4.8), (6, 'M', 'Meses', 5.1, 5.7, 6.5, 7.3, 8.2, 9.3, 10.6),
  (12, 'M', 'Meses', 6.3, 7.0, 7.9, 8.9, 10.1, 11.5, 13.1), (24, 'M', 'Meses', 8.1, 9.0, 10.2, 11.5, 13.0, 14.8, 17.0),
  (36, 'M', 'Meses', 9.6, 10.8, 12.2, 13.9, 15.8, 18.1, 20.9), (48, 'M', 'Meses', 10.9, 12.3, 14.0, 16.1, 18.5, 21.5, 25.2),
  (60, 'M', 'Meses', 12.1, 13.7, 15.8, 18.2, 21.2, 24.9, 29.5);
insert into cattallaoms (Edad, Genero, UnidadTiempo, TallaBajaSevera, TallaBaja, Normal, Ideal, NormalI, NormalII, Alta) values
  (0, 'H', 'M', 44.2, 46.1, 48.0, 49.9, 51.8, 53.7, 55.6), (6, 'H', 'M', 61.2, 63.3, 65.5, 67.6, 69.8, 71.9, 74.0),
  (12, 'H', 'M', 68.6, 71.0, 73.4, 75.7, 78.1, 80.5, 82.9), (24, 'H', 'M', 78.0, 81.0, 84.1, 87.1, 90.2, 93.2, 96.3),
  (36, 'H', 'M', 85.0, 88.7, 92.4, 96.1, 99.8, 103.5, 107.2), (48, 'H', 'M', 90.7, 94.9, 99.1, 103.3, 107.5, 111.7, 115.9),
  (60, 'H', 'M', 96.1, 100.7, 105.3, 110.0, 114.6, 119.2, 123.9),
  (0, 'M', 'M', 43.6, 45.4, 47.3, 49.1, 51.0, 52.9, 54.7), (6, 'M', 'M', 58.9, 61.2, 63.5, 65.7, 68.0, 70.3, 72.5),
  (12, 'M', 'M', 66.3, 68.9, 71.4, 74.0, 76.6, 79.2, 81.7), (24, 'M', 'M', 76.7, 80.0, 83.2, 86.4, 89.6, 92.9, 96.1),
  (36, 'M', 'M', 83.6, 87.4, 91.2, 95.1, 98.9, 102.7, 106.5), (48, 'M', 'M', 89.8, 94.1, 98.4, 102.7, 107.0, 111.3, 115.7),
  (60, 'M', 'M', 95.2, 99.9, 104.7, 109.4, 114.2, 118.9, 123.7);

-- ===================== Staff (Personal) =====================
insert into tbl_catcategoria (iCveCategoria, cDescCategoria, iCveClasificacion, cDescClasificacion) values
  (1, 'DIRECTORA', 1, 'DIRECTIVO'), (2, 'EDUCADORA', 2, 'PEDAGOGICO'), (3, 'ASISTENTE EDUCATIVA', 2, 'PEDAGOGICO'),
  (4, 'ENFERMERA', 3, 'SALUD'), (5, 'NUTRICIONISTA', 3, 'SALUD'), (6, 'COCINERA', 4, 'ALIMENTACION'),
  (7, 'AUXILIAR DE INTENDENCIA', 5, 'SERVICIOS GENERALES');
insert into tbl_catestadocontrato (iCveEstadoContrato, cDescripcion) values
  (1, 'BASE'), (2, 'EVENTUAL'), (3, 'HONORARIOS');
insert into tbl_catidioma (iCveIdioma, cDescripcion) values (1, 'INGLES'), (2, 'FRANCES'), (3, 'NAHUATL'), (4, 'LENGUA DE SEÑAS MEXICANA');
insert into tbl_cattipodocumentocv (iCveTipoDocumento, cDescripcion) values
  (1, 'TITULO PROFESIONAL'), (2, 'CEDULA PROFESIONAL'), (3, 'CERTIFICADO DE ESTUDIOS'), (4, 'CONSTANCIA DE CURSO');
-- Children per person of each category in each room type (numerossala.CveTipoSala: LAC lactantes,
-- MAT maternales, PRE preescolar).
insert into tbl_plantillateorica (iCveCategoria, cCveTipoSala, iNinosPorPersona) values
  (2, 'LAC', 24), (3, 'LAC', 4), (2, 'MAT', 24), (3, 'MAT', 8), (2, 'PRE', 25), (3, 'PRE', 12);

-- ===================== Development evaluation =====================
-- Types: 1 initial, 2 intermediate, 3 final, 6 advanced (maturity).
insert into tbl_evdtipoevaluacion (iCveTipoEvaluacion, cDsTipoEvaluacion) values
  (1, 'Evaluación Inicial'), (2, 'Evaluación Intermedia'), (3, 'Evaluación Final'), (6, 'Evaluación Anticipada');
insert into tbl_evdestatusexamen (cCveEstatus, cDsEstatus) values
  ('01', 'Ausencia del niño'), ('02', 'Incapacidad médica'), ('03', 'Baja del niño');
-- Answers 001, 002 and 003 are the S, A and N of the evaluation reports.
insert into tbl_evdrespuesta (cCveRespuesta, cDsRespuesta, nValorRespuesta, cColorRespuesta) values
  ('001', 'SI LO HACE', 2, 'VERDE'), ('002', 'A VECES', 1, 'AMARILLO'), ('003', 'NO LO HACE', 0, 'ROJO');
insert into tbl_evdarea (cCveArea, cDsArea) values
  ('01', 'PERSONAL SOCIAL'), ('02', 'LENGUAJE'), ('03', 'MOTRIZ GRUESA'), ('04', 'MOTRIZ FINA'),
  ('05', 'DESARROLLO PERSONAL Y SOCIAL'), ('06', 'LENGUAJE Y COMUNICACION'), ('07', 'PENSAMIENTO MATEMATICO'),
  ('08', 'EXPLORACION Y CONOCIMIENTO DEL MUNDO'), ('09', 'EXPRESION Y APRECIACION ARTISTICAS'),
  ('10', 'DESARROLLO FISICO Y SALUD');
-- One exam per room (ages in months); 013-018 are the preschool fields of frmImpEvaluacionPreescolares.
insert into tbl_evdexamen (cCveExamen, cDsExamen, cCveNumeroSala, iMesInicial, iMesFinal) values
  ('001', 'LACTANTES A', '101', 0, 6), ('002', 'LACTANTES B', '102', 7, 12), ('003', 'LACTANTES C', '103', 13, 18),
  ('004', 'MATERNAL A', '104', 19, 24), ('005', 'MATERNAL B1', '105', 25, 30), ('006', 'MATERNAL B2', '106', 31, 36),
  ('007', 'MATERNAL C1', '107', 37, 42), ('008', 'MATERNAL C2', '108', 43, 48), ('009', 'PREESCOLAR 1', '109', 49, 60),
  ('010', 'PREESCOLAR 2', '110', 61, 71),
  ('013', 'DESARROLLO PERSONAL Y SOCIAL', '111', 49, 71), ('014', 'LENGUAJE Y COMUNICACION', '111', 49, 71),
  ('015', 'PENSAMIENTO MATEMATICO', '111', 49, 71), ('016', 'EXPLORACION Y CONOCIMIENTO DEL MUNDO', '111', 49, 71),
  ('017', 'EXPRESION Y APRECIACION ARTISTICAS', '111', 49, 71), ('018', 'DESARROLLO FISICO Y SALUD', '111', 49, 71);
insert into tbl_evdpregunta (cCveExamen, cCvePregunta, cCveArea, cDsPregunta) values
  ('001', '001', '03', 'SOSTIENE LA CABEZA'), ('001', '002', '01', 'SONRIE CUANDO SE LE HABLA'), ('001', '003', '04', 'SIGUE OBJETOS CON LA MIRADA'),
  ('002', '001', '03', 'SE SIENTA SIN APOYO'), ('002', '002', '02', 'BALBUCEA SILABAS'), ('002', '003', '04', 'TOMA OBJETOS CON PINZA'),
  ('003', '001', '03', 'CAMINA SOLO'), ('003', '002', '02', 'DICE DOS PALABRAS'), ('003', '003', '01', 'IMITA GESTOS'),
  ('004', '001', '03', 'SUBE ESCALONES CON AYUDA'), ('004', '002', '02', 'NOMBRA OBJETOS'), ('004', '003', '04', 'APILA TRES CUBOS'),
  ('005', '001', '03', 'CORRE'), ('005', '002', '02', 'UNE DOS PALABRAS'), ('005', '003', '01', 'COME SOLO CON CUCHARA'),
  ('006', '001', '03', 'SALTA CON LOS DOS PIES'), ('006', '002', '02', 'DICE SU NOMBRE'), ('006', '003', '04', 'HACE TRAZOS CIRCULARES'),
  ('007', '001', '03', 'SE PARA EN UN PIE'), ('007', '002', '02', 'FORMA FRASES DE TRES PALABRAS'), ('007', '003', '01', 'JUEGA CON OTROS NIÑOS'),
  ('008', '001', '04', 'COPIA UN CIRCULO'), ('008', '002', '02', 'RESPONDE PREGUNTAS SIMPLES'), ('008', '003', '01', 'SE VISTE CON AYUDA'),
  ('009', '001', '04', 'RECORTA CON TIJERAS'), ('009', '002', '02', 'CUENTA UNA HISTORIA CORTA'), ('009', '003', '01', 'SIGUE REGLAS DE JUEGO'),
  ('010', '001', '04', 'ESCRIBE SU NOMBRE'), ('010', '002', '02', 'DESCRIBE UNA IMAGEN'), ('010', '003', '03', 'BRINCA LA CUERDA'),
  ('013', '001', '05', 'EXPRESA SUS EMOCIONES'), ('013', '002', '05', 'RESPETA TURNOS'),
  ('014', '001', '06', 'NARRA SUCESOS'), ('014', '002', '06', 'RECONOCE SU NOMBRE ESCRITO'),
  ('015', '001', '07', 'CUENTA HASTA DIEZ'), ('015', '002', '07', 'COMPARA TAMAÑOS'),
  ('016', '001', '08', 'OBSERVA Y DESCRIBE SERES VIVOS'), ('016', '002', '08', 'CONOCE SU COMUNIDAD'),
  ('017', '001', '09', 'CANTA Y BAILA'), ('017', '002', '09', 'DIBUJA LIBREMENTE'),
  ('018', '001', '10', 'COORDINA MOVIMIENTOS AL CORRER'), ('018', '002', '10', 'PRACTICA HABITOS DE HIGIENE');

-- ===================== Withdrawal survey (frmBajasEncuesta) =====================
-- TipoRespuesta 1: a check box; an Excluyente answer clears the others of its category.
insert into tbl_encbajacategoria (IdCategoria, Orden, Categoria) values
  (1, 1, 'MOTIVOS DEL SERVICIO'), (2, 2, 'MOTIVOS PERSONALES');
insert into tbl_encbajapregunta (IdPregunta, Orden, Pregunta, Excluyente, TipoRespuesta) values
  (1, 1, 'INSATISFACCION CON LA ATENCION', false, 1), (2, 2, 'HORARIO DEL SERVICIO', false, 1),
  (3, 3, 'NINGUNO DEL SERVICIO', true, 1),
  (4, 1, 'CAMBIO DE DOMICILIO', false, 1), (5, 2, 'CAMBIO DE EMPLEO', false, 1), (6, 3, 'NINGUNO PERSONAL', true, 1);
insert into tbl_encbajacategoriapregunta (IdCategoriaPregunta, IdCategoria, IdPregunta) values
  (1, 1, 1), (2, 1, 2), (3, 1, 3), (4, 2, 4), (5, 2, 5), (6, 2, 6);

-- ===================== Menu permissions (frmMain) =====================
-- One per permission number an item of frmMain's menu carries in its Tag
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
-- The OIDs the program generates (usp_createoidfactory: new permissions, profiles ...) follow the shipped ones.
select setval(pg_get_serial_sequence('oidfactory', 'oid'), 100);

-- ===================== PlaCA catalogues =====================
-- The food-planning catalogues a unit plans, buys and reports with (plainest working form).
-- Regimens 1 and 2 are the infants (bottle feeds), 3 to 5 the complementary feeding, 6 and 7
-- transition, 8 and 9 normal (Framework's EPca_CatRegimenAlimenticio); ages in months and days,
-- the bands of frmAdministrarCenso's captions.
insert into tbl_pca_catregimenalimenticio (iCveCatRegimenAlimenticio, cDescripcion, cEdad, iMesInicial, iDiaInicial, iMesFinal, iDiaFinal) values
  (1, 'LACTANTES I', '0 A 3 MESES', 0, 0, 3, 31), (2, 'LACTANTES II', '4 A 5 MESES', 4, 0, 5, 31),
  (3, 'COMPLEMENTARIA I', '6 MESES', 6, 0, 6, 31), (4, 'COMPLEMENTARIA II', '7 MESES', 7, 0, 7, 31),
  (5, 'COMPLEMENTARIA III', '8 A 9 MESES', 8, 0, 9, 31), (6, 'TRANSICION I', '10 MESES', 10, 0, 10, 31),
  (7, 'TRANSICION II', '11 MESES', 11, 0, 11, 31), (8, 'NORMAL I', '12 A 35 MESES', 12, 0, 35, 31),
  (9, 'NORMAL II', '36 A 72 MESES', 36, 0, 72, 31);
insert into tbl_pca_cattiempoalimentacion (iCveCatTiempoAlimentacion, cDescripcion) values
  (1, 'TOMA I'), (2, 'TOMA II'), (3, 'TOMA III'), (4, 'TOMA IV'), (5, 'TOMA V'), (6, 'HIDRATACION I'), (7, 'HIDRATACION II'),
  (8, 'DESAYUNO'), (9, 'COMIDA'), (10, 'MERIENDA'), (11, 'COLACION MATUTINA'), (12, 'COLACION VESPERTINA'),
  (13, 'COLACION REFRIGERADA I'), (14, 'COLACION REFRIGERADA II');
-- The 72 meal times of the census (EPca_HorarioAlimentacion): regimen, meal, hour and calorie range,
-- keyed as Pca_CensoDao reads them (the transition regimens' HIDRATACION I are 64 and 65).
insert into tbl_pca_horarioalimentacion (iCveHorarioAlimentacion, iCveCatRegimenAlimenticio, iCveCatTiempoAlimentacion,
  cHoraProgramada, iKilocaloriasMinimo, iKilocaloriasMaximo, cDescripcion) values
  (1, 1, 1, '07:30', 0, 0, 'LACTANTES I TOMA I'), (2, 1, 2, '09:30', 0, 0, 'LACTANTES I TOMA II'), (3, 1, 6, '10:30', 0, 0, 'LACTANTES I HIDRATACION I'),
  (4, 1, 3, '11:30', 0, 0, 'LACTANTES I TOMA III'), (5, 1, 4, '13:30', 0, 0, 'LACTANTES I TOMA IV'), (6, 1, 5, '15:30', 0, 0, 'LACTANTES I TOMA V'),
  (7, 2, 1, '07:30', 0, 0, 'LACTANTES II TOMA I'), (8, 2, 2, '09:30', 0, 0, 'LACTANTES II TOMA II'), (9, 2, 6, '10:30', 0, 0, 'LACTANTES II HIDRATACION I'),
  (10, 2, 3, '11:30', 0, 0, 'LACTANTES II TOMA III'), (11, 2, 4, '13:30', 0, 0, 'LACTANTES II TOMA IV'), (12, 2, 5, '15:30', 0, 0, 'LACTANTES II TOMA V'),
  (13, 3, 8, '08:00', 250, 350, 'COMPLEMENTARIA I DESAYUNO'), (14, 3, 1, '10:00', 0, 0, 'COMPLEMENTARIA I TOMA I'), (15, 3, 6, '11:00', 0, 0, 'COMPLEMENTARIA I HIDRATACION I'),
  (16, 3, 9, '12:00', 350, 450, 'COMPLEMENTARIA I COMIDA'), (17, 3, 2, '13:30', 0, 0, 'COMPLEMENTARIA I TOMA II'), (18, 3, 7, '14:30', 0, 0, 'COMPLEMENTARIA I HIDRATACION II'),
  (19, 3, 3, '16:30', 0, 0, 'COMPLEMENTARIA I TOMA III'), (20, 3, 4, '17:30', 0, 0, 'COMPLEMENTARIA I TOMA IV'), (21, 4, 8, '08:00', 250, 350, 'COMPLEMENTARIA II DESAYUNO'),
  (22, 4, 1, '10:00', 0, 0, 'COMPLEMENTARIA II TOMA I'), (23, 4, 6, '11:00', 0, 0, 'COMPLEMENTARIA II HIDRATACION I'), (24, 4, 9, '12:00', 350, 450, 'COMPLEMENTARIA II COMIDA'),
  (25, 4, 2, '13:30', 0, 0, 'COMPLEMENTARIA II TOMA II'), (26, 4, 7, '14:30', 0, 0, 'COMPLEMENTARIA II HIDRATACION II'), (27, 4, 10, '15:30', 200, 300, 'COMPLEMENTARIA II MERIENDA'),
  (28, 4, 3, '16:30', 0, 0, 'COMPLEMENTARIA II TOMA III'), (29, 4, 4, '17:30', 0, 0, 'COMPLEMENTARIA II TOMA IV'), (30, 5, 8, '08:00', 250, 350, 'COMPLEMENTARIA III DESAYUNO'),
  (31, 5, 1, '10:00', 0, 0, 'COMPLEMENTARIA III TOMA I'), (32, 5, 6, '11:00', 0, 0, 'COMPLEMENTARIA III HIDRATACION I'), (33, 5, 9, '12:00', 350, 450, 'COMPLEMENTARIA III COMIDA'),
  (34, 5, 2, '13:30', 0, 0, 'COMPLEMENTARIA III TOMA II'), (35, 5, 7, '14:30', 0, 0, 'COMPLEMENTARIA III HIDRATACION II'), (36, 5, 10, '15:30', 200, 300, 'COMPLEMENTARIA III MERIENDA'),
  (37, 5, 3, '16:30', 0, 0, 'COMPLEMENTARIA III TOMA III'), (38, 5, 4, '17:30', 0, 0, 'COMPLEMENTARIA III TOMA IV'), (39, 6, 8, '08:00', 250, 350, 'TRANSICION I DESAYUNO'),
  (40, 6, 1, '10:00', 0, 0, 'TRANSICION I TOMA I'), (64, 6, 6, '11:00', 0, 0, 'TRANSICION I HIDRATACION I'), (41, 6, 9, '12:30', 350, 450, 'TRANSICION I COMIDA'),
  (42, 6, 2, '14:00', 0, 0, 'TRANSICION I TOMA II'), (43, 6, 7, '15:00', 0, 0, 'TRANSICION I HIDRATACION II'), (44, 6, 13, '15:30', 100, 150, 'TRANSICION I COLACION REFRIGERADA I'),
  (45, 6, 10, '16:30', 200, 300, 'TRANSICION I MERIENDA'), (46, 6, 3, '17:30', 0, 0, 'TRANSICION I TOMA III'), (47, 6, 14, '18:30', 100, 150, 'TRANSICION I COLACION REFRIGERADA II'),
  (48, 7, 8, '08:00', 250, 350, 'TRANSICION II DESAYUNO'), (49, 7, 1, '10:00', 0, 0, 'TRANSICION II TOMA I'), (65, 7, 6, '11:00', 0, 0, 'TRANSICION II HIDRATACION I'),
  (50, 7, 9, '12:30', 350, 450, 'TRANSICION II COMIDA'), (51, 7, 2, '14:00', 0, 0, 'TRANSICION II TOMA II'), (52, 7, 7, '15:00', 0, 0, 'TRANSICION II HIDRATACION II'),
  (53, 7, 13, '15:30', 100, 150, 'TRANSICION II COLACION REFRIGERADA I'), (54, 7, 10, '16:30', 200, 300, 'TRANSICION II MERIENDA'), (55, 7, 3, '17:30', 0, 0, 'TRANSICION II TOMA III'),
  (56, 7, 14, '18:30', 100, 150, 'TRANSICION II COLACION REFRIGERADA II'), (57, 8, 8, '08:30', 250, 350, 'NORMAL I DESAYUNO'), (58, 8, 11, '10:30', 100, 150, 'NORMAL I COLACION MATUTINA'),
  (59, 8, 9, '13:00', 350, 450, 'NORMAL I COMIDA'), (60, 8, 12, '15:00', 100, 150, 'NORMAL I COLACION VESPERTINA'), (61, 8, 13, '15:30', 100, 150, 'NORMAL I COLACION REFRIGERADA I'),
  (62, 8, 10, '17:00', 200, 300, 'NORMAL I MERIENDA'), (63, 8, 14, '18:30', 100, 150, 'NORMAL I COLACION REFRIGERADA II'), (66, 9, 8, '08:30', 250, 350, 'NORMAL II DESAYUNO'),
  (67, 9, 11, '10:30', 100, 150, 'NORMAL II COLACION MATUTINA'), (68, 9, 9, '13:00', 350, 450, 'NORMAL II COMIDA'), (69, 9, 12, '15:00', 100, 150, 'NORMAL II COLACION VESPERTINA'),
  (70, 9, 13, '15:30', 100, 150, 'NORMAL II COLACION REFRIGERADA I'), (71, 9, 10, '17:00', 200, 300, 'NORMAL II MERIENDA'), (72, 9, 14, '18:30', 100, 150, 'NORMAL II COLACION REFRIGERADA II');
insert into tbl_pca_catunidadmedida (iCveCatUnidadMedida, cDescripcion, cAbreviatura) values
  (1, 'GRAMO', 'G'), (2, 'MILILITRO', 'ML'), (3, 'PIEZA', 'PZA'), (4, 'KILOGRAMO', 'KG'), (5, 'LITRO', 'L');
insert into tbl_pca_catgrupoalimenticio (iCveCatGrupoAlimenticio, cDescripcion) values
  (1, 'CEREALES Y TUBERCULOS'), (2, 'LEGUMINOSAS'), (3, 'ALIMENTOS DE ORIGEN ANIMAL'), (4, 'VERDURAS'), (5, 'FRUTAS'),
  (6, 'LECHE Y FORMULAS LACTEAS'), (7, 'AGUA'), (8, 'GRASAS Y AZUCARES');
-- Ingredients (4 is the water of a bottle, PlacaBuscarFormulaModProtSegCmd; 6 the salt the RDS
-- report rounds up), with the substitution group whose ingredients may replace them.
insert into tbl_pca_catingrediente (iCveIngrediente, cDescripcion, cClaveCBA, iCveCatGrupoAlimenticio, iCveCatUnidadMedida, iCveCatGrupoSustitucion) values
  (1, 'FORMULA LACTEA DE INICIO', '010.000.0001', 6, 1, null), (2, 'FORMULA LACTEA DE CONTINUACION', '010.000.0002', 6, 1, null),
  (3, 'LECHE EN POLVO', '010.000.0003', 6, 1, null), (4, 'AGUA PURIFICADA', '010.000.0004', 7, 2, null),
  (5, 'ARROZ', '010.000.0005', 1, 1, 1), (6, 'SAL YODADA', '010.000.0006', 8, 1, null),
  (7, 'ZANAHORIA', '010.000.0007', 4, 1, 2), (8, 'CALABACITA', '010.000.0008', 4, 1, 2),
  (9, 'PECHUGA DE POLLO', '010.000.0009', 3, 1, 3), (10, 'HUEVO', '010.000.0010', 3, 1, 3),
  (11, 'FRIJOL', '010.000.0011', 2, 1, 4), (12, 'TORTILLA DE MAIZ', '010.000.0012', 1, 1, 1),
  (13, 'PAN BLANCO', '010.000.0013', 1, 1, 1), (14, 'ACEITE VEGETAL', '010.000.0014', 8, 2, null),
  (15, 'AZUCAR', '010.000.0015', 8, 1, null), (16, 'AVENA', '010.000.0016', 1, 1, 1),
  (17, 'MANZANA', '010.000.0017', 5, 1, 5), (18, 'PLATANO', '010.000.0018', 5, 1, 5),
  (19, 'LECHE ENTERA', '010.000.0019', 6, 2, null), (20, 'PAPA', '010.000.0020', 1, 1, 1);
insert into tbl_pca_catingredientesustitucion (iCveCatIngredienteSustitucion, iCveCatGrupoSustitucion, cDescripcion) values
  (1, 1, 'PASTA PARA SOPA'), (2, 1, 'PAN INTEGRAL'), (3, 2, 'CHAYOTE'), (4, 2, 'EJOTE'), (5, 3, 'PESCADO'),
  (6, 3, 'CARNE DE RES'), (7, 4, 'LENTEJA'), (8, 4, 'GARBANZO'), (9, 5, 'PAPAYA'), (10, 5, 'MELON');
-- Dishes: type 1 drinks and 2 dishes take the fruit assigned to a menu, 3 take none. The bottle
-- dishes of each formula come in 120 and 150 ml (the second is the 150 ml reserve's).
insert into tbl_pca_catplatillo (iCveCatPlatillo, cDescripcion, iTipoPlatillo, dKilocalorias) values
  (1, 'FORMULA DE INICIO 120 ML', 3, 80), (2, 'FORMULA DE INICIO 150 ML', 3, 100),
  (3, 'FORMULA DE CONTINUACION 120 ML', 3, 85), (4, 'FORMULA DE CONTINUACION 150 ML', 3, 105),
  (5, 'LECHE 120 ML', 3, 80), (6, 'LECHE 150 ML', 3, 100), (7, 'AGUA NATURAL', 3, 0), (8, 'AGUA DE FRUTA', 1, 40),
  (9, 'PAPILLA DE FRUTA', 2, 60), (10, 'PAPILLA DE ARROZ CON ZANAHORIA', 3, 300), (11, 'PURE DE CALABACITA CON POLLO', 3, 400),
  (12, 'AVENA CON LECHE', 3, 300), (13, 'HUEVO REVUELTO CON TORTILLA', 3, 320), (14, 'SOPA DE ARROZ', 3, 380),
  (15, 'POLLO CON VERDURAS', 3, 420), (16, 'FRIJOLES DE LA OLLA CON TORTILLA', 3, 400), (17, 'PAN CON LECHE', 3, 250),
  (18, 'FRUTA PICADA', 2, 120), (19, 'PURE DE PAPA', 3, 380), (20, 'TORTITAS DE PAPA CON HUEVO', 3, 330);
-- Portion of each ingredient per child (grams or millilitres).
insert into tbl_pca_platilloingrediente (iCveCatPlatillo, iCveIngrediente, dCantidad, iGramos) values
  (1, 4, 120, 120), (1, 1, 16.8, 17), (2, 4, 150, 150), (2, 1, 21, 21), (3, 4, 120, 120), (3, 2, 16.8, 17),
  (4, 4, 150, 150), (4, 2, 21, 21), (5, 4, 120, 120), (5, 3, 15, 15), (6, 4, 150, 150), (6, 3, 19, 19),
  (7, 4, 120, 120), (8, 4, 200, 200), (8, 15, 5, 5), (9, 17, 80, 80),
  (10, 5, 15, 15), (10, 7, 40, 40), (10, 4, 80, 80), (11, 8, 50, 50), (11, 9, 30, 30), (11, 14, 2, 2), (11, 6, 0.3, 0),
  (12, 16, 20, 20), (12, 19, 150, 150), (12, 15, 5, 5), (13, 10, 50, 50), (13, 12, 30, 30), (13, 14, 3, 3), (13, 6, 0.3, 0),
  (14, 5, 30, 30), (14, 7, 10, 10), (14, 14, 3, 3), (14, 6, 0.3, 0), (15, 9, 60, 60), (15, 8, 40, 40), (15, 7, 30, 30),
  (15, 14, 3, 3), (15, 6, 0.3, 0), (16, 11, 30, 30), (16, 12, 30, 30), (16, 6, 0.3, 0), (17, 13, 30, 30), (17, 19, 150, 150),
  (18, 18, 60, 60), (19, 20, 60, 60), (19, 19, 20, 20), (19, 6, 0.3, 0), (20, 20, 50, 50), (20, 10, 30, 30), (20, 14, 3, 3);
-- The menu cycle: menus 1 to 40, the blocks of ten PlacaGenerarPlaneacionCmd plans from menus 1, 11,
-- 21 and 31 (two weeks each). Menu n serves at each meal time one dish by the meal and the regimen,
-- the main dishes alternating over the menus. Key n * 100 + meal time.
insert into tbl_pca_menu (iCveMenu, iNumeroMinuta, iConsecutivo, iCveCatRegimenAlimenticio, iCveHorarioAlimentacion, iCveCatPlatillo)
select n * 100 + h.iCveHorarioAlimentacion, n, n, h.iCveCatRegimenAlimenticio, h.iCveHorarioAlimentacion,
       case when h.iCveCatTiempoAlimentacion <= 5 then
              (case h.iCveCatRegimenAlimenticio when 1 then 1 when 2 then 3 else 5 end) + (case when h.iCveCatTiempoAlimentacion <= 2 then 0 else 1 end)
            when h.iCveCatTiempoAlimentacion = 6 then 7
            when h.iCveCatTiempoAlimentacion in (7, 12) then 8
            when h.iCveCatTiempoAlimentacion = 8 and h.iCveCatRegimenAlimenticio <= 5 then case n % 2 when 1 then 10 else 12 end
            when h.iCveCatTiempoAlimentacion = 8 then case n % 3 when 1 then 13 when 2 then 20 else 12 end
            when h.iCveCatTiempoAlimentacion = 9 and h.iCveCatRegimenAlimenticio <= 5 then case n % 2 when 1 then 11 else 19 end
            when h.iCveCatTiempoAlimentacion = 9 then case n % 3 when 1 then 15 when 2 then 14 else 16 end
            when h.iCveCatTiempoAlimentacion = 10 and h.iCveCatRegimenAlimenticio <= 5 then 9
            when h.iCveCatTiempoAlimentacion in (10, 13) then 17
            else 18 end
from generate_series(1, 40) n cross join tbl_pca_horarioalimentacion h;
-- Fruits: proportion per child for water and for dishes, correction factor; assignment 1 water, 2 dish, 3 both.
insert into tbl_pca_catfrutas (iCveCatFrutas, cDescripcion, dProporcionParaAgua, dProporcionParaPlatillo, dFactorCorreccion,
  iCveCatUnidadMedida, iCveAsignacionAguaPlatillo) values
  (1, 'MANZANA', 30, 80, 1.15, 1, 3), (2, 'PLATANO', 0, 80, 1.30, 1, 2), (3, 'GUAYABA', 40, 80, 1.10, 1, 3),
  (4, 'PAPAYA', 40, 80, 1.35, 1, 3), (5, 'MELON', 50, 80, 1.50, 1, 3), (6, 'NARANJA', 60, 0, 1.40, 1, 1),
  (7, 'SANDIA', 60, 80, 1.60, 1, 3), (8, 'PERA', 30, 80, 1.15, 1, 3);
-- The three stocks (frmIngresaStock's Stock 1 to 3) and what each holds and needs.
insert into tbl_pca_cattipostock (iCveTipoStock, cDescripcion) values
  (1, 'STOCK 1 ABARROTES'), (2, 'STOCK 2 FORMULAS LACTEAS'), (3, 'STOCK 3 RESERVA');
insert into tbl_pca_stockalimentos (iCveStockAlimentos, iCveTipoStock, iCveIngrediente, cRacionNino, cPresentacion,
  dCantidadNecesaria, cUnidadMedidaPresentacion) values
  (1, 1, 5, '30 G', '1 KG', 10, 'KG'), (2, 1, 11, '30 G', '1 KG', 8, 'KG'), (3, 1, 14, '3 ML', '1 L', 5, 'L'),
  (4, 1, 15, '5 G', '1 KG', 5, 'KG'), (5, 1, 16, '20 G', '1 KG', 4, 'KG'), (6, 2, 1, '21 G', '0.8 KG', 6, 'KG'),
  (7, 2, 2, '21 G', '0.8 KG', 6, 'KG'), (8, 2, 3, '19 G', '1 KG', 6, 'KG'), (9, 3, 4, '150 ML', '20 L', 100, 'L'),
  (10, 3, 6, '1 G', '1 KG', 2, 'KG');
-- The calendar's non-working days (frmDiasNoLaborables): the official holidays of 2026 and 2027.
insert into dianolaborable (FechaProgramada, Descripcion) values
  ('2026-01-01', 'AÑO NUEVO'), ('2026-02-02', 'DIA DE LA CONSTITUCION'), ('2026-03-16', 'NATALICIO DE BENITO JUAREZ'),
  ('2026-05-01', 'DIA DEL TRABAJO'), ('2026-09-16', 'DIA DE LA INDEPENDENCIA'), ('2026-11-16', 'DIA DE LA REVOLUCION'),
  ('2026-12-25', 'NAVIDAD'), ('2027-01-01', 'AÑO NUEVO'), ('2027-02-01', 'DIA DE LA CONSTITUCION'),
  ('2027-03-15', 'NATALICIO DE BENITO JUAREZ'), ('2027-05-01', 'DIA DEL TRABAJO'), ('2027-09-16', 'DIA DE LA INDEPENDENCIA'),
  ('2027-11-15', 'DIA DE LA REVOLUCION'), ('2027-12-25', 'NAVIDAD');

-- Rooms: the room catalogue (numerossala). Room keys are three digits: 101 to 111 the ordinary
-- rooms by age (109 to 111 preschool, Constants.salasPreescolaresYEspeciales and
-- frmImpEvaluacionPreescolares), 112 to 115 the special rooms (régimen 02, frmCambioSalaArea);
-- frmReportes and frmDocEstadistico list the same keys. The first room starts at 43 days
-- (CtrlPobConsultaSalasComboCmd); the other limits are in months, one room after the other, as
-- the evaluation exams of each room (tbl_evdexamen above) take them.
insert into numerossala (CveNumeroSala, Descripcion, DescripcionCorta, CveTipoSala, EdadMinima, UnidadEdadMinima, EdadMaxima, UnidadEdadMaxima, CveRegimen) values
  ('101', 'LACTANTES A', 'LACT A', 'LAC', 43, 'D', 6, 'M', '01'),
  ('102', 'LACTANTES B', 'LACT B', 'LAC', 7, 'M', 12, 'M', '01'),
  ('103', 'LACTANTES C', 'LACT C', 'LAC', 13, 'M', 18, 'M', '01'),
  ('104', 'MATERNAL A', 'MAT A', 'MAT', 19, 'M', 24, 'M', '01'),
  ('105', 'MATERNAL B1', 'MAT B1', 'MAT', 25, 'M', 30, 'M', '01'),
  ('106', 'MATERNAL B2', 'MAT B2', 'MAT', 31, 'M', 36, 'M', '01'),
  ('107', 'MATERNAL C1', 'MAT C1', 'MAT', 37, 'M', 42, 'M', '01'),
  ('108', 'MATERNAL C2', 'MAT C2', 'MAT', 43, 'M', 48, 'M', '01'),
  ('109', 'PREESCOLAR 1', 'PREESC 1', 'PRE', 49, 'M', 60, 'M', '01'),
  ('110', 'PREESCOLAR 2', 'PREESC 2', 'PRE', 61, 'M', 71, 'M', '01'),
  ('111', 'PREESCOLAR 3', 'PREESC 3', 'PRE', 72, 'M', 83, 'M', '01'),
  ('112', 'ESPECIAL LACTANTES', 'ESP LACT', 'ESP', 43, 'D', 18, 'M', '02'),
  ('113', 'ESPECIAL MATERNALES', 'ESP MAT', 'ESP', 19, 'M', 48, 'M', '02'),
  ('114', 'ESPECIAL PREESCOLAR', 'ESP PREESC', 'ESP', 49, 'M', 83, 'M', '02'),
  ('115', 'ESPECIAL MIXTA', 'ESP MIXTA', 'ESP', 43, 'D', 83, 'M', '02');
