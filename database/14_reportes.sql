-- Reports sent to central: the monthly statistical report (rooms, totals per room type, unit
-- total), the basic indicators, the attendance lists, the nutrition count and the report header.
-- DAO: WebServices/ReporteDao.2.cs. Months are 'yyyyMM'.
-- A child's room in a month is its latest salasnino row up to that month; a child is enrolled on a
-- day from its enrolment date until a withdrawal (bajas) without a later re-entry. The tutor is the
-- insured person (asegurados) of the child's NSS: Genero M = mother, H = father; tutor type
-- (iIdCatTipoTutor) 2 or bBecario = scholarship (becario DRARONO), other types beyond 1 = DRARONO,
-- 1 or none = insured.

-- ===================== Helpers =====================
create or replace function rpt_mes_inicio(p_mes varchar)
returns date language sql immutable as $$
  select to_date(trim(p_mes), 'YYYYMM');
$$;

create or replace function rpt_mes_fin(p_mes varchar)
returns date language sql immutable as $$
  select (to_date(trim(p_mes), 'YYYYMM') + interval '1 month' - interval '1 day')::date;
$$;

create or replace function rpt_mes_mas(p_mes varchar, p_n integer)
returns varchar language sql immutable as $$
  select to_char(to_date(trim(p_mes), 'YYYYMM') + make_interval(months => p_n), 'YYYYMM')::varchar;
$$;

-- Working days Monday to Friday between two dates.
create or replace function rpt_dias_habiles(p_ini date, p_fin date)
returns integer language sql stable as $$
  select count(*)::integer from generate_series(p_ini, p_fin, interval '1 day') d
   where extract(isodow from d) < 6;
$$;

-- Working days less the unit's non-working days.
create or replace function rpt_dias_laborados(p_ini date, p_fin date)
returns integer language sql stable as $$
  select count(*)::integer from generate_series(p_ini, p_fin, interval '1 day') d
   where extract(isodow from d) < 6
     and not exists (select 1 from dianolaborable x where x.FechaProgramada::date = d::date);
$$;

create or replace function rpt_activo(p_curp varchar, p_fecha date)
returns boolean language sql stable as $$
  select exists (select 1 from ninos n where n.CURPNino = p_curp and n.FechaInscripcion::date <= p_fecha)
     and not exists (select 1 from bajas b where b.CURPNino = p_curp and b.FechaBaja::date <= p_fecha
                       and (b.FechaReingreso is null or b.FechaReingreso::date > p_fecha));
$$;

create or replace function rpt_sala(p_curp varchar, p_mes varchar)
returns varchar language sql stable as $$
  select s.CveNumeroSala from salasnino s where s.CURPNino = p_curp and s.MesIngreso <= p_mes
   order by s.MesIngreso desc limit 1;
$$;

create or replace function rpt_turno(p_curp varchar, p_mes varchar)
returns varchar language sql stable as $$
  select s.CveTurno from salasnino s where s.CURPNino = p_curp and s.MesIngreso <= p_mes
   order by s.MesIngreso desc limit 1;
$$;

-- Tutor type: A insured, B scholarship (becario DRARONO), D DRARONO.
create or replace function rpt_tipo_tutor(p_tipo smallint, p_becario boolean)
returns varchar language sql immutable as $$
  select case when coalesce(p_becario, false) or p_tipo = 2 then 'B'
              when coalesce(p_tipo, 1) = 1 then 'A' else 'D' end::varchar;
$$;

-- Whether a child of this birth date fits a room on a date (room age limits and their units).
create or replace function rpt_edad_en_sala(p_nacimiento timestamp, p_fecha date, p_sala varchar)
returns boolean language sql stable as $$
  select coalesce((
    select (case upper(left(coalesce(ns.UnidadEdadMinima, 'M'), 1))
              when 'D' then p_fecha - p_nacimiento::date
              when 'A' then extract(year from age(p_fecha, p_nacimiento::date))::integer
              else (extract(year from age(p_fecha, p_nacimiento::date)) * 12 + extract(month from age(p_fecha, p_nacimiento::date)))::integer
            end) >= coalesce(ns.EdadMinima, 0)
       and (case upper(left(coalesce(ns.UnidadEdadMaxima, 'M'), 1))
              when 'D' then p_fecha - p_nacimiento::date
              when 'A' then extract(year from age(p_fecha, p_nacimiento::date))::integer
              else (extract(year from age(p_fecha, p_nacimiento::date)) * 12 + extract(month from age(p_fecha, p_nacimiento::date)))::integer
            end) <= coalesce(ns.EdadMaxima, 32767)
    from numerossala ns where ns.CveNumeroSala = p_sala), false);
$$;

-- Per child of the unit, its month figures (room now and before, enrolment, withdrawal, tutor,
-- attendance, justified and unjustified absences).
create or replace function rpt_ninos_mes(p_mes varchar)
returns table (curp varchar, sala varchar, sala_ant varchar, turno varchar, genero varchar,
               activo_ini boolean, activo_fin boolean, inscrito_mes boolean, baja_mes boolean, baja_edad boolean,
               fecha_baja timestamp, tutor_nss varchar, tutor_genero varchar, tipo varchar, continuidad boolean,
               asistencias integer, justificadas integer, injustificadas integer)
language sql stable as $$
  with lim as (select rpt_mes_inicio(p_mes) d0, rpt_mes_fin(p_mes) d1, rpt_mes_mas(p_mes, -1) mp),
  base as (
    select n.CURPNino curp, rpt_sala(n.CURPNino, p_mes) sala, rpt_sala(n.CURPNino, lim.mp) sala_ant,
           rpt_turno(n.CURPNino, p_mes) turno, n.Genero genero,
           rpt_activo(n.CURPNino, lim.d0 - 1) activo_ini, rpt_activo(n.CURPNino, lim.d1) activo_fin,
           n.FechaInscripcion::date between lim.d0 and lim.d1 inscrito_mes,
           b.FechaBaja, b.CveMotivoBaja,
           a.NSS tutor_nss, a.Genero tutor_genero, rpt_tipo_tutor(a.iIdCatTipoTutor, a.bBecario) tipo,
           coalesce((select s.bContinuidad from solicitudes s where s.CURPNino = n.CURPNino
                      order by s.FechaEmision desc nulls last limit 1), false) continuidad,
           greatest(n.FechaInscripcion::date, lim.d0) desde,
           least(coalesce((b.FechaBaja::date - 1), lim.d1), lim.d1) hasta,
           lim.d0, lim.d1
    from ninos n cross join lim
    left join asegurados a on a.NSS = n.NSS
    left join lateral (select x.FechaBaja, x.CveMotivoBaja from bajas x
                        where x.CURPNino = n.CURPNino and x.FechaBaja::date between lim.d0 and lim.d1
                        order by x.FechaBaja desc limit 1) b on true
    where n.FechaInscripcion::date <= lim.d1
  ),
  asis as (
    select bs.curp,
           (select count(distinct x.Fecha::date) from asistencias x
             where x.CURPNino = bs.curp and x.Fecha::date between bs.d0 and bs.d1)::integer asistencias,
           (select count(distinct j.Fecha::date) from justificaciones j
             where j.CURPNino = bs.curp and j.Fecha::date between bs.d0 and bs.d1)::integer justificadas,
           case when bs.hasta >= bs.desde then rpt_dias_laborados(bs.desde, bs.hasta) else 0 end dias
    from base bs
  )
  select bs.curp, bs.sala, bs.sala_ant, bs.turno, bs.genero, bs.activo_ini, bs.activo_fin,
         bs.inscrito_mes, bs.FechaBaja is not null, bs.FechaBaja is not null and bs.CveMotivoBaja = '01',
         bs.FechaBaja, bs.tutor_nss, bs.tutor_genero, bs.tipo, bs.continuidad,
         s.asistencias, s.justificadas, greatest(s.dias - s.asistencias - s.justificadas, 0)
  from base bs join asis s on s.curp = bs.curp
  where bs.activo_ini or bs.activo_fin or bs.inscrito_mes or bs.FechaBaja is not null;
$$;

-- The checks of a room's figures, in the order EnvioEstadisticoEnviarCmd explains them: '00' all
-- right, else the first rule broken ('01' end of previous month <> start of month, '02' enrolment <>
-- start plus new, '03' withdrawals <> by age plus others, '04' end <> boys plus girls, '05' end <>
-- enrolment less withdrawals, '06' attendance and absences above (end + withdrawals) x days).
create or replace function rpt_validacion(p_mes_ant integer, p_inicio integer, p_durante integer, p_total_insc integer,
  p_ret_edad integer, p_ret_otras integer, p_total_ret integer, p_fin integer, p_ninos integer, p_ninas integer,
  p_asistencias integer, p_faltas integer, p_dias integer)
returns varchar language sql immutable as $$
  select case
    when p_mes_ant <> p_inicio then '01'
    when p_total_insc <> p_inicio + p_durante then '02'
    when p_total_ret <> p_ret_edad + p_ret_otras then '03'
    when p_fin <> p_ninos + p_ninas then '04'
    when p_fin <> p_total_insc - p_total_ret then '05'
    when p_asistencias + p_faltas > (p_fin + p_total_ret) * p_dias then '06'
    else '00' end::varchar;
$$;

-- ===================== Statistical report =====================
-- One row per room of the unit (set 1 of usp_ReadReporteEstadistico), in the DAO's column order.
create or replace function rpt_estadistico_salas(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
                                                 p_cmesconsulta varchar, p_ctipomovimiento varchar)
returns table (
  CveNumeroUnidad varchar, CveEsquema varchar, NombreEsquema varchar, CveLocalidad varchar, CveNumeroSala varchar,
  DescripcionSala varchar, CveTipoMovimiento varchar, Anio smallint, Mes smallint, DiasLaborados integer,
  CveDelegacion varchar, MadresAsegurados integer, PadresAsegurados integer, MadresDRARONO integer, PadresDRARONO integer,
  MadresBecariosDRARONO integer, PadresBecariosDRARONO integer, MadresContinuidad integer, PadresContinuidad integer,
  CapacidadInstalada integer, PoblacionMesAnterior integer, NinosEntran integer, NinosSalen integer, MesAnterior varchar,
  Asegurados smallint, UsuariosAsegurados smallint, Ninos smallint, TotalDRARONO smallint,
  SolicitudesPendientesAsegurados integer, SolicitudesPendientesDRARONO integer, SolicitudesPendientesBecariosDRARONO integer,
  FaltasJustificadas integer, MesSiguiente varchar, PoblacionNinos integer, PoblacionNinas integer, PoblacionFinMes integer,
  Asistencias integer, PromedioDiarioAsistencias integer, AlInicioMes integer, DuranteMes integer, TotalInscripciones integer,
  RetirosLimiteEdad integer, RetirosOtrasCausas integer, TotalRetiros integer, DiasPorSala integer,
  FaltasInjustificadas integer, TotalFaltas integer, NinosAsegurados integer, NinosDRARONO integer, NinosBecarios integer,
  NinosContinuidad integer, TotalNinos integer, ResultadoValidacion varchar, FactorNinoPorSala numeric,
  TotalSolicitudesPendientes integer, SolicitudesTramite integer, BecadosSEP integer, DispAutorizada integer,
  DispSugerida integer, DiasHabiles integer)
language sql stable as $$
  with lim as (select rpt_mes_inicio(p_cmesconsulta) d0, rpt_mes_fin(p_cmesconsulta) d1),
  dias as (select rpt_dias_laborados(lim.d0, lim.d1) lab, rpt_dias_habiles(lim.d0, lim.d1) hab from lim),
  u as (select * from unidad x
         where (coalesce(p_ccvenumerounidad, '') = '' or x.CveNumeroUnidad = p_ccvenumerounidad)
           and (coalesce(p_ccvedelegacion, '') = '' or x.CveDelegacion = p_ccvedelegacion) limit 1),
  ch as (select * from rpt_ninos_mes(p_cmesconsulta)),
  sol as (
    select s.CveEstatus, n.FechaNacimiento, rpt_tipo_tutor(a.iIdCatTipoTutor, a.bBecario) tipo
    from solicitudes s join ninos n on n.CURPNino = s.CURPNino left join asegurados a on a.NSS = n.NSS
    where s.CveEstatus in (1, 2)),
  r as (
    select sa.*, ns.Descripcion, ns.CveTipoSala,
      (select count(*) from ch where ch.sala = sa.CveNumeroSala and ch.activo_ini)::integer ini,
      (select count(*) from ch where ch.sala = sa.CveNumeroSala and ch.inscrito_mes and not ch.activo_ini)::integer durante,
      (select count(*) from ch where ch.sala = sa.CveNumeroSala and ch.activo_ini and ch.sala_ant is distinct from sa.CveNumeroSala)::integer entran,
      (select count(*) from ch where ch.sala_ant = sa.CveNumeroSala and ch.activo_ini and ch.sala is distinct from sa.CveNumeroSala)::integer salen,
      (select count(*) from ch where ch.sala = sa.CveNumeroSala and ch.baja_mes and ch.baja_edad)::integer ret_edad,
      (select count(*) from ch where ch.sala = sa.CveNumeroSala and ch.baja_mes and not ch.baja_edad)::integer ret_otras,
      (select count(*) from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin)::integer fin,
      (select count(*) from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin and ch.genero = 'H')::integer ninos,
      (select count(*) from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin and ch.genero = 'M')::integer ninas,
      (select coalesce(sum(ch.asistencias), 0) from ch where ch.sala = sa.CveNumeroSala)::integer asist,
      (select coalesce(sum(ch.justificadas), 0) from ch where ch.sala = sa.CveNumeroSala)::integer just,
      (select coalesce(sum(ch.injustificadas), 0) from ch where ch.sala = sa.CveNumeroSala)::integer injust,
      (select count(distinct ch.tutor_nss) filter (where ch.tipo = 'A' and ch.tutor_genero = 'M') from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin)::integer m_a,
      (select count(distinct ch.tutor_nss) filter (where ch.tipo = 'A' and ch.tutor_genero = 'H') from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin)::integer p_a,
      (select count(distinct ch.tutor_nss) filter (where ch.tipo = 'D' and ch.tutor_genero = 'M') from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin)::integer m_d,
      (select count(distinct ch.tutor_nss) filter (where ch.tipo = 'D' and ch.tutor_genero = 'H') from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin)::integer p_d,
      (select count(distinct ch.tutor_nss) filter (where ch.tipo = 'B' and ch.tutor_genero = 'M') from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin)::integer m_b,
      (select count(distinct ch.tutor_nss) filter (where ch.tipo = 'B' and ch.tutor_genero = 'H') from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin)::integer p_b,
      (select count(distinct ch.tutor_nss) filter (where ch.continuidad and ch.tutor_genero = 'M') from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin)::integer m_c,
      (select count(distinct ch.tutor_nss) filter (where ch.continuidad and ch.tutor_genero = 'H') from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin)::integer p_c,
      (select count(distinct ch.tutor_nss) from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin)::integer tutores,
      (select count(distinct ch.tutor_nss) filter (where ch.tipo = 'A') from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin)::integer tutores_a,
      (select count(*) filter (where ch.tipo = 'A') from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin)::integer n_a,
      (select count(*) filter (where ch.tipo = 'D') from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin)::integer n_d,
      (select count(*) filter (where ch.tipo = 'B') from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin)::integer n_b,
      (select count(*) filter (where ch.continuidad) from ch where ch.sala = sa.CveNumeroSala and ch.activo_fin)::integer n_c,
      (select count(*) filter (where sol.CveEstatus = 1 and sol.tipo = 'A') from sol, lim where rpt_edad_en_sala(sol.FechaNacimiento, lim.d1, sa.CveNumeroSala))::integer sp_a,
      (select count(*) filter (where sol.CveEstatus = 1 and sol.tipo = 'D') from sol, lim where rpt_edad_en_sala(sol.FechaNacimiento, lim.d1, sa.CveNumeroSala))::integer sp_d,
      (select count(*) filter (where sol.CveEstatus = 1 and sol.tipo = 'B') from sol, lim where rpt_edad_en_sala(sol.FechaNacimiento, lim.d1, sa.CveNumeroSala))::integer sp_b,
      (select count(*) filter (where sol.CveEstatus = 2) from sol, lim where rpt_edad_en_sala(sol.FechaNacimiento, lim.d1, sa.CveNumeroSala))::integer s_t
    from salas sa join u on u.CveNumeroUnidad = sa.CveNumeroUnidad and u.CveDelegacion = sa.CveDelegacion
    left join numerossala ns on ns.CveNumeroSala = sa.CveNumeroSala
  )
  select u.CveNumeroUnidad, u.CveEsquema, null::varchar, u.CveLocalidad, r.CveNumeroSala, r.Descripcion,
         p_ctipomovimiento, extract(year from lim.d0)::smallint, extract(month from lim.d0)::smallint, dias.lab,
         u.CveDelegacion, r.m_a, r.p_a, r.m_d, r.p_d, r.m_b, r.p_b, r.m_c, r.p_c,
         coalesce(r.Capacidad, 0), r.ini, r.entran, r.salen, rpt_mes_mas(p_cmesconsulta, -1),
         r.tutores::smallint, r.tutores_a::smallint, r.fin::smallint, (r.n_d + r.n_b)::smallint,
         r.sp_a, r.sp_d, r.sp_b, r.just, rpt_mes_mas(p_cmesconsulta, 1),
         r.ninos, r.ninas, r.fin, r.asist, (r.asist / nullif(dias.lab, 0))::integer, r.ini, r.durante,
         r.ini + r.durante, r.ret_edad, r.ret_otras, r.ret_edad + r.ret_otras, dias.lab,
         r.injust, r.just + r.injust, r.n_a, r.n_d, r.n_b, r.n_c, r.fin,
         rpt_validacion(r.ini, r.ini, r.durante, r.ini + r.durante, r.ret_edad, r.ret_otras, r.ret_edad + r.ret_otras,
                        r.fin, r.ninos, r.ninas, r.asist, r.just + r.injust, dias.lab),
         round(r.fin::numeric / nullif(r.Capacidad, 0), 4),
         r.sp_a + r.sp_d + r.sp_b, r.s_t, coalesce(r.BecadosSEP, 0)::integer, coalesce(r.DispAutorizada, 0),
         coalesce(r.DispSugerida, 0)::integer, dias.hab
  from r cross join u cross join lim cross join dias
  order by r.CveNumeroSala;
$$;

-- Totals of the rooms: per room type (p_por_tipo) or of the whole unit; the room key holds the room
-- type (or empty) and the description says TOTAL.
create or replace function rpt_estadistico_totales(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
                                                   p_cmesconsulta varchar, p_ctipomovimiento varchar, p_por_tipo boolean)
returns setof record language sql stable as $$
  select max(s.CveNumeroUnidad)::varchar, max(s.CveEsquema)::varchar, max(s.NombreEsquema)::varchar, max(s.CveLocalidad)::varchar,
         s.grp::varchar, trim('TOTAL ' || s.grp)::varchar,
         max(s.CveTipoMovimiento)::varchar, max(s.Anio)::smallint, max(s.Mes)::smallint, max(s.DiasLaborados)::integer,
         max(s.CveDelegacion)::varchar,
         sum(s.MadresAsegurados)::integer, sum(s.PadresAsegurados)::integer, sum(s.MadresDRARONO)::integer, sum(s.PadresDRARONO)::integer,
         sum(s.MadresBecariosDRARONO)::integer, sum(s.PadresBecariosDRARONO)::integer, sum(s.MadresContinuidad)::integer,
         sum(s.PadresContinuidad)::integer, sum(s.CapacidadInstalada)::integer, sum(s.PoblacionMesAnterior)::integer,
         sum(s.NinosEntran)::integer, sum(s.NinosSalen)::integer, max(s.MesAnterior)::varchar,
         sum(s.Asegurados)::smallint, sum(s.UsuariosAsegurados)::smallint, sum(s.Ninos)::smallint, sum(s.TotalDRARONO)::smallint,
         sum(s.SolicitudesPendientesAsegurados)::integer, sum(s.SolicitudesPendientesDRARONO)::integer,
         sum(s.SolicitudesPendientesBecariosDRARONO)::integer, sum(s.FaltasJustificadas)::integer, max(s.MesSiguiente)::varchar,
         sum(s.PoblacionNinos)::integer, sum(s.PoblacionNinas)::integer, sum(s.PoblacionFinMes)::integer, sum(s.Asistencias)::integer,
         sum(s.PromedioDiarioAsistencias)::integer, sum(s.AlInicioMes)::integer, sum(s.DuranteMes)::integer,
         sum(s.TotalInscripciones)::integer, sum(s.RetirosLimiteEdad)::integer, sum(s.RetirosOtrasCausas)::integer,
         sum(s.TotalRetiros)::integer, max(s.DiasPorSala)::integer, sum(s.FaltasInjustificadas)::integer, sum(s.TotalFaltas)::integer,
         sum(s.NinosAsegurados)::integer, sum(s.NinosDRARONO)::integer, sum(s.NinosBecarios)::integer,
         sum(s.NinosContinuidad)::integer, sum(s.TotalNinos)::integer, max(s.ResultadoValidacion)::varchar,
         round(sum(s.PoblacionFinMes)::numeric / nullif(sum(s.CapacidadInstalada), 0), 4),
         sum(s.TotalSolicitudesPendientes)::integer, sum(s.SolicitudesTramite)::integer, sum(s.BecadosSEP)::integer,
         sum(s.DispAutorizada)::integer, sum(s.DispSugerida)::integer, max(s.DiasHabiles)::integer
  from (select x.*, case when p_por_tipo then coalesce(ns.CveTipoSala, '') else '' end grp
          from rpt_estadistico_salas(p_ccvedelegacion, p_ccvenumerounidad, p_cmesconsulta, p_ctipomovimiento) x
          left join numerossala ns on ns.CveNumeroSala = x.CveNumeroSala) s
  group by s.grp
  order by s.grp;
$$;

-- SEARCH_REPORTE_ESTADISTICO: rooms, totals per room type, unit total (three result sets).
create or replace function usp_readreporteestadistico(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
                                                      p_cmesconsulta varchar, p_ctipomovimiento varchar default null)
returns setof refcursor language plpgsql as $$
declare c1 refcursor; c2 refcursor; c3 refcursor;
  cols constant text := 'CveNumeroUnidad varchar, CveEsquema varchar, NombreEsquema varchar, CveLocalidad varchar,
    CveNumeroSala varchar, DescripcionSala varchar, CveTipoMovimiento varchar, Anio smallint, Mes smallint,
    DiasLaborados integer, CveDelegacion varchar, MadresAsegurados integer, PadresAsegurados integer,
    MadresDRARONO integer, PadresDRARONO integer, MadresBecariosDRARONO integer, PadresBecariosDRARONO integer,
    MadresContinuidad integer, PadresContinuidad integer, CapacidadInstalada integer, PoblacionMesAnterior integer,
    NinosEntran integer, NinosSalen integer, MesAnterior varchar, Asegurados smallint, UsuariosAsegurados smallint,
    Ninos smallint, TotalDRARONO smallint, SolicitudesPendientesAsegurados integer, SolicitudesPendientesDRARONO integer,
    SolicitudesPendientesBecariosDRARONO integer, FaltasJustificadas integer, MesSiguiente varchar,
    PoblacionNinos integer, PoblacionNinas integer, PoblacionFinMes integer, Asistencias integer,
    PromedioDiarioAsistencias integer, AlInicioMes integer, DuranteMes integer, TotalInscripciones integer,
    RetirosLimiteEdad integer, RetirosOtrasCausas integer, TotalRetiros integer, DiasPorSala integer,
    FaltasInjustificadas integer, TotalFaltas integer, NinosAsegurados integer, NinosDRARONO integer,
    NinosBecarios integer, NinosContinuidad integer, TotalNinos integer, ResultadoValidacion varchar,
    FactorNinoPorSala numeric, TotalSolicitudesPendientes integer, SolicitudesTramite integer, BecadosSEP integer,
    DispAutorizada integer, DispSugerida integer, DiasHabiles integer';
begin
  open c1 for select * from rpt_estadistico_salas(p_ccvedelegacion, p_ccvenumerounidad, p_cmesconsulta, p_ctipomovimiento);
  return next c1;
  open c2 for execute format('select * from rpt_estadistico_totales($1, $2, $3, $4, true) as t(%s)', cols)
    using p_ccvedelegacion, p_ccvenumerounidad, p_cmesconsulta, p_ctipomovimiento;
  return next c2;
  open c3 for execute format('select * from rpt_estadistico_totales($1, $2, $3, $4, false) as t(%s)', cols)
    using p_ccvedelegacion, p_ccvenumerounidad, p_cmesconsulta, p_ctipomovimiento;
  return next c3;
end $$;

-- ===================== Basic indicators =====================
-- SEARCH_REPORTE_INDICADORES: per room the month's population, programmed (population x working
-- days) and real attendance, working days, pending requests, DRARONO tutors and children, and
-- the same attendance and days accumulated from January of the year.
create or replace function usp_readindicadoresbasicos2(p_ccvedelegacion varchar, p_ccvenumerounidad varchar, p_cmesconsulta varchar)
returns table (CveNumeroSala varchar, CveTipoSala varchar, DescripcionSala varchar, CapacidadInstalada integer,
               PoblacionNinos integer, PoblacionNinas integer, AsistenciasProg integer, AsistenciasReales integer,
               DiasLaboradosReales integer, DiasLaboradosProg integer, SolPendientesAseg integer, SolPendientesDRARONO integer,
               MadresDRARONO integer, PadresDRARONO integer, HijosDRARONO integer, DiasLaboradosProgAcum integer,
               DiasLaboradosRealesAcum integer, AsistenciasProgAcum integer, AsistenciasRealesAcum integer)
language sql stable as $$
  with meses as (
    select to_char(m, 'YYYYMM')::varchar mes_c
    from generate_series(date_trunc('year', rpt_mes_inicio(p_cmesconsulta)), rpt_mes_inicio(p_cmesconsulta), interval '1 month') m),
  dato as (
    select mm.mes_c, s.*,
           (select count(distinct a.Fecha::date) from asistencias a
             where a.Fecha::date between rpt_mes_inicio(mm.mes_c) and rpt_mes_fin(mm.mes_c)
               and rpt_sala(a.CURPNino, mm.mes_c) = s.CveNumeroSala)::integer dias_reales
    from meses mm
    cross join lateral rpt_estadistico_salas(p_ccvedelegacion, p_ccvenumerounidad, mm.mes_c, null) s)
  select d.CveNumeroSala, ns.CveTipoSala, d.DescripcionSala, d.CapacidadInstalada,
         d.PoblacionNinos, d.PoblacionNinas, d.PoblacionFinMes * d.DiasLaborados, d.Asistencias,
         d.dias_reales, d.DiasLaborados, d.SolicitudesPendientesAsegurados,
         d.SolicitudesPendientesDRARONO + d.SolicitudesPendientesBecariosDRARONO,
         d.MadresDRARONO + d.MadresBecariosDRARONO, d.PadresDRARONO + d.PadresBecariosDRARONO, d.TotalDRARONO::integer,
         acc.dias_prog, acc.dias_reales, acc.asis_prog, acc.asis_reales
  from dato d
  left join numerossala ns on ns.CveNumeroSala = d.CveNumeroSala
  cross join lateral (select sum(x.DiasLaborados)::integer dias_prog, sum(x.dias_reales)::integer dias_reales,
                             sum(x.PoblacionFinMes * x.DiasLaborados)::integer asis_prog, sum(x.Asistencias)::integer asis_reales
                        from dato x where x.CveNumeroSala = d.CveNumeroSala) acc
  where d.mes_c = trim(p_cmesconsulta)
  order by d.CveNumeroSala;
$$;

-- ===================== Attendance lists =====================
-- Per child of the room and shift, one row per working day of the month: '2' attended, '3'
-- justified absence, '1' absence, '0' not enrolled that day. Children come grouped by CURP.
create or replace function rpt_lista_asistencia(p_cmesconsulta varchar, p_ccvenumerosala varchar, p_ccveturno varchar)
returns table (curp varchar, dia date, tipo varchar, es_manual smallint, hora_entrada varchar, hora_salida varchar,
               consec_entrada integer, consec_salida integer, tipo_persona_entrada smallint, tipo_persona_salida smallint,
               manual_entrada smallint, manual_salida smallint)
language sql stable as $$
  with lim as (select rpt_mes_inicio(p_cmesconsulta) d0, rpt_mes_fin(p_cmesconsulta) d1),
  ch as (select * from rpt_ninos_mes(p_cmesconsulta) c
          where c.sala = p_ccvenumerosala and (coalesce(p_ccveturno, '') = '' or c.turno = p_ccveturno)),
  dias as (select d::date dia from lim, generate_series(lim.d0, lim.d1, interval '1 day') d
            where extract(isodow from d) < 6
              and not exists (select 1 from dianolaborable x where x.FechaProgramada::date = d::date)),
  marcas as (select a.CURPNino, a.Fecha::date dia,
                    min(a.Hora) hora_e, case when count(*) > 1 then max(a.Hora) end hora_s,
                    (array_agg(a.Consecutivo order by a.Hora, a.Consecutivo))[1] c_e,
                    case when count(*) > 1 then (array_agg(a.Consecutivo order by a.Hora desc, a.Consecutivo desc))[1] end c_s,
                    (array_agg(a.CveTipoPersona order by a.Hora, a.Consecutivo))[1] tp_e,
                    case when count(*) > 1 then (array_agg(a.CveTipoPersona order by a.Hora desc, a.Consecutivo desc))[1] end tp_s,
                    (array_agg(a.EsManual order by a.Hora, a.Consecutivo))[1] m_e,
                    case when count(*) > 1 then (array_agg(a.EsManual order by a.Hora desc, a.Consecutivo desc))[1] end m_s
               from asistencias a, lim
              where a.Fecha::date between lim.d0 and lim.d1
              group by a.CURPNino, a.Fecha::date)
  select ch.curp, d.dia,
         case when not rpt_activo(ch.curp, d.dia) then '0'
              when m.CURPNino is not null then '2'
              when exists (select 1 from justificaciones j where j.CURPNino = ch.curp and j.Fecha::date = d.dia) then '3'
              else '1' end::varchar,
         coalesce(m.m_e, 0)::smallint, m.hora_e::varchar, m.hora_s::varchar, m.c_e, m.c_s,
         m.tp_e::smallint, m.tp_s::smallint, m.m_e::smallint, m.m_s::smallint
  from ch cross join dias d
  left join marcas m on m.CURPNino = ch.curp and m.dia = d.dia
  order by ch.curp, d.dia;
$$;

-- Tutor type at the start and end of the month and continuity, read by name.
create or replace function rpt_tutor_continuidad(p_curp varchar, p_cmesconsulta varchar)
returns table (TipoTutorInicio smallint, TipoTutorFinal smallint, FechaCambioTipoTutor timestamp,
               ContinuidadInicio boolean, ContinuidadFinal boolean, FechaContinuidad timestamp)
language sql stable as $$
  select coalesce(cb.iIdCatTipoTutorAnt, a.iIdCatTipoTutor), a.iIdCatTipoTutor, cb.dFechaMovimiento,
         coalesce(s.bContinuidad, false) and s.dFechaContinuidad::date < rpt_mes_inicio(p_cmesconsulta),
         coalesce(s.bContinuidad, false), s.dFechaContinuidad
  from ninos n
  left join asegurados a on a.NSS = n.NSS
  left join lateral (select b.iIdCatTipoTutorAnt, b.dFechaMovimiento from tbl_bitacoracambiotipotutor b
                      where (b.cNSSNvo = n.NSS or b.cNSSAnt = n.NSS)
                        and b.dFechaMovimiento::date between rpt_mes_inicio(p_cmesconsulta) and rpt_mes_fin(p_cmesconsulta)
                      order by b.dFechaMovimiento limit 1) cb on true
  left join lateral (select x.bContinuidad, x.dFechaContinuidad from solicitudes x where x.CURPNino = n.CURPNino
                      order by x.FechaEmision desc nulls last limit 1) s on true
  where n.CURPNino = p_curp;
$$;

-- SEARCH_REPORTE_ASISTENCIA: the attendance list of a room and shift (frmReportes).
create or replace function usp_readlistaasistencia(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
  p_cmesconsulta varchar, p_ccvenumerosala varchar, p_ccveturno varchar default null)
returns table (TipoAsistencia varchar, CURPNino varchar, FechaNacimiento timestamp, FechaInscripcion timestamp,
               Nombre varchar, Dia timestamp, SalaSiguiente varchar, FechaBaja timestamp, EsManual smallint,
               FactorNino numeric, TipoTutorInicio smallint, TipoTutorFinal smallint, FechaCambioTipoTutor timestamp,
               ContinuidadInicio boolean, ContinuidadFinal boolean, FechaContinuidad timestamp)
language sql stable as $$
  select l.tipo, n.CURPNino, n.FechaNacimiento, n.FechaInscripcion,
         trim(concat_ws(' ', n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre))::varchar, l.dia::timestamp,
         nullif(rpt_sala(n.CURPNino, rpt_mes_mas(p_cmesconsulta, 1)), p_ccvenumerosala),
         (select b.FechaBaja from bajas b where b.CURPNino = n.CURPNino
            and b.FechaBaja::date between rpt_mes_inicio(p_cmesconsulta) and rpt_mes_fin(p_cmesconsulta)
          order by b.FechaBaja desc limit 1),
         l.es_manual,
         round((count(*) filter (where l.tipo = '2') over w)::numeric / nullif(count(*) filter (where l.tipo <> '0') over w, 0), 4),
         t.TipoTutorInicio, t.TipoTutorFinal, t.FechaCambioTipoTutor, t.ContinuidadInicio, t.ContinuidadFinal, t.FechaContinuidad
  from rpt_lista_asistencia(p_cmesconsulta, p_ccvenumerosala, p_ccveturno) l
  join ninos n on n.CURPNino = l.curp
  cross join lateral rpt_tutor_continuidad(n.CURPNino, p_cmesconsulta) t
  window w as (partition by l.curp)
  order by n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre, n.CURPNino, l.dia;
$$;

-- SEARCH_REPORTE_ASISTENCIA_ENVEST: the same list with the unit keys, the entry and exit times and
-- who brought and collected the child (document sent to central).
create or replace function usp_readreporteasistencia(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
  p_cmesconsulta varchar, p_ccvenumerosala varchar, p_ccveturno varchar default null)
returns table (CveNumeroUnidad varchar, CveDelegacion varchar, CveEsquema varchar, CveLocalidad varchar,
               CveNumeroSala varchar, CveTurno varchar, TipoAsistencia varchar, CURPNino varchar,
               FechaInscripcion timestamp, FechaAsistencia timestamp, EsAseguradoDRARONO smallint,
               SalaAnterior varchar, SalaSiguiente varchar, FechaBaja timestamp, HoraEntrada varchar, HoraSalida varchar,
               FactorNino numeric, CveTipoPersonaEntrada smallint, EsManualEntrada smallint,
               CvePersonaAutorizadaEntrada varchar, CveTipoPersonaSalida smallint, EsManualSalida smallint,
               CvePersonaAutorizadaSalida varchar, TipoTutorInicio smallint, TipoTutorFinal smallint,
               FechaCambioTipoTutor timestamp, ContinuidadInicio boolean, ContinuidadFinal boolean, FechaContinuidad timestamp)
language sql stable as $$
  select u.CveNumeroUnidad, u.CveDelegacion, u.CveEsquema, u.CveLocalidad, p_ccvenumerosala,
         rpt_turno(n.CURPNino, p_cmesconsulta), l.tipo, n.CURPNino, n.FechaInscripcion, l.dia::timestamp,
         (case when rpt_tipo_tutor(a.iIdCatTipoTutor, a.bBecario) = 'A' then 0 else 1 end)::smallint,
         nullif(rpt_sala(n.CURPNino, rpt_mes_mas(p_cmesconsulta, -1)), p_ccvenumerosala),
         nullif(rpt_sala(n.CURPNino, rpt_mes_mas(p_cmesconsulta, 1)), p_ccvenumerosala),
         (select b.FechaBaja from bajas b where b.CURPNino = n.CURPNino
            and b.FechaBaja::date between rpt_mes_inicio(p_cmesconsulta) and rpt_mes_fin(p_cmesconsulta)
          order by b.FechaBaja desc limit 1),
         l.hora_entrada, l.hora_salida,
         round((count(*) filter (where l.tipo = '2') over w)::numeric / nullif(count(*) filter (where l.tipo <> '0') over w, 0), 4),
         l.tipo_persona_entrada, l.manual_entrada,
         (select pa.CvePersonaAutorizada from asistenciaspersonasaut pa
           where pa.CURPNino = n.CURPNino and pa.Consecutivo = l.consec_entrada and pa.Fecha::date = l.dia limit 1),
         l.tipo_persona_salida, l.manual_salida,
         (select pa.CvePersonaAutorizada from asistenciaspersonasaut pa
           where pa.CURPNino = n.CURPNino and pa.Consecutivo = l.consec_salida and pa.Fecha::date = l.dia limit 1),
         t.TipoTutorInicio, t.TipoTutorFinal, t.FechaCambioTipoTutor, t.ContinuidadInicio, t.ContinuidadFinal, t.FechaContinuidad
  from rpt_lista_asistencia(p_cmesconsulta, p_ccvenumerosala, p_ccveturno) l
  join ninos n on n.CURPNino = l.curp
  left join asegurados a on a.NSS = n.NSS
  cross join lateral (select x.* from unidad x
                       where (coalesce(p_ccvenumerounidad, '') = '' or x.CveNumeroUnidad = p_ccvenumerounidad)
                         and (coalesce(p_ccvedelegacion, '') = '' or x.CveDelegacion = p_ccvedelegacion) limit 1) u
  cross join lateral rpt_tutor_continuidad(n.CURPNino, p_cmesconsulta) t
  window w as (partition by l.curp)
  order by n.CURPNino, l.dia;
$$;

-- ===================== Nutrition, report header =====================
-- SEARCH_REPORTE_NUTRICION: per room the children present today for each meal time (children of
-- the room enrolled today; all meals of the day counted for those present, or all enrolled when
-- attendance is not taken yet).
create or replace function usp_readnutricion()
returns table (CveNumeroSala integer, Descripcion varchar, Desayuno integer, Comida1 integer, Comida2 integer,
               Colacion integer, Merienda integer)
language sql stable as $$
  with hoy as (select current_date d, to_char(current_date, 'YYYYMM')::varchar mes),
  ch as (select n.CURPNino, rpt_sala(n.CURPNino, hoy.mes) sala,
                exists (select 1 from asistencias a where a.CURPNino = n.CURPNino and a.Fecha::date = hoy.d) presente
           from ninos n, hoy where rpt_activo(n.CURPNino, hoy.d)),
  cuenta as (select ch.sala, case when bool_or(ch.presente) then count(*) filter (where ch.presente) else count(*) end::integer n
               from ch group by ch.sala)
  select case when sa.CveNumeroSala ~ '^[0-9]+$' then sa.CveNumeroSala::integer end, ns.Descripcion,
         coalesce(c.n, 0), coalesce(c.n, 0), coalesce(c.n, 0), coalesce(c.n, 0), coalesce(c.n, 0)
  from salas sa
  join unidad u on u.CveNumeroUnidad = sa.CveNumeroUnidad and u.CveDelegacion = sa.CveDelegacion
  left join numerossala ns on ns.CveNumeroSala = sa.CveNumeroSala
  left join cuenta c on c.sala = sa.CveNumeroSala
  order by sa.CveNumeroSala;
$$;

-- SEARCH_RECOGE_DATOS_REPORTE: the report header (unit name, delegation, unit type, director, name,
-- document type 01).
create or replace function usp_readrecogedatos(p_ccvenumerounidad varchar, p_ccvedelegacion varchar)
returns table (Unidad varchar, Delegacion varchar, CveTipoUnidad varchar, Directora varchar, Guarderia varchar,
               CveTipoDocumento varchar)
language sql stable as $$
  select u.Nombre, coalesce(d.Descripcion, u.CveDelegacion), u.CveTipoUnidad, u.Directora, u.Nombre, '01'::varchar
  from unidad u left join delegacion d on d.CveDelegacion = u.CveDelegacion
  where (coalesce(p_ccvenumerounidad, '') = '' or u.CveNumeroUnidad = p_ccvenumerounidad)
    and (coalesce(p_ccvedelegacion, '') = '' or u.CveDelegacion = p_ccvedelegacion);
$$;
