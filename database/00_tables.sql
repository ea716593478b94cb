-- BDSIAG tables (PostgreSQL). One table per entity; names are the SQL Server names lower-cased.
-- Columns: the unit's older tables use names without a type prefix (CURPNino, FechaEmision ...),
-- columns and tables added later keep their prefix (bEnviar, iPrioridad, tbl_* tables ...), as the
-- code reads them by name. Unquoted identifiers, so PostgreSQL folds them to lower case.
-- bEnviar = row still to be sent to central (set on insert/update, cleared by usp_UpdateSync*).

-- ===================== Geography, units, rooms, shifts =====================
create table delegacion (
  CveDelegacion varchar(2) primary key,
  Descripcion varchar(100),
  DescripcionCorta varchar(30)
);
create table subdelegaciones (
  CveDelegacion varchar(2), CveSubdelegacion varchar(2),
  Descripcion varchar(100), Calle varchar(100), NumeroExterior varchar(20), NumeroInterior varchar(20),
  CodigoPostal varchar(5), Colonia varchar(100), Ciudad varchar(100),
  primary key (CveDelegacion, CveSubdelegacion)
);
create table localidad (
  CveDelegacion varchar(2), CveLocalidad varchar(4), Descripcion varchar(100),
  primary key (CveDelegacion, CveLocalidad)
);
create table entidadfederativa (
  CveEntidadFederativa smallint primary key,
  Descripcion varchar(100)
);
create table municipio (
  CveEntidadFederativa smallint, CveMunicipio smallint, Descripcion varchar(100),
  primary key (CveEntidadFederativa, CveMunicipio)
);
create table unidadmedica (
  CveDelegacion varchar(2), CveUnidadMedica varchar(10), Nombre varchar(100),
  primary key (CveDelegacion, CveUnidadMedica)
);
-- The unit itself: one row, written by DBConfig's first configuration.
create table unidad (
  CveNumeroUnidad varchar(4), CveDelegacion varchar(2),
  CveTipoUnidad varchar(2), Nombre varchar(150), CvePresupuestal varchar(20), Capacidad integer,
  CveSubdelegacion varchar(2), NumeroGuia varchar(20), CveUnidadSINDO varchar(20),
  Directora varchar(150), Telefono varchar(30), Extension varchar(10), CorreoElectronico varchar(100),
  Calle varchar(100), NumeroExterior varchar(20), NumeroInterior varchar(20), Colonia varchar(100),
  CodigoPostal varchar(5), UltimaSalaAse varchar(4), UltimaSalaDRARONO varchar(4),
  FechaFinCiclo timestamp, CveEsquema varchar(2), CveLocalidad varchar(4), Cuota double precision,
  RFC varchar(15), DomicilioFiscal varchar(250), DescLocalidad varchar(100), DescRegion varchar(100),
  FechaInicio timestamp, CvePrei varchar(10), HoraEntrada timestamp, HoraSalida timestamp,
  cRegistroPatronal varchar(20), cIncorporacionSEP varchar(50), cRegistroSEP varchar(50),
  iCveEstatus varchar(2), dCierreDefinitivo timestamp,
  primary key (CveNumeroUnidad, CveDelegacion)
);
create table turno (
  CveTurno varchar(2) primary key,
  Descripcion varchar(50)
);
-- Room catalogue (lactantes, maternales, preescolar ...).
create table numerossala (
  CveNumeroSala varchar(4) primary key,
  Descripcion varchar(50), DescripcionCorta varchar(10), CveTipoSala varchar(4),
  EdadMinima smallint, UnidadEdadMinima varchar(10), EdadMaxima smallint, UnidadEdadMaxima varchar(10),
  CveRegimen varchar(4)
);
-- The unit's rooms: capacity and availability.
create table salas (
  CveNumeroSala varchar(4), CveNumeroUnidad varchar(4), CveDelegacion varchar(2),
  Capacidad integer, DispAutorizada integer,
  Inscritos smallint, CambiosMas smallint, CambiosMenos smallint, BecadosSEP smallint,
  SolTramite smallint, DispSugerida smallint, UltimaActualizacion timestamp,
  primary key (CveNumeroSala, CveNumeroUnidad, CveDelegacion)
);
create table salaturno (
  CveNumeroSala varchar(4), CveTurno varchar(2),
  primary key (CveNumeroSala, CveTurno)
);
create table disponibilidadsalas (
  MesInfo varchar(6), CveNumeroSala varchar(4),
  Capacidad integer, Ocupados integer, Disponibles integer,
  primary key (MesInfo, CveNumeroSala)
);
create table dianolaborable (
  FechaProgramada timestamp primary key,
  Descripcion varchar(100)
);

-- ===================== Small catalogues =====================
create table estadocivil (CveEstadoCivil varchar(2) primary key, Descripcion varchar(50));
create table parentesco (
  CveParentesco varchar(2) primary key, Descripcion varchar(50),
  AplicaAsegurado boolean, AplicaAutorizado boolean
);
create table modalidadaseguramiento (CveModalidad varchar(4) primary key, Descripcion varchar(100));
-- One status catalogue shared by requests, children, insured persons and credentials (the codes do not overlap in use).
create table estatus (CveEstatus smallint primary key, Descripcion varchar(50));
create table estatussindo (EstatusSINDO integer primary key, Descripcion varchar(50));
create table tipobaja (CveTipoBaja varchar(2) primary key, Descripcion varchar(50));
create table motivobaja (CveMotivoBaja varchar(2) primary key, Descripcion varchar(100), CveTipoBaja varchar(2));
create table tbl_catmotivocancelacion (iIdMotivoCancelacion smallint primary key, cNombre varchar(100), bActivo boolean);
create table tbl_catmediocancelacion (iIdMedioCancelacion smallint primary key, cNombre varchar(100), bActivo boolean);
create table tbl_catprioridadsolicitud (iId integer primary key, cDescripcion varchar(100), iPrioridad integer, bActivo boolean);
create table tbl_cattipotutor (iIdCatTipoTutor smallint primary key, cDescripcion varchar(50));
create table tipopersona (CveTipoPersona smallint primary key, Descripcion varchar(50));
create table mano (CveMano smallint primary key, Descripcion varchar(20));
create table dedo (CveDedo smallint primary key, Descripcion varchar(20));
create table grupodocumento (CveGrupoDocumento varchar(2) primary key, Descripcion varchar(100));
create table documento (
  CveGrupoDocumento varchar(2), CveDocumento varchar(4), Descripcion varchar(150), Discapacidad boolean,
  primary key (CveGrupoDocumento, CveDocumento)
);
create table grupodiscapacidad (CveGrupoDiscapacidad varchar(2) primary key, Descripcion varchar(100));
create table discapacidad (
  CveGrupoDiscapacidad varchar(2), CveDiscapacidad varchar(4), Descripcion varchar(150),
  primary key (CveGrupoDiscapacidad, CveDiscapacidad)
);
create table tbl_envtimeout (iCveTimeOut smallint primary key, cDescripcionTimeOut varchar(100), iTimeOut integer);
create table tbl_mensaje (iMensajeId integer primary key, cDescripcion varchar(500));
create table catindpeso (CveIndPeso smallint primary key, Descripcion varchar(50));
create table catindtalla (CveIndTalla smallint primary key, Descripcion varchar(50));
-- WHO growth tables.
create table catpesooms (
  Medida real, Genero varchar(1), TipoTabla varchar(10),
  EmaciacionSevera real, Emaciacion real, Normal real, Ideal real, NormalCPRS real, Sobrepeso real, Obesidad real
);
create table cattallaoms (
  Edad smallint, Genero varchar(1), UnidadTiempo varchar(1),
  TallaBajaSevera real, TallaBaja real, Normal real, Ideal real, NormalI real, NormalII real, Alta real
);
-- Tables behind usp_ReadTablaImc*/TablaPeso*/TablaTalla* (Genero H/M, Tabla = IMC2/IMC5/PESO0/TALLA0/TALLA61).
create table tablapesotalla (
  Genero varchar(1), Tabla varchar(10), Referencia double precision,
  Valor1 double precision, Valor2 double precision, Valor3 double precision, Valor4 double precision, Valor5 double precision,
  Valor6 double precision, Valor7 double precision, Valor8 double precision, Valor9 double precision
);

-- ===================== Access (profiles, users, permissions) =====================
create table oidfactory (OID bigint generated by default as identity primary key, Fecha timestamp default now());
create table personas (
  OIDPersona varchar(40) primary key,
  strNombre varchar(100), strAp_pat varchar(100), strAp_mat varchar(100), strEmail varchar(100), dtFecAlta timestamp
);
create table perfiles (
  OIDPerfil varchar(40) primary key,
  strDescripcion varchar(100), blnIsPermanente smallint
);
create table permisos (
  OIDPermiso varchar(40) primary key,
  strDescripcion varchar(100), MergeIndex smallint
);
create table grupos (
  OIDGrupo varchar(40) primary key,
  Nombre varchar(150), RazonSocial varchar(150), OIDGrupoPadre varchar(40)
);
create table privilegios (
  OIDPerfil varchar(40), OIDGrupo varchar(40), OIDPermiso varchar(40),
  primary key (OIDPerfil, OIDGrupo, OIDPermiso)
);
create table identidad (
  OIDPersona varchar(40), OIDPerfil varchar(40),
  strLogin varchar(50), strPwd varchar(100), dtTiempoVida timestamp, blnIsActivo varchar(1), dtFecPwd varchar(30),
  primary key (OIDPersona, OIDPerfil)
);
create table bitacora (
  OIDBitacora varchar(40) primary key,
  NombreUsuario varchar(100), Tipo varchar(50), Descripcion varchar(1000), Fecha timestamp
);
create table usuarioscliente (
  Usuario varchar(50) primary key, Nombre varchar(100), PrimerApellido varchar(100), SegundoApellido varchar(100)
);
-- Encrypted keys of the units allowed to over-enrol (usp_PermisoUnidad answers whether the key is present).
create table permisounidad (cKey varchar(500) primary key);

-- ===================== Insured, children, requests =====================
create table asegurados (
  NSS varchar(11) primary key,
  ApellidoPaterno varchar(50), ApellidoMaterno varchar(50), Nombre varchar(50),
  Calle varchar(100), NumeroExterior varchar(20), NumeroInterior varchar(20), Colonia varchar(100), CodigoPostal varchar(5),
  CURP varchar(18), Telefono varchar(30), Genero varchar(1),
  FechaBajaSINDO timestamp, PuedeDarBaja boolean, Adscripcion varchar(50), CorreoElectronico varchar(100),
  CveEstadoCivil varchar(2), CveUnidadMedica varchar(10), CveParentesco varchar(2), CveDelegacion varchar(2),
  CveEstatus smallint, CveMovimiento smallint, CveMunicipio smallint, CveEntidadFederativa smallint,
  VerificarDerecho boolean, Adaptacion boolean, EstatusSINDO integer, FechaUltimaVerificacion timestamp,
  Foto bytea, iIdCatTipoTutor smallint, bBecario boolean,
  bEnviar boolean default true
);
create table aseguradossindo (
  NSS varchar(11) primary key,
  DelegacionSINDO varchar(50), RegistroPatronalSINDO varchar(20), NombreAseguradoSINDO varchar(150), FechaRegistro timestamp default now()
);
create table empresaasegurado (
  NSS varchar(11) primary key,
  RegistroPatronal varchar(20), Puesto varchar(100), RazonSocial varchar(150),
  Calle varchar(100), NumeroExterior varchar(20), NumeroInterior varchar(20), Colonia varchar(100), CodigoPostal varchar(5),
  HorarioTrabajoInicio varchar(10), HorarioTrabajoFin varchar(10), Telefono varchar(30), Exts varchar(10),
  Matricula varchar(20), CveModalidad varchar(4), CveMunicipio smallint, CveEntidadFederativa smallint,
  HorarioObservaciones varchar(250),
  bEnviar boolean default true
);
create table tbl_bitacoracambiotipotutor (
  iIdBitacoraCambioTipoTutor integer generated by default as identity primary key,
  dFechaMovimiento timestamp, cMatriculaAnt varchar(20), cRazonSocialAnt varchar(150), cNSSAnt varchar(11),
  iIdCatTipoTutorAnt smallint, cMatriculaNva varchar(20), cRazonSocialNva varchar(150), cNSSNvo varchar(11),
  iIdCatTipoTutorNvo smallint,
  bEnviar boolean default true
);
create table ninos (
  CURPNino varchar(18) primary key,
  ApellidoPaterno varchar(50), ApellidoMaterno varchar(50), Nombre varchar(50),
  FechaNacimiento timestamp, FechaInscripcion timestamp, NSS varchar(11), Genero varchar(1),
  CveEstatus smallint, NumeroModificacion integer, Foto bytea,
  bEnviar boolean default true
);
create table historialfechainscripcion (
  CURPNino varchar(18), FechaInscripcionAnterior timestamp, FechaInscripcionNueva timestamp, FechaCambio timestamp
);
create table solicitudes (
  Anio smallint, Folio numeric(10,0),
  CURPNino varchar(18), FechaEmision timestamp, FechaProbableInscripcion timestamp, FechaOrientacionInicial timestamp,
  Observaciones varchar(500), CveEstatus smallint, FechaInscripcion timestamp, FechaTramite timestamp,
  bEnviar boolean default true,
  iPrioridad integer, cFolioInternet varchar(30), iIdInternet integer, iRedictaminacion integer,
  dFechaCancelacion timestamp, iIdMedioCancelacion smallint, iIdMotivoCancelacion smallint, iCveEstatusAlCancelar smallint,
  bContinuidad boolean, dFechaContinuidad timestamp, iAnioReferenciaContinuidad smallint, iFolioReferenciaContinuidad numeric(10,0),
  bDiscapacidad boolean, cCveNumeroSalaDiscapacidad varchar(4), dFechaExamenNoRequisitado timestamp,
  primary key (Anio, Folio)
);
create table personasautorizadas (
  CvePersonaAutorizada varchar(20) primary key,
  CURP varchar(18), ApellidoPaterno varchar(50), ApellidoMaterno varchar(50), Nombre varchar(50),
  Calle varchar(100), NumeroExterior varchar(20), NumeroInterior varchar(20), Colonia varchar(100), CodigoPostal varchar(5),
  TelefonoCasa varchar(30), TelefonoTrabajo varchar(30), Extension varchar(10),
  CveEntidadFederativa smallint, CveMunicipio smallint, Foto bytea,
  bEnviar boolean default true
);
create table ninosresponsable (
  CURPNino varchar(18), CvePersonaAutorizada varchar(20), CveParentesco varchar(2),
  bEnviar boolean default true,
  primary key (CURPNino, CvePersonaAutorizada)
);
create table credenciales (
  CURPNino varchar(18), Folio smallint,
  FechaEmision timestamp default now(), PuedeImprimirse boolean, CveEstatus smallint, CveTipoPersona smallint,
  NumeroCredencial integer, Foto bytea,
  bEnviar boolean default true,
  primary key (CURPNino, Folio)
);
create table credencialresponsable (
  Folio smallint, CURPNino varchar(18), CvePersonaAutorizada varchar(20),
  bEnviar boolean default true,
  primary key (CURPNino, Folio, CvePersonaAutorizada)
);
create table documentosnino (
  CveDocumento varchar(4), CveGrupoDocumento varchar(2), CURPNino varchar(18),
  bEnviar boolean default true,
  primary key (CURPNino, CveGrupoDocumento, CveDocumento)
);
create table discapacidadesnino (
  CveDiscapacidad varchar(4), CveGrupoDiscapacidad varchar(2), CURPNino varchar(18),
  Consecutivo integer, FechaInicioDiscapacidad timestamp, FechaFinDiscapacidad timestamp,
  bEnviar boolean default true,
  primary key (CURPNino, CveGrupoDiscapacidad, CveDiscapacidad, Consecutivo)
);
create table salasnino (
  CURPNino varchar(18), MesIngreso varchar(6), CveTurno varchar(2),
  CveNumeroSala varchar(4), CveNumeroUnidad varchar(4), CveDelegacion varchar(2), FechaRegistro timestamp,
  bEnviar boolean default true,
  primary key (CURPNino, MesIngreso)
);
-- Monthly room-change proposals (usp_CreateSalasNinoCambio*).
create table salasninocambio (
  CURPNino varchar(18), Mes smallint, Anio varchar(4),
  CveNumeroSala varchar(4), CveNumeroSalaSiguiente varchar(4), CveTurno varchar(2), Continuidad boolean,
  primary key (CURPNino, Anio, Mes)
);

-- ===================== Attendance, withdrawals =====================
create table asistencias (
  Consecutivo integer, Fecha timestamp, MesIngreso varchar(6), CURPNino varchar(18),
  EsManual smallint, Hora varchar(8), CveTipoPersona smallint,
  bEnviar boolean default true,
  primary key (Consecutivo, Fecha, MesIngreso, CURPNino)
);
create table asistenciaspersonasaut (
  MesIngreso varchar(6), Fecha timestamp, Consecutivo integer, CURPNino varchar(18), CvePersonaAutorizada varchar(20),
  bEnviar boolean default true,
  primary key (MesIngreso, Fecha, Consecutivo, CURPNino)
);
create table justificaciones (
  MesIngreso varchar(6), CURPNino varchar(18), Fecha timestamp, Observaciones varchar(500),
  bEnviar boolean default true,
  primary key (MesIngreso, CURPNino, Fecha)
);
create table bajas (
  Consecutivo integer, CURPNino varchar(18),
  FechaBaja timestamp, FechaReingreso timestamp, CveTipoBaja varchar(2), CveMotivoBaja varchar(2), Observaciones varchar(500),
  bEnviar boolean default true,
  primary key (Consecutivo, CURPNino)
);
create table tbl_encbajaprogramacion (
  Id integer generated by default as identity primary key,
  Anio smallint, Folio numeric(10,0), Baja timestamp, CveMotivoBaja varchar(2),
  CapturadaDirectora boolean, CapturaDirectora timestamp,
  bEnviar boolean default true
);
create table tbl_encbajacategoria (IdCategoria integer primary key, Orden smallint, Categoria varchar(200));
create table tbl_encbajapregunta (
  IdPregunta integer primary key, Orden smallint, Pregunta varchar(500), Excluyente boolean, TipoRespuesta smallint
);
create table tbl_encbajacategoriapregunta (
  IdCategoriaPregunta integer primary key, IdCategoria integer, IdPregunta integer
);
create table tbl_encbajarespuesta (
  IdProgramacion integer, IdCategoriaPregunta integer, Respuesta boolean, RespuestaAbierta varchar(1000),
  bEnviar boolean default true,
  primary key (IdProgramacion, IdCategoriaPregunta)
);

-- ===================== Health: exams, growth, vaccines =====================
create table examenmedico (
  CURPNino varchar(18) primary key,
  FechaExamen timestamp, ControlCrecimiento boolean, Inmunizaciones boolean, Alergias boolean, Convulsiones boolean,
  Fimicos boolean, Cardiopatia boolean, Oncologicos boolean, Endocrinos boolean, Hemofilicos boolean, Sordera boolean,
  Otros boolean, OtrosAntecedentes varchar(500), EdadMadre integer, G varchar(5), P varchar(5), C varchar(5), A varchar(5),
  ControlPrenatal boolean, ControlPrenatalComplicaciones varchar(500), Vaginal boolean, Abdominal boolean,
  MotivoCesarea varchar(500), HipoxiaNeonatal boolean, Apgar varchar(10), PesoPerinatal numeric(6,3), TallaPerinatal varchar(10),
  Incubadora varchar(50), SenoMaterno boolean, Formula boolean, Mixta boolean, Destete varchar(50), Ablactacion varchar(50),
  AntecedentesPersonales varchar(1000), Peso varchar(10), Talla varchar(10), PC varchar(10), FC varchar(10), FR varchar(10),
  Temperatura varchar(10), ExpNeurologica boolean, Cabeza boolean, CavOral boolean, Cuello boolean, Torax boolean,
  Abdomen boolean, Genitales boolean, Ano boolean, Extremidades boolean, Osteomuscular boolean, Piel boolean,
  DesPsicomotor boolean, Diagnostico varchar(1000), Apto boolean, NuevoExamen boolean, NombreMedico varchar(150),
  Matricula varchar(20), FechaEmision timestamp, FechaProximaRevaloracion timestamp, MotivoEdicion varchar(500),
  Apgar5Minutos varchar(10), RegurgitacionesOxigeno boolean, AplicacionMedicamentos boolean,
  EnfermedadCirculatorioCardiopatia boolean, AlimentacionEnteral boolean, ReposoInmovilizacion boolean,
  EnfermedadTransmisible boolean, PadecimientoNoControlado boolean, ValoracionEspecialista boolean,
  EstudiosLaboratorio boolean, HeridaContinuidadTejido boolean, CondicionesPermanentes boolean,
  IndicacionesParaAtencion varchar(1000), ValoracionOtraEspecialidad boolean, EspecifiqueOtraEspecialidad varchar(500),
  PresentaDiscapacidad boolean, ReuneCondicionesColumna varchar(500), FisicaMotriz boolean, Intelectual boolean,
  Sensorial boolean, MentalPsicosocial boolean, RequiereRehabilitacion boolean, EspecifiqueRehabilitacion varchar(500),
  MedicoCveDelegacion varchar(2), MedicoCveUnidadMedica varchar(10), MedicoCedulaProfesional varchar(20),
  bEnviar boolean default true
);
create table dictamenmedico (
  CURPNino varchar(18), FechaRevisionMedica timestamp,
  CveIndTalla smallint, CveIndPeso smallint, Observaciones varchar(1000), RequiereRevaloracion boolean, FechaRevaloracion timestamp,
  bEnviar boolean default true,
  primary key (CURPNino, FechaRevisionMedica)
);
create table ninostallapeso (
  CURPNino varchar(18), FechaMedicion timestamp,
  Peso numeric(6,3), Talla numeric(6,2), Observaciones varchar(1000), Acciones varchar(1000),
  TipoPeso integer, TipoTalla integer, CveIndPeso smallint, CveIndTalla smallint, PC numeric(6,2),
  bEnviar boolean default true,
  primary key (CURPNino, FechaMedicion)
);
create table tipovacuna (CveTipoVacuna integer primary key, Descripcion varchar(100));
create table vacuna (
  CveVacuna varchar(4) primary key, Descripcion varchar(100), Enfermedad varchar(200), CveTipoVacuna integer, Icono varchar(50)
);
create table esquemavacunacion (
  CveEsquemaVacunacion integer primary key, Descripcion varchar(100), FechaInicio timestamp, Actual boolean
);
create table dosis (
  CveVacuna varchar(4), CveDosis varchar(4), Meses smallint, CveEsquemaVacunacion integer, Descripcion varchar(50),
  bEnviar boolean default true,
  primary key (CveVacuna, CveDosis, CveEsquemaVacunacion)
);
create table cartillavacunacion (
  CURPNino varchar(18), CveVacuna varchar(4), CveDosis varchar(4),
  FechaProg timestamp, FechaAplic timestamp, Observaciones varchar(500), CveEsquemaVacunacion integer,
  CveTipoAplicacionDosis integer, Reprogramada boolean,
  bEnviar boolean default true,
  primary key (CURPNino, CveVacuna, CveDosis)
);
create table tipoaplicaciondosis (CveTipoAplicacionDosis integer primary key, Descripcion varchar(50));
-- Cell positions of vaccines/doses in the Excel report templates (usp_ReadRptCartillaVacunacion, usp_ReadInfoReporteInmunizaciones).
create table configreporteexcel (
  CveReporteExcel integer, CveVacuna varchar(4), CveDosis varchar(4), Fila integer, Columna integer,
  primary key (CveReporteExcel, CveVacuna, CveDosis)
);

-- ===================== Development evaluation (EvD) =====================
create table tbl_evdtipoevaluacion (iCveTipoEvaluacion smallint primary key, cDsTipoEvaluacion varchar(100));
create table tbl_evdestatusexamen (cCveEstatus varchar(2) primary key, cDsEstatus varchar(50));
create table tbl_evdexamen (
  cCveExamen varchar(10) primary key, cDsExamen varchar(200), cCveNumeroSala varchar(4), iMesInicial smallint, iMesFinal smallint
);
create table tbl_evdarea (cCveArea varchar(4) primary key, cDsArea varchar(200));
create table tbl_evdpregunta (
  cCveExamen varchar(10), cCvePregunta varchar(10), cCveArea varchar(4), cDsPregunta varchar(500),
  primary key (cCveExamen, cCvePregunta)
);
create table tbl_evdrespuesta (
  cCveRespuesta varchar(3) primary key, cDsRespuesta varchar(50), nValorRespuesta numeric(5,2), cColorRespuesta varchar(20)
);
create table tbl_evdprogramacionninoexamen (
  iConsecutivo smallint, cCveExamen varchar(10), cCURPNino varchar(18), iCveTipoEvaluacion smallint,
  dProgramadoDel timestamp, dProgramadoAl timestamp, dFechaAplicacion timestamp,
  cCveEstatus varchar(2), lAplicado smallint, cObservacion varchar(1000), cObservacionEliminada varchar(1000),
  cCveNumeroSala varchar(4),
  bEnviar boolean default true,
  primary key (iConsecutivo, cCveExamen, cCURPNino, iCveTipoEvaluacion)
);
create table tbl_evdrespuestaexamen (
  iConsecutivo smallint, cCveExamen varchar(10), cCURPNino varchar(18), cCvePregunta varchar(10), iCveTipoEvaluacion smallint,
  cCveRespuesta varchar(3), cObservacion varchar(1000), lActivo boolean,
  bEnviar boolean default true,
  primary key (iConsecutivo, cCveExamen, cCURPNino, cCvePregunta, iCveTipoEvaluacion)
);

-- ===================== Staff (Ipe) =====================
create table tbl_catcategoria (
  iCveCategoria smallint primary key, cDescCategoria varchar(100), iCveClasificacion smallint, cDescClasificacion varchar(100)
);
create table tbl_catestadocontrato (iCveEstadoContrato smallint primary key, cDescripcion varchar(50));
create table tbl_catidioma (iCveIdioma smallint primary key, cDescripcion varchar(50));
create table tbl_cattipodocumentocv (iCveTipoDocumento smallint primary key, cDescripcion varchar(100));
create table tbl_personal (
  cCurp varchar(18) primary key,
  cNss varchar(11), cNombre varchar(50), cApellidoPaterno varchar(50), cApellidoMaterno varchar(50), cCveEstadoCivil varchar(2),
  cCalle varchar(100), cNumeroExterior varchar(20), cNumeroInterior varchar(20), cCodigoPostal varchar(5), cColonia varchar(100),
  iCveEntidadFederativa smallint, iCveMunicipio smallint, cTelefono varchar(30), cTelefonoCelular varchar(30),
  cCorreoElectronico varchar(100), iCveEstadoContrato smallint, iCveEstatus smallint, iCveCategoria smallint,
  cCveNumeroSala varchar(4), cObservaciones varchar(500), dFechaAlta timestamp, dFechaBaja timestamp, cCveTurno varchar(2),
  bEnviar boolean default true
);
create table tbl_personalbaja (
  iConsecutivo integer, cCurp varchar(18), dFechaBaja timestamp,
  bEnviar boolean default true,
  primary key (iConsecutivo, cCurp)
);
create table tbl_personalingreso (
  cMes varchar(2), iFolio smallint, cAnio varchar(4), cCurp varchar(18), dFechaIngreso timestamp,
  bEnviar boolean default true,
  primary key (cMes, iFolio, cAnio)
);
create table tbl_personalsala (
  iConsecutivo integer, cCurp varchar(18), cCveNumeroSala varchar(4), dFechaInicio timestamp, dFechaFin timestamp,
  bEnviar boolean default true,
  primary key (iConsecutivo, cCurp)
);
create table tbl_personaldatosacademicos (
  iCveDatoAcademico integer generated by default as identity primary key,
  cCurp varchar(18), dPeriodoDesde timestamp, dPeriodoHasta timestamp, cCarrera varchar(150), cInstitucion varchar(150),
  iCveTipoDocumento smallint, iEstatus smallint,
  bEnviar boolean default true
);
create table tbl_personaldatoscomplementarios (
  iCveDatoComplementario integer generated by default as identity primary key,
  cCurp varchar(18), dPeriodoDesde timestamp, dPeriodoHasta timestamp, cCurso varchar(150), cLugar varchar(150),
  iHoras smallint, iCveTipoDocumento smallint, iEstatus smallint,
  bEnviar boolean default true
);
create table tbl_personalexperienciaprof (
  iCveExperienciaProfesional integer generated by default as identity primary key,
  cCurp varchar(18), dPeriodoDesde timestamp, dPeriodoHasta timestamp, cCompania varchar(150), cPuesto varchar(150),
  cFunciones varchar(500), cReferencia varchar(150), cTelefono varchar(30), iEstatus smallint,
  bEnviar boolean default true
);
create table tbl_personalidiomas (
  iCvePersonalIdiomas integer generated by default as identity primary key,
  cCurp varchar(18), iCveIdioma smallint, cCentroEstudios varchar(150),
  iPorcHablado smallint, iPorcEscrito smallint, iPorcComprension smallint, iPorcLectura smallint, iEstatus smallint,
  bEnviar boolean default true
);
create table tbl_indicadorpersonal (
  iConsecutivo integer, cCurp varchar(18), dFecha timestamp, cHora varchar(8), bEsManual boolean,
  bEnviar boolean default true,
  primary key (iConsecutivo, cCurp, dFecha)
);
-- Staff plan per category and room type (usp_IpeReadPersTeorica*).
create table tbl_plantillateorica (
  iCveCategoria smallint, cCveTipoSala varchar(4), iNinosPorPersona integer,
  primary key (iCveCategoria, cCveTipoSala)
);

-- ===================== Fingerprints, biometrics =====================
-- Children's and authorised persons' fingerprints.
create table tbl_digitalhuella (
  cCurp varchar(18), iMano integer, iDedo integer,
  iHuella bytea, dFechaRegistro timestamp, iCveTipoPersona integer, bEstatus boolean,
  primary key (cCurp, iMano, iDedo)
);
create table tbl_personalhuella (
  cCurp varchar(18), iMano integer, iDedo integer,
  iHuella bytea, dFechaRegistro timestamp, bEstatus boolean,
  primary key (cCurp, iMano, iDedo)
);
create table licbiometricos (
  CveExtractor varchar(100), CveMatcher varchar(100), ActivadoExtractor boolean, ActivadoMatcher boolean
);

-- ===================== Logs, versions, sync =====================
create table bitacoracierre (
  ID integer generated by default as identity primary key,
  FechaCierre timestamp default now(), MesCierre varchar(6), Estatus boolean,
  bEnviar boolean default true
);
create table bitacoracierreunidad (
  IdCierre integer generated by default as identity primary key, FechaInicio timestamp, FechaCierre timestamp
);
create table bitacoraenvios (
  ID_Bitacora integer generated by default as identity primary key,
  Fecha_Envio timestamp, MesInfo varchar(6), TipoDocumento varchar(10), Folio varchar(50), Estatus integer,
  EstatusEnvio smallint, Suspension integer,
  bEnviar boolean default true
);
create table bitacorageneracionreporte (
  idReporte varchar(20), MesReporte varchar(6), PeriodoReporte integer,
  FechaEmision timestamp, FechaUltimaGeneracion timestamp,
  primary key (idReporte, MesReporte, PeriodoReporte)
);
create table bitacorahistoricosync (
  IdBitacora integer generated by default as identity primary key,
  TransaccionOrigen varchar(100), CveResultadoTransaccion integer, MensajeTransaccion varchar(4000),
  InstruccionTransaccion text, VersionServer integer, Fecha timestamp default now()
);
create table controlhistorico (Cuarteto integer, NombreTabla varchar(100), Fecha timestamp default now());
create table procesos (Proceso varchar(50) primary key, Fecha timestamp);
-- Program/database versions (usp_CreateVersionOID, usp_UpdateVersion, usp_ReadSyncVersion); Actual = 1 marks the current one.
create table version (
  OIDVersion varchar(20) primary key, Descripcion varchar(200), Fecha timestamp default now(), Actual integer,
  bEnviar boolean default true
);
-- Last data version received from central (usp_CreateVersion, usp_ReadVersion).
create table dataversionserver (Version integer primary key, Fecha timestamp default now());
create table dataversion (
  IdDataVersion integer generated by default as identity primary key,
  Version numeric, Comando text, Fecha timestamp default now()
);
create table dataversionunidad (
  IdDataVersionUnidad integer generated by default as identity primary key,
  Version varchar(20), Fecha timestamp, Comando text, Parametros varchar(500), Ejecutado boolean default false
);
create table instalacionserviciowin (
  Version varchar(20), Fecha timestamp default now(), Estatus boolean default true
);
-- Per-table record counts exchanged with central (usp_ReadCountTablasSync / ups_UpdateTablasSync).
create table tablassync (
  cTabla varchar(100) primary key,
  iNumRegistrosCliente integer, iNumRegistrosCentral integer, bMigradaCompleta boolean
);
-- Recovery of a unit's data from central (usp_RecuperacionGuarderia, usp_*RCG_TablasEnviar*).
create table rcg_tablasenviar (
  uIdSolicitud uuid, cTabla varchar(100), cEstado varchar(20), bEnviada boolean default false,
  cCveDelegacion varchar(2), cCveNumeroUnidad varchar(4), cCveEsquema varchar(2), cCveLocalidad varchar(4),
  dFecha timestamp default now(),
  primary key (uIdSolicitud, cTabla)
);
-- Rights-validity periods and their log (RRE_*).
create table rre_vigengiaderechoscierres (
  iPeriodo integer, iMes integer, iAnio integer,
  dFechaInicio timestamp, dFechaFin timestamp, bCerrado boolean, bNotificacionEnviada boolean,
  primary key (iPeriodo, iMes, iAnio)
);
create table rre_bitacoravigencia (
  cCURPNino varchar(18), iMes integer, iAnio integer, iPeriodo integer, cCveNumeroSala varchar(4),
  iEstatusSindo integer, dFecha timestamp default now(),
  primary key (cCURPNino, iMes, iAnio, iPeriodo)
);

-- ===================== Nutrition (Pca) =====================
create table tbl_pca_parametros (
  iCveParametro smallint primary key, dPlaneacion timestamp, dPrimeraMinuta timestamp,
  iMinutasPorCiclo smallint, iMinutasPorPeriodo smallint, cDescripcion varchar(200)
);
create table tbl_pca_catregimenalimenticio (
  iCveCatRegimenAlimenticio smallint primary key, cDescripcion varchar(100), cEdad varchar(50),
  iMesInicial integer, iDiaInicial integer, iMesFinal integer, iDiaFinal integer
);
create table tbl_pca_cattiempoalimentacion (iCveCatTiempoAlimentacion smallint primary key, cDescripcion varchar(100));
create table tbl_pca_horarioalimentacion (
  iCveHorarioAlimentacion integer primary key, iCveCatRegimenAlimenticio smallint, iCveCatTiempoAlimentacion smallint,
  cHoraProgramada varchar(10), iKilocaloriasMinimo integer, iKilocaloriasMaximo integer, cDescripcion varchar(100)
);
create table tbl_pca_catgrupoalimenticio (iCveCatGrupoAlimenticio smallint primary key, cDescripcion varchar(100));
create table tbl_pca_catunidadmedida (iCveCatUnidadMedida smallint primary key, cDescripcion varchar(50), cAbreviatura varchar(10));
create table tbl_pca_catingrediente (
  iCveIngrediente integer primary key, cDescripcion varchar(200), cClaveCBA varchar(20), iCveCatGrupoAlimenticio smallint,
  iCveCatUnidadMedida smallint, iCveCatGrupoSustitucion integer
);
create table tbl_pca_catingredientesustitucion (
  iCveCatIngredienteSustitucion integer primary key, iCveCatGrupoSustitucion integer, cDescripcion varchar(200)
);
create table tbl_pca_catplatillo (
  iCveCatPlatillo integer primary key, cDescripcion varchar(200), iTipoPlatillo integer, dKilocalorias numeric(10,2)
);
create table tbl_pca_platilloingrediente (
  iCveCatPlatillo integer, iCveIngrediente integer, dCantidad numeric(10,3), iGramos integer,
  primary key (iCveCatPlatillo, iCveIngrediente)
);
create table tbl_pca_menu (
  iCveMenu integer primary key, iNumeroMinuta integer, iConsecutivo integer, iCveCatRegimenAlimenticio smallint,
  iCveHorarioAlimentacion integer, iCveCatPlatillo integer
);
create table tbl_pca_catfrutas (
  iCveCatFrutas integer primary key, cDescripcion varchar(100), dProporcionParaAgua numeric(10,3),
  dProporcionParaPlatillo numeric(10,3), dFactorCorreccion numeric(10,3), iCveCatUnidadMedida smallint,
  iCveAsignacionAguaPlatillo integer
);
create table tbl_pca_cattipostock (iCveTipoStock integer primary key, cDescripcion varchar(100));
create table tbl_pca_stockalimentos (
  iCveStockAlimentos integer primary key, iCveTipoStock integer, iCveIngrediente integer, cRacionNino varchar(50),
  cPresentacion varchar(50), dCantidadNecesaria numeric(12,3), cUnidadMedidaPresentacion varchar(20)
);
create table tbl_pca_catproveedor (
  iCveCatProveedor integer generated by default as identity primary key,
  cEmpresa varchar(200), cRepresentante varchar(200), cGiro varchar(200), cRFC varchar(15), cDomicilio varchar(300),
  cCedEmpadronamiento varchar(50), bEliminado boolean default false,
  bEnviar boolean default true
);
create table tbl_pca_formulamodprotseg (
  iCvePresentacionFormula integer generated by default as identity primary key,
  iTipoFormula integer, iCveCatPlatillo integer, iNumeroBiberones integer, dCantidadAgua numeric(10,3),
  dCantidadFormula numeric(10,3), dActualizacion timestamp default now()
);
create table tbl_pca_hidratacion (
  iCvePresentacionHidratacion integer generated by default as identity primary key,
  iCveCatPlatillo integer, iNumeroBiberones integer, iNumeroTazas integer, dActualizacion timestamp default now()
);
create table tbl_pca_ninoformulalechematerna (
  cCURPNino varchar(18) primary key, cNombreLacteo varchar(100), iTotalRacion integer, iNumeroBiberones integer
);
-- The unit key columns (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad) travel with the synced Pca rows.
create table tbl_pca_concentradoraciones (
  iCveConcentradoRaciones integer generated by default as identity primary key,
  CveNumeroUnidad varchar(4), CveDelegacion varchar(2), CveEsquema varchar(2), CveLocalidad varchar(4),
  dFechaCreacion timestamp, dFechaInicio timestamp, dFechaFin timestamp, bPlaneado boolean, bAutomatico boolean,
  bEnviar boolean default true
);
create table tbl_pca_censo (
  iCveCenso integer generated by default as identity primary key,
  CveNumeroUnidad varchar(4), CveDelegacion varchar(2), CveEsquema varchar(2), CveLocalidad varchar(4),
  iCveConcentradoRaciones integer, bEditado boolean,
  bEnviar boolean default true
);
create table tbl_pca_censo_detalle (
  iCveCensoDetalle integer generated by default as identity primary key,
  CveNumeroUnidad varchar(4), CveDelegacion varchar(2), CveEsquema varchar(2), CveLocalidad varchar(4),
  iCveCenso integer, iCveHorarioAlimentacion integer, iAsistencias integer,
  bEnviar boolean default true
);
create table tbl_pca_ordencompra (
  iCveOrdenCompra integer generated by default as identity primary key,
  CveNumeroUnidad varchar(4), CveDelegacion varchar(2), CveEsquema varchar(2), CveLocalidad varchar(4),
  dFechaElaboracion timestamp, dFechaSurtido timestamp, iCveOpcionSurtido integer, bOrdenCerrada boolean default false,
  bEnviar boolean default true
);
create table tbl_pca_minutadesarrollada (
  iCveMinutaDesarrollada integer generated by default as identity primary key,
  CveNumeroUnidad varchar(4), CveDelegacion varchar(2), CveEsquema varchar(2), CveLocalidad varchar(4),
  iNumeroMinuta integer, iCveConcentradoRaciones integer, dFechaElaboracion timestamp, dFechaAplicacion timestamp,
  bFrutaAsignada boolean default false, iCveOrdenCompra integer, iEstatusSustitucion integer, iEstatusIntercambio smallint,
  bEnviar boolean default true
);
create table tbl_pca_minutadesarrollada_detalle (
  iCveMinutaDesarrollada_Detalle integer generated by default as identity primary key,
  CveNumeroUnidad varchar(4), CveDelegacion varchar(2), CveEsquema varchar(2), CveLocalidad varchar(4),
  iCveMinutaDesarrollada integer, iCveMenuPlatilloDesarrollado integer, iCveIngrediente integer,
  iCveCatIngredienteSustitucion integer, iCveCatRegimenAlimenticio smallint, iCveCatPlatillo integer,
  iCveHorarioAlimentacion integer, iCveCatTiempoAlimentacion smallint, iCveMenu integer,
  dCantidadIngredienteOriginal numeric(12,3), dCantidadIngredienteSustituido numeric(12,3), iAsistentes integer,
  cHoraProgramada varchar(10), cClasificacionReporteMinuta varchar(50),
  bEnviar boolean default true
);
create table tbl_pca_controlfrutasminutadesarrollada (
  iCveControlFrutasMinutaDesarrollada integer generated by default as identity primary key,
  CveNumeroUnidad varchar(4), CveDelegacion varchar(2), CveEsquema varchar(2), CveLocalidad varchar(4),
  iCveMinutaDesarrollada_Detalle integer, iCveCatFrutas integer, dProporcion numeric(10,3),
  bEnviar boolean default true
);
create table tbl_pca_intercambiotiempoalimentacion (
  iCveIntercambioTiempoAlimentacion integer generated by default as identity primary key,
  CveNumeroUnidad varchar(4), CveDelegacion varchar(2), CveEsquema varchar(2), CveLocalidad varchar(4),
  iCveMinutaDesarrollada integer, iCveHorarioAlimentacion integer, iCveMenu integer, dFechaIntercambio timestamp,
  bEnviar boolean default true
);
create table tbl_pca_ordencompra_detalle (
  iCveOrdenCompra_Detalle integer generated by default as identity primary key,
  CveNumeroUnidad varchar(4), CveDelegacion varchar(2), CveEsquema varchar(2), CveLocalidad varchar(4),
  iCveOrdenCompra integer, iCveIngrediente integer, iCveCatIngredienteSustitucion integer, iCveCatFrutas integer,
  dFechaUtilizacionLunes timestamp, dFechaUtilizacionMartes timestamp, dFechaUtilizacionMiercoles timestamp,
  dFechaUtilizacionJueves timestamp, dFechaUtilizacionViernes timestamp,
  dCantidadLunes numeric(12,3), dCantidadMartes numeric(12,3), dCantidadMiercoles numeric(12,3),
  dCantidadJueves numeric(12,3), dCantidadViernes numeric(12,3), dCantidadTotal numeric(12,3),
  dCantidadPresentacion numeric(12,3), dCantidadSurtida numeric(12,3), dCantidadRecibida numeric(12,3),
  dCostoUnitario numeric(12,2), dCostoTotal numeric(12,2), cObservaciones varchar(500), iCveCatProveedor integer,
  bEnviar boolean default true
);
create table tbl_pca_stockalimentos_detalle (
  iCveStockAlimentosDetalle integer generated by default as identity primary key,
  CveNumeroUnidad varchar(4), CveDelegacion varchar(2), CveEsquema varchar(2), CveLocalidad varchar(4),
  iCveStockAlimentos integer, cPresentacion varchar(50), dExistencia numeric(12,3), dFechaEntrada timestamp,
  bEnviar boolean default true
);
create table tbl_pca_movimientosstock (
  iCveMovimientosStock integer generated by default as identity primary key,
  CveNumeroUnidad varchar(4), CveDelegacion varchar(2), CveEsquema varchar(2), CveLocalidad varchar(4),
  cFolio varchar(20), cJustificacion varchar(500), iCveStockAlimentosDetalle integer, dCantidad numeric(12,3),
  dFecha timestamp default now(), bTipoMovimiento boolean,
  bEnviar boolean default true
);
