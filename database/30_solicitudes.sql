-- Enrolment requests (solicitudes): register, modify, process, cancel and list them.
-- DAO: Inscripcion/SolicitudDao.2.cs. A request is keyed by year and folio; its status is one of
-- estatus (1 registered, 2 in process, 3 enrolled, 5 ... as the commands set them). The folio the
-- screens show is twelve characters: delegation (2), unit (4), two-digit year, folio (4)
-- (frmAcciones splits it that way). Updates keep a column where its parameter comes null (the
-- commands send partial DTOs: UPDATE_SOLICITUD_TRAMITE_PRIORIZADA sends status, keys and date).

-- ===================== Helpers =====================
create or replace function ins_folio(p_anio smallint, p_folio numeric)
returns varchar language sql stable as $$
  select (coalesce((select u.CveDelegacion || u.CveNumeroUnidad from unidad u limit 1), '')
          || lpad((p_anio % 100)::text, 2, '0') || lpad(p_folio::bigint::text, 4, '0'))::varchar;
$$;

-- Full name (first name first) of an insured person.
create or replace function ins_nombre_asegurado(p_nss varchar)
returns varchar language sql stable as $$
  select trim(concat_ws(' ', nullif(trim(a.Nombre), ''), nullif(trim(a.ApellidoPaterno), ''),
                        nullif(trim(a.ApellidoMaterno), '')))::varchar
  from asegurados a where a.NSS = p_nss;
$$;

-- The room of a request's child: its latest room record, else the special room of a disability
-- request, else the unit's room of its age at the probable enrolment date.
create or replace function ins_sala_solicitud(p_curp varchar, p_bdiscapacidad boolean, p_saladisc varchar, p_fecha timestamp)
returns varchar language sql stable as $$
  select coalesce(sala_actual_nino(p_curp),
                  case when p_bdiscapacidad then nullif(trim(p_saladisc), '') end,
                  (select sala_por_edad(n.FechaNacimiento, coalesce(p_fecha, now()::timestamp)) from ninos n where n.CURPNino = p_curp))::varchar;
$$;

create or replace function ins_desc_sala(p_cvenumerosala varchar)
returns varchar language sql stable as $$
  select n.Descripcion::varchar from numerossala n where n.CveNumeroSala = p_cvenumerosala;
$$;

-- ===================== Writes =====================
-- CREATE_OID: the next folio of the year.
create or replace function usp_readsolicitudoidfolio(p_ianio integer)
returns integer language sql stable as $$
  select (coalesce(max(s.Folio), 0) + 1)::integer from solicitudes s where s.Anio = p_ianio;
$$;

create or replace function usp_createsolicitud(p_ianio smallint, p_nfolio numeric, p_ccurpnino varchar,
  p_dfechaemision timestamp, p_dfechaprobableinscripcion timestamp, p_dfechaorientacioninicial timestamp,
  p_dfechainscripcion timestamp, p_cobservaciones varchar, p_icveestatus smallint, p_cfoliointernet varchar,
  p_iidinternet integer, p_iredictaminacion integer, p_iprioridad integer, p_dfechatramite timestamp,
  p_dfechacancelacion timestamp, p_ianioreferenciacontinuidad integer default null,
  p_ifolioreferenciacontinuidad integer default null, p_bdiscapacidad boolean default false,
  p_ccvenumerosaladiscapacidad varchar default null)
returns void language sql as $$
  insert into solicitudes (Anio, Folio, CURPNino, FechaEmision, FechaProbableInscripcion, FechaOrientacionInicial,
    FechaInscripcion, Observaciones, CveEstatus, cFolioInternet, iIdInternet, iRedictaminacion, iPrioridad,
    FechaTramite, dFechaCancelacion, iAnioReferenciaContinuidad, iFolioReferenciaContinuidad,
    bContinuidad, bDiscapacidad, cCveNumeroSalaDiscapacidad, bEnviar)
  values (p_ianio, p_nfolio, p_ccurpnino, p_dfechaemision, p_dfechaprobableinscripcion, p_dfechaorientacioninicial,
    p_dfechainscripcion, p_cobservaciones, p_icveestatus, p_cfoliointernet, p_iidinternet, p_iredictaminacion,
    p_iprioridad, p_dfechatramite, p_dfechacancelacion, p_ianioreferenciacontinuidad, p_ifolioreferenciacontinuidad,
    case when p_ifolioreferenciacontinuidad is not null then true end,
    coalesce(p_bdiscapacidad, false), nullif(trim(p_ccvenumerosaladiscapacidad), ''), true);
$$;

create or replace function usp_updatesolicitud(p_icveestatus smallint, p_ianio smallint, p_nfolio numeric,
  p_dfechaemision timestamp default null, p_dfechaprobableinscripcion timestamp default null,
  p_dfechaorientacioninicial timestamp default null, p_dfechainscripcion timestamp default null,
  p_cobservaciones varchar default null, p_ccurpnino varchar default null, p_iredictaminacion integer default null,
  p_iprioridad integer default null, p_dfechatramite timestamp default null, p_dfechacancelacion timestamp default null,
  p_iidmediocancelacion smallint default null, p_iidmotivocancelacion smallint default null,
  p_icveestatusalcancelar smallint default null, p_bcontinuidad boolean default null,
  p_dfechacontinuidad timestamp default null, p_ianioreferenciacontinuidad smallint default null,
  p_nfolioreferenciacontinuidad numeric default null, p_bdiscapacidad boolean default null,
  p_ccvenumerosaladiscapacidad varchar default null, p_dfechaexamennorequisitado timestamp default null)
returns void language sql as $$
  update solicitudes set
    CveEstatus = coalesce(p_icveestatus, CveEstatus),
    FechaEmision = coalesce(p_dfechaemision, FechaEmision),
    FechaProbableInscripcion = coalesce(p_dfechaprobableinscripcion, FechaProbableInscripcion),
    FechaOrientacionInicial = coalesce(p_dfechaorientacioninicial, FechaOrientacionInicial),
    FechaInscripcion = coalesce(p_dfechainscripcion, FechaInscripcion),
    Observaciones = coalesce(p_cobservaciones, Observaciones),
    CURPNino = coalesce(p_ccurpnino, CURPNino),
    iRedictaminacion = coalesce(p_iredictaminacion, iRedictaminacion),
    iPrioridad = coalesce(p_iprioridad, iPrioridad),
    FechaTramite = coalesce(p_dfechatramite, FechaTramite),
    dFechaCancelacion = coalesce(p_dfechacancelacion, dFechaCancelacion),
    iIdMedioCancelacion = coalesce(p_iidmediocancelacion, iIdMedioCancelacion),
    iIdMotivoCancelacion = coalesce(p_iidmotivocancelacion, iIdMotivoCancelacion),
    iCveEstatusAlCancelar = coalesce(p_icveestatusalcancelar, iCveEstatusAlCancelar),
    bContinuidad = coalesce(p_bcontinuidad, bContinuidad),
    dFechaContinuidad = coalesce(p_dfechacontinuidad, dFechaContinuidad),
    iAnioReferenciaContinuidad = coalesce(p_ianioreferenciacontinuidad, iAnioReferenciaContinuidad),
    iFolioReferenciaContinuidad = coalesce(p_nfolioreferenciacontinuidad, iFolioReferenciaContinuidad),
    bDiscapacidad = coalesce(p_bdiscapacidad, bDiscapacidad),
    cCveNumeroSalaDiscapacidad = coalesce(nullif(trim(p_ccvenumerosaladiscapacidad), ''), cCveNumeroSalaDiscapacidad),
    dFechaExamenNoRequisitado = coalesce(p_dfechaexamennorequisitado, dFechaExamenNoRequisitado),
    bEnviar = true
  where Anio = p_ianio and Folio = p_nfolio;
$$;

create or replace function usp_deletesolicitud(p_ianio integer, p_nfolio integer)
returns void language sql as $$
  delete from solicitudes where Anio = p_ianio and Folio = p_nfolio;
$$;

-- UPDATE_ESTATUS_SOLICITUD: every request of the child takes the status.
create or replace function usp_updatesolicitudcurp(p_ccveestatus integer, p_ccurpnino varchar)
returns void language sql as $$
  update solicitudes set CveEstatus = p_ccveestatus, bEnviar = true where CURPNino = p_ccurpnino;
$$;

-- UPDATE_ESTATUS_SOLICITUD_NINO: the child's request of the year (the internet one where its
-- folio is given) takes the status and the cancellation and process dates given.
create or replace function usp_updateestatussolicitud(p_ccveestatus integer, p_ccurpnino varchar, p_ianio integer,
  p_cfoliointernet varchar default null, p_dfechacancelacion timestamp default null, p_dfechatramite timestamp default null)
returns void language sql as $$
  update solicitudes set CveEstatus = p_ccveestatus,
         dFechaCancelacion = coalesce(p_dfechacancelacion, dFechaCancelacion),
         FechaTramite = coalesce(p_dfechatramite, FechaTramite), bEnviar = true
  where CURPNino = p_ccurpnino and (p_ianio is null or Anio = p_ianio)
    and (coalesce(p_cfoliointernet, '') = '' or cFolioInternet = p_cfoliointernet);
$$;

create or replace function usp_updatesolicitudfechaexamennorequisitado(p_ianio smallint, p_nfolio numeric,
  p_dfechaexamennorequisitado timestamp)
returns void language sql as $$
  update solicitudes set dFechaExamenNoRequisitado = p_dfechaexamennorequisitado, bEnviar = true
  where Anio = p_ianio and Folio = p_nfolio;
$$;

-- UPDATE_CANCELA_SOLICITUD_TRAMITEEXPIRADO: requests in process (2) whose process date is more
-- than seven working days ago are cancelled (status 4, the status they had kept); the cancelled
-- ones are returned.
create or replace function usp_updsolicitudesvencidasentram()
returns table (CURPNino varchar, Observaciones varchar, Anio smallint, Folio numeric) language sql as $$
  with v as (
    select s.Anio, s.Folio from solicitudes s
    where s.CveEstatus = 2 and s.FechaTramite is not null
      and (select count(*) from generate_series(s.FechaTramite::date + 1, now()::date, interval '1 day') g(d)
           where dnl_dia_laborable(g.d::date)) > 7)
  update solicitudes s set CveEstatus = 4, iCveEstatusAlCancelar = s.CveEstatus,
         dFechaCancelacion = now()::timestamp(0), bEnviar = true
  from v where s.Anio = v.Anio and s.Folio = v.Folio
  returning s.CURPNino, s.Observaciones, s.Anio, s.Folio;
$$;

-- ===================== Sync =====================
create or replace function usp_readsyncsolicitudes()
returns table (Anio smallint, Folio numeric, CURPNino varchar, FechaEmision timestamp, FechaProbableInscripcion timestamp,
  FechaOrientacionInicial timestamp, Observaciones varchar, CveEstatus smallint, FechaInscripcion timestamp,
  FechaTramite timestamp, bEnviar boolean, cFolioInternet varchar, iIdInternet integer, iRedictaminacion integer,
  iPrioridad integer, dFechaCancelacion timestamp, iIdMedioCancelacion smallint, iIdMotivoCancelacion smallint,
  iCveEstatusAlCancelar smallint, bContinuidad boolean, dFechaContinuidad timestamp, iAnioReferenciaContinuidad smallint,
  iFolioReferenciaContinuidad numeric, bDiscapacidad boolean, cCveNumeroSalaDiscapacidad varchar,
  dFechaExamenNoRequisitado timestamp)
language sql stable as $$
  select s.Anio, s.Folio, s.CURPNino, s.FechaEmision, s.FechaProbableInscripcion, s.FechaOrientacionInicial,
         s.Observaciones, s.CveEstatus, s.FechaInscripcion, s.FechaTramite, s.bEnviar, s.cFolioInternet, s.iIdInternet,
         s.iRedictaminacion, s.iPrioridad, s.dFechaCancelacion, s.iIdMedioCancelacion, s.iIdMotivoCancelacion,
         s.iCveEstatusAlCancelar, s.bContinuidad, s.dFechaContinuidad, s.iAnioReferenciaContinuidad,
         s.iFolioReferenciaContinuidad, coalesce(s.bDiscapacidad, false), s.cCveNumeroSalaDiscapacidad,
         s.dFechaExamenNoRequisitado
  from solicitudes s where s.bEnviar is true order by s.Anio, s.Folio;
$$;

create or replace function usp_updatesyncsolicitudes(panio smallint, pfolio integer)
returns void language sql as $$
  update solicitudes set bEnviar = false where Anio = panio and Folio = pfolio;
$$;

-- ===================== Counts and checks =====================
-- COUNT_NOT_ESTATUS_CURSO: the child's requests still in course (registered, in process or
-- enrolled), which bar a new request.
create or replace function usp_readsolicitudestbaja(p_ccurpnino varchar)
returns bigint language sql stable as $$
  select count(*) from solicitudes s where s.CURPNino = p_ccurpnino and s.CveEstatus in (1, 2, 3);
$$;

-- SEARCH_SOLICITUD_INTERNETEXIST: requests that came from this internet request.
create or replace function usp_readsolicitudinternetexist(p_iidinternet integer)
returns integer language sql stable as $$
  select count(*)::integer from solicitudes s where s.iIdInternet = p_iidinternet;
$$;

-- SEARCH_SOLICITUD_CANCELADA: the internet request's requests that were cancelled (status 4).
create or replace function usp_readsolicitudinternetexistcancelada(p_iidinternet integer)
returns integer language sql stable as $$
  select count(*)::integer from solicitudes s
  where s.iIdInternet = p_iidinternet and s.CveEstatus = 4;
$$;

-- GET_FECHA_INICIO_ACTIVIDADES: the date of the unit's first request.
create or replace function usp_readsolicitudfechamin()
returns table (FechaEmision timestamp) language sql stable as $$
  select min(s.FechaEmision) from solicitudes s having count(*) > 0;
$$;

-- ===================== Lists =====================
-- SEARCH_SOLICITUD_NINOS: requests in one of two statuses, filtered by the child's names/CURP.
create or replace function usp_readsolicitud(p_icveestatus integer, p_icveestatus_2 integer default null,
  p_capellidopaterno varchar default null, p_capellidomaterno varchar default null, p_cnombre varchar default null,
  p_ccurpnino varchar default null)
returns table (Folio varchar, CURPNino varchar, ApellidoPaterno varchar, ApellidoMaterno varchar, Nombre varchar,
               TipoTutor varchar, bContinuidad boolean, bDiscapacidad boolean)
language sql stable as $$
  select ins_folio(s.Anio, s.Folio), s.CURPNino, n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre,
         vig_tipotutor(a.iIdCatTipoTutor), s.bContinuidad, coalesce(s.bDiscapacidad, false)
  from solicitudes s
  join ninos n on n.CURPNino = s.CURPNino
  left join asegurados a on a.NSS = n.NSS
  where (s.CveEstatus = p_icveestatus or s.CveEstatus = p_icveestatus_2)
    and (coalesce(p_capellidopaterno, '') = '' or n.ApellidoPaterno ilike '%' || trim(p_capellidopaterno) || '%')
    and (coalesce(p_capellidomaterno, '') = '' or n.ApellidoMaterno ilike '%' || trim(p_capellidomaterno) || '%')
    and (coalesce(p_cnombre, '') = '' or n.Nombre ilike '%' || trim(p_cnombre) || '%')
    and (coalesce(p_ccurpnino, '') = '' or s.CURPNino ilike trim(p_ccurpnino) || '%')
  order by s.Anio, s.Folio;
$$;

-- SEARCH_SOLICITUD_BY_GROUP: one request by year and folio in one of two statuses.
create or replace function usp_readsolicitudbygrupo(p_canio varchar, p_cfolio varchar, p_ccveestatus varchar default null,
  p_ccveestatus_1 varchar default null)
returns table (Anio smallint, Folio numeric, CURPNino varchar, FechaEmision timestamp, FechaProbableInscripcion timestamp,
  FechaOrientacionInicial timestamp, Observaciones varchar, CveEstatus smallint, FechaInscripcion timestamp,
  iRedictaminacion integer, FechaTramite timestamp, cFolioInternet varchar, bDiscapacidad boolean,
  cCveNumeroSalaDiscapacidad varchar, dFechaExamenNoRequisitado timestamp)
language sql stable as $$
  select s.Anio, s.Folio, s.CURPNino, s.FechaEmision, s.FechaProbableInscripcion, s.FechaOrientacionInicial,
         s.Observaciones, s.CveEstatus, s.FechaInscripcion, s.iRedictaminacion, s.FechaTramite, s.cFolioInternet,
         coalesce(s.bDiscapacidad, false), s.cCveNumeroSalaDiscapacidad, s.dFechaExamenNoRequisitado
  from solicitudes s
  where s.Anio::text = trim(p_canio) and trim(p_cfolio) ~ '^[0-9]{1,10}$' and s.Folio = trim(p_cfolio)::numeric
    and (coalesce(p_ccveestatus, '') = '' or s.CveEstatus::text = trim(p_ccveestatus)
         or s.CveEstatus::text = trim(coalesce(p_ccveestatus_1, '')));
$$;

-- SEARCH_SOLICITUD_INS_TRAM_PEN: requests in a status, with the child and its room.
create or replace function usp_readsolicitudinstrampen(p_icveestatus smallint)
returns table (Folio varchar, FechaEmision timestamp, Nombre varchar, CURPNino varchar, Observaciones varchar,
  cFolioInternet varchar, FechaTramite timestamp, FechaInscripcion timestamp, DescripcionSala varchar, TipoTutor varchar)
language sql stable as $$
  select ins_folio(s.Anio, s.Folio), s.FechaEmision, sala_nombre_nino(s.CURPNino), s.CURPNino, s.Observaciones,
         s.cFolioInternet, s.FechaTramite, s.FechaInscripcion,
         ins_desc_sala(ins_sala_solicitud(s.CURPNino, s.bDiscapacidad, s.cCveNumeroSalaDiscapacidad, s.FechaProbableInscripcion)),
         vig_tipotutor(a.iIdCatTipoTutor)
  from solicitudes s
  left join ninos n on n.CURPNino = s.CURPNino
  left join asegurados a on a.NSS = n.NSS
  where s.CveEstatus = p_icveestatus
  order by s.FechaEmision, s.Anio, s.Folio;
$$;

-- SEARCH_SOLICITUD_POR_ESTATUS: the same list with keys, probable date, tutor and room key.
create or replace function usp_readsolicitudporestatus(p_icveestatus smallint)
returns table (Folio varchar, FechaEmision timestamp, Nombre varchar, CURPNino varchar, Observaciones varchar,
  cFolioInternet varchar, FechaTramite timestamp, FechaInscripcion timestamp, DescripcionSala varchar, Anio smallint,
  FolioNumero numeric, FechaProbableInscripcion timestamp, NombreAsegurado varchar, TelefonoAsegurado varchar,
  CorreoElectronicoAsegurado varchar, CveNumeroSala smallint)
language sql stable as $$
  select ins_folio(s.Anio, s.Folio), s.FechaEmision, sala_nombre_nino(s.CURPNino), s.CURPNino, s.Observaciones,
         s.cFolioInternet, s.FechaTramite, s.FechaInscripcion, ins_desc_sala(x.sala), s.Anio, s.Folio,
         s.FechaProbableInscripcion, ins_nombre_asegurado(n.NSS), a.Telefono, a.CorreoElectronico,
         case when x.sala ~ '^[0-9]{1,4}$' then x.sala::smallint end
  from solicitudes s
  left join ninos n on n.CURPNino = s.CURPNino
  left join asegurados a on a.NSS = n.NSS
  cross join lateral (select ins_sala_solicitud(s.CURPNino, s.bDiscapacidad, s.cCveNumeroSalaDiscapacidad,
                                                s.FechaProbableInscripcion) as sala) x
  where s.CveEstatus = p_icveestatus
  order by s.FechaEmision, s.Anio, s.Folio;
$$;

-- SEARCH_SOLICITUD_PENDIENTE: requests in a status with the child, tutor and unit, filtered.
create or replace function usp_readsolicitudobtiene(p_ccveestatus integer, p_cfolio varchar default null,
  p_ccurpnino varchar default null, p_cnss varchar default null, p_cnombrenino varchar default null)
returns table (Folio varchar, CURPNino varchar, NombreNino varchar, NSS varchar, NombreAsegurado varchar,
  TelParticular varchar, TelLaboral varchar, FechaNacimiento timestamp, FechaSolInscripcion timestamp,
  NumeroUnidad varchar, CveDelegacion varchar, FolioInternet varchar, FolioIxdeVio varchar, SalaAtencion varchar,
  CorreoElectronico varchar)
language sql stable as $$
  select ins_folio(s.Anio, s.Folio), s.CURPNino, sala_nombre_nino(s.CURPNino), n.NSS, ins_nombre_asegurado(n.NSS),
         a.Telefono, e.Telefono, n.FechaNacimiento, s.FechaEmision, u.CveNumeroUnidad, u.CveDelegacion,
         s.cFolioInternet, ins_folio(s.Anio, s.Folio),
         ins_desc_sala(ins_sala_solicitud(s.CURPNino, s.bDiscapacidad, s.cCveNumeroSalaDiscapacidad, s.FechaProbableInscripcion)),
         a.CorreoElectronico
  from solicitudes s
  left join ninos n on n.CURPNino = s.CURPNino
  left join asegurados a on a.NSS = n.NSS
  left join empresaasegurado e on e.NSS = n.NSS
  left join lateral (select * from unidad limit 1) u on true
  where (p_ccveestatus is null or s.CveEstatus = p_ccveestatus)
    and (coalesce(p_cfolio, '') = '' or ins_folio(s.Anio, s.Folio) like '%' || trim(p_cfolio) || '%')
    and (coalesce(p_ccurpnino, '') = '' or s.CURPNino ilike trim(p_ccurpnino) || '%')
    and (coalesce(p_cnss, '') = '' or n.NSS like trim(p_cnss) || '%')
    and (coalesce(p_cnombrenino, '') = '' or sala_nombre_nino(s.CURPNino) ilike '%' || trim(p_cnombrenino) || '%')
  order by s.FechaEmision, s.Anio, s.Folio;
$$;

-- SEARCH_SOLICITUD_PENDIENTE_MENOR_FECHA: registered (1) requests emitted before the date.
create or replace function usp_readsolicitudpenmenorfecha(p_dfechaemision timestamp)
returns table (Folio numeric, Anio smallint, CURPNino varchar) language sql stable as $$
  select s.Folio, s.Anio, s.CURPNino from solicitudes s
  where s.CveEstatus = 1 and s.FechaEmision < p_dfechaemision order by s.FechaEmision;
$$;

-- SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA(_ESPECIAL): registered requests whose child belongs
-- to the room (regular requests by age at the probable date, special ones by their room), by
-- priority (lower first) and emission date.
create or replace function usp_readsolicitudespriorizadasporsala(p_ccvenumerosala varchar)
returns table (CURPNino varchar, Anio smallint, Folio numeric, iPrioridad integer) language sql stable as $$
  select s.CURPNino, s.Anio, s.Folio, s.iPrioridad
  from solicitudes s join ninos n on n.CURPNino = s.CURPNino
  where s.CveEstatus = 1 and coalesce(s.bDiscapacidad, false) = false
    and sala_por_edad(n.FechaNacimiento, coalesce(s.FechaProbableInscripcion, now()::timestamp)) = trim(p_ccvenumerosala)
  order by coalesce(s.iPrioridad, 99), s.FechaEmision, s.Anio, s.Folio;
$$;

create or replace function usp_readsolicitudespriorizadasporsalaespecial(p_ccvenumerosala varchar)
returns table (CURPNino varchar, Anio smallint, Folio numeric, iPrioridad integer, bDiscapacidad boolean,
               cCveNumeroSalaDiscapacidad varchar) language sql stable as $$
  select s.CURPNino, s.Anio, s.Folio, s.iPrioridad, true, s.cCveNumeroSalaDiscapacidad
  from solicitudes s
  where s.CveEstatus = 1 and s.bDiscapacidad is true and trim(s.cCveNumeroSalaDiscapacidad) = trim(p_ccvenumerosala)
  order by coalesce(s.iPrioridad, 99), s.FechaEmision, s.Anio, s.Folio;
$$;

-- SEARCH_SOLICITUD_POR_CURP: the child's requests, newest first.
create or replace function usp_readsolicitudporcurp(p_curpnino varchar)
returns table (Anio smallint, Folio numeric, CURPNino varchar, FechaEmision timestamp, FechaProbableInscripcion timestamp,
  FechaOrientacionInicial timestamp, Observaciones varchar, CveEstatus smallint, FechaInscripcion timestamp,
  FechaTramite timestamp, bEnviar boolean, iPrioridad integer, cFolioInternet varchar, iIdInternet integer,
  iRedictaminacion integer, dFechaCancelacion timestamp, iIdMedioCancelacion smallint, iIdMotivoCancelacion smallint,
  iCveEstatusAlCancelar smallint, bContinuidad boolean, dFechaContinuidad timestamp, iAnioReferenciaContinuidad smallint,
  iFolioReferenciaContinuidad numeric, bDiscapacidad boolean, cCveNumeroSalaDiscapacidad varchar)
language sql stable as $$
  select s.Anio, s.Folio, s.CURPNino, s.FechaEmision, s.FechaProbableInscripcion, s.FechaOrientacionInicial,
         s.Observaciones, s.CveEstatus, s.FechaInscripcion, s.FechaTramite, s.bEnviar, s.iPrioridad, s.cFolioInternet,
         s.iIdInternet, s.iRedictaminacion, s.dFechaCancelacion, s.iIdMedioCancelacion, s.iIdMotivoCancelacion,
         s.iCveEstatusAlCancelar, s.bContinuidad, s.dFechaContinuidad, s.iAnioReferenciaContinuidad,
         s.iFolioReferenciaContinuidad, s.bDiscapacidad, s.cCveNumeroSalaDiscapacidad
  from solicitudes s where s.CURPNino = p_curpnino order by s.Anio desc, s.Folio desc;
$$;

-- SEARCH_REPORTE_SOLICITUDES_CANCELADAS: requests cancelled between two days.
create or replace function usp_readsolicitudescanceladasporfecha(p_dfechainicio timestamp, p_dfechafin timestamp)
returns table (NombreUnidad varchar, NombreDelegacion varchar, NombreLocalidad varchar, FolioInternet varchar,
  FolioIxdeVio varchar, FechaEmision timestamp, FechaCancelacion timestamp, NombreMedioCancelacion varchar,
  NombreEstatusAlCancelar varchar, CURPNino varchar, Nombre varchar, NSS varchar, NombreAsegurado varchar,
  NombreMotivoCancelacion varchar, DescripcionSala varchar)
language sql stable as $$
  select u.Nombre, d.Descripcion, l.Descripcion, s.cFolioInternet, ins_folio(s.Anio, s.Folio), s.FechaEmision,
         s.dFechaCancelacion, mc.cNombre, es.Descripcion, s.CURPNino, sala_nombre_nino(s.CURPNino), n.NSS,
         ins_nombre_asegurado(n.NSS), mo.cNombre,
         ins_desc_sala(ins_sala_solicitud(s.CURPNino, s.bDiscapacidad, s.cCveNumeroSalaDiscapacidad, s.FechaProbableInscripcion))
  from solicitudes s
  left join ninos n on n.CURPNino = s.CURPNino
  left join tbl_catmediocancelacion mc on mc.iIdMedioCancelacion = s.iIdMedioCancelacion
  left join tbl_catmotivocancelacion mo on mo.iIdMotivoCancelacion = s.iIdMotivoCancelacion
  left join estatus es on es.CveEstatus = s.iCveEstatusAlCancelar
  left join lateral (select * from unidad limit 1) u on true
  left join delegacion d on d.CveDelegacion = u.CveDelegacion
  left join localidad l on l.CveDelegacion = u.CveDelegacion and l.CveLocalidad = u.CveLocalidad
  where s.dFechaCancelacion::date between p_dfechainicio::date and p_dfechafin::date
  order by s.dFechaCancelacion, s.Anio, s.Folio;
$$;

-- ===================== Tutor-type change =====================
-- SEARCH_SOLICITUDES_CAMBIO_TIPO_TUTOR: the enrolled children's requests (status 3), with the
-- tutor type each tutor holds.
create or replace function usp_readsolicitudescambiotipotutor()
returns table (Folio varchar, TipoTutor varchar, NombreNino varchar, CurpNino varchar, NombreAsegurado varchar,
               SalaAtencion varchar, FolioInternet varchar, Observaciones varchar)
language sql stable as $$
  select ins_folio(s.Anio, s.Folio), vig_tipotutor(a.iIdCatTipoTutor), sala_nombre_nino(s.CURPNino), s.CURPNino,
         ins_nombre_asegurado(n.NSS), ins_desc_sala(sala_actual_nino(s.CURPNino)), s.cFolioInternet, s.Observaciones
  from solicitudes s
  join ninos n on n.CURPNino = s.CURPNino and n.CveEstatus = 3
  left join asegurados a on a.NSS = n.NSS
  where s.CveEstatus = 3
  order by s.Anio, s.Folio;
$$;

create or replace function usp_readsolicitudcambiotipotutor(p_ianio integer, p_ifolio integer)
returns table (NombreNino varchar, CurpNino varchar, FechaInscripcion timestamp, SalaAtencion varchar,
               NombreAsegurado varchar, NSS varchar, CurpTutor varchar, IdCatTipoTutor integer)
language sql stable as $$
  select sala_nombre_nino(s.CURPNino), s.CURPNino, coalesce(n.FechaInscripcion, s.FechaInscripcion),
         ins_desc_sala(sala_actual_nino(s.CURPNino)), ins_nombre_asegurado(n.NSS), n.NSS, a.CURP,
         coalesce(a.iIdCatTipoTutor, 1)::integer
  from solicitudes s
  join ninos n on n.CURPNino = s.CURPNino
  left join asegurados a on a.NSS = n.NSS
  where s.Anio = p_ianio and s.Folio = p_ifolio;
$$;

-- ===================== Continuity of service =====================
-- usp_ReadNinosCandidatosContinuidadServicio (both the four-years alarm and the continuity
-- candidates): enrolled children who turn four within the next three months, with their enrolled
-- request and the working days left until the birthday.
create or replace function usp_readninoscandidatoscontinuidadservicio()
returns table (CurpNino varchar, NombreNino varchar, SalaAtencion varchar, TipoTutor varchar, FechaNacimiento timestamp,
  Edad varchar, Continuidad boolean, DiasHabilesParaCumplir4Anios integer, Folio varchar, FolioInternet varchar,
  FechaEmision timestamp, Observaciones varchar)
language sql stable as $$
  select n.CURPNino, sala_nombre_nino(n.CURPNino), ins_desc_sala(sala_actual_nino(n.CURPNino)),
         vig_tipotutor(a.iIdCatTipoTutor), n.FechaNacimiento,
         (extract(year from age(now()::date, n.FechaNacimiento::date)) || ' AÑOS '
          || extract(month from age(now()::date, n.FechaNacimiento::date)) || ' MESES')::varchar,
         s.bContinuidad,
         (select count(*)::integer from generate_series(now()::date + 1, (n.FechaNacimiento + interval '4 years')::date,
                                                        interval '1 day') g(d) where dnl_dia_laborable(g.d::date)),
         ins_folio(s.Anio, s.Folio), s.cFolioInternet, s.FechaEmision, s.Observaciones
  from ninos n
  left join asegurados a on a.NSS = n.NSS
  left join lateral (select * from solicitudes x where x.CURPNino = n.CURPNino
                     order by (x.CveEstatus = 3) desc, x.Anio desc, x.Folio desc limit 1) s on true
  where n.CveEstatus = 3
    and (n.FechaNacimiento + interval '4 years')::date between now()::date and (now() + interval '3 months')::date
  order by n.FechaNacimiento;
$$;

-- ===================== The request sheet (mail of the medical exam) =====================
create or replace function usp_readinscripcionsolicitudreporte(p_anio integer, p_folio integer)
returns table (Anio smallint, cFolioInternet varchar, CURPNino varchar, Folio numeric, FechaEmision timestamp,
  FechaProbableInscripcion timestamp, FechaOrientacionInicial timestamp, Observaciones varchar, CveEstatus smallint,
  FechaInscripcion timestamp, FechaTramite timestamp, bEnviar boolean, iIdInternet integer, iRedictaminacion integer,
  iPrioridad integer, dFechaCancelacion timestamp, iIdMedioCancelacion smallint, iIdMotivoCancelacion smallint,
  iCveEstatusAlCancelar smallint, NombreMotivoCancelacion varchar, NombreMedioGenerado varchar, bDiscapacidad boolean,
  cCveNumeroSalaDiscapacidad varchar,
  UnidadTelefono varchar, UnidadExtension varchar, UnidadCvePrei varchar, UnidadDirectora varchar, UnidadNombre varchar,
  UnidadCorreoElectronico varchar,
  NinoApellidoPaterno varchar, NinoApellidoMaterno varchar, NinoNombre varchar, NinoFechaNacimiento timestamp,
  NinoGenero varchar, NinoCURPNino varchar, NinoFechaInscripcion timestamp, NinoNSS varchar, NinoCveEstatus smallint,
  NinoNumeroModificacion integer,
  AsegApellidoMaterno varchar, AsegApellidoPaterno varchar, AsegNombre varchar, AsegCalle varchar,
  AsegNumeroExterior varchar, AsegNumeroInterior varchar, AsegColonia varchar, AsegCodigoPostal varchar,
  AsegTelefono varchar, AsegCorreoElectronico varchar, AsegCURP varchar, AsegNSS varchar, AsegGenero varchar,
  AsegFechaBajaSINDO timestamp, AsegPuedeDarBaja boolean, AsegAdscripcion varchar, AsegCveEstadoCivil varchar,
  CveUnidadMedicaAux varchar, CveParentescoAux varchar, AsegCveDelegacion varchar, AsegCveEstatus smallint,
  AsegCveMovimiento smallint, AsegCveMunicipio smallint, AsegCveEntidadFederativa smallint, AsegIdCatTipoTutor smallint,
  AsegCveParentesco varchar, AsegCveUnidadMedica varchar,
  EmpRazonSocial varchar, EmpRegistroPatronal varchar, EmpCalle varchar, EmpNumeroExterior varchar,
  EmpNumeroInterior varchar, EmpColonia varchar, EmpCodigoPostal varchar, EmpHorarioTrabajoInicio varchar,
  EmpHorarioTrabajoFin varchar, EmpTelefono varchar, EmpExts varchar, EmpMatricula varchar,
  CiudadAsegurado varchar, CiudadEmpresa varchar, EntidadFederativaAsegurado varchar, EntidadFederativaEmpresa varchar)
language sql stable as $$
  select s.Anio, s.cFolioInternet, s.CURPNino, s.Folio, s.FechaEmision, s.FechaProbableInscripcion,
         s.FechaOrientacionInicial, s.Observaciones, s.CveEstatus, s.FechaInscripcion, s.FechaTramite, s.bEnviar,
         s.iIdInternet, s.iRedictaminacion, s.iPrioridad, s.dFechaCancelacion, s.iIdMedioCancelacion,
         s.iIdMotivoCancelacion, s.iCveEstatusAlCancelar, mo.cNombre, mc.cNombre, coalesce(s.bDiscapacidad, false),
         s.cCveNumeroSalaDiscapacidad,
         u.Telefono, u.Extension, u.CvePrei, u.Directora, u.Nombre, u.CorreoElectronico,
         n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre, n.FechaNacimiento, n.Genero, n.CURPNino, n.FechaInscripcion,
         n.NSS, n.CveEstatus, n.NumeroModificacion,
         a.ApellidoMaterno, a.ApellidoPaterno, a.Nombre, a.Calle, a.NumeroExterior, a.NumeroInterior, a.Colonia,
         a.CodigoPostal, a.Telefono, a.CorreoElectronico, a.CURP, a.NSS, a.Genero, a.FechaBajaSINDO, a.PuedeDarBaja,
         a.Adscripcion, a.CveEstadoCivil, a.CveUnidadMedica, a.CveParentesco, a.CveDelegacion, a.CveEstatus,
         a.CveMovimiento, a.CveMunicipio, a.CveEntidadFederativa, a.iIdCatTipoTutor, a.CveParentesco, a.CveUnidadMedica,
         e.RazonSocial, e.RegistroPatronal, e.Calle, e.NumeroExterior, e.NumeroInterior, e.Colonia, e.CodigoPostal,
         e.HorarioTrabajoInicio, e.HorarioTrabajoFin, e.Telefono, e.Exts, e.Matricula,
         ma.Descripcion, me.Descripcion, ea.Descripcion, ee.Descripcion
  from solicitudes s
  left join ninos n on n.CURPNino = s.CURPNino
  left join asegurados a on a.NSS = n.NSS
  left join empresaasegurado e on e.NSS = n.NSS
  left join tbl_catmotivocancelacion mo on mo.iIdMotivoCancelacion = s.iIdMotivoCancelacion
  left join tbl_catmediocancelacion mc on mc.iIdMedioCancelacion = s.iIdMedioCancelacion
  left join municipio ma on ma.CveEntidadFederativa = a.CveEntidadFederativa and ma.CveMunicipio = a.CveMunicipio
  left join municipio me on me.CveEntidadFederativa = e.CveEntidadFederativa and me.CveMunicipio = e.CveMunicipio
  left join entidadfederativa ea on ea.CveEntidadFederativa = a.CveEntidadFederativa
  left join entidadfederativa ee on ee.CveEntidadFederativa = e.CveEntidadFederativa
  left join lateral (select * from unidad limit 1) u on true
  where s.Anio = p_anio and s.Folio = p_folio;
$$;

