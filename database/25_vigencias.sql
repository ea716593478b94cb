-- Rights validity (vigencia de derechos): the half-month periods and their closing, the log of
-- each child's validity check, the checks' lists and results, the statistical interface's counts
-- and the report-generation log.
-- DAOs: RRE_VigengiaDerechosCierresDao.2.cs (with conVigencias and
-- sp_RRE_CalculaPeriodosCierresVigenciaDerechos), PRE_BitracoraVigenciaDerechoDao.2.cs,
-- Vigencias/SINDODao.2.cs, Vigencias/BitacoraGeneraReporteDao.2.cs,
-- Interfases/TotalInscritosVigenciasDao.2.cs; usp_ReadVigencias is also read by AseguradoDao.2.cs.
-- Period 1 runs from the 1st to the 15th, period 2 from the 16th to the month's end
-- (InicioProcesosInicialesCmd). The validity result logged per child is the central service's
-- TipoMovimiento (0 current, 2 withdrawn, 3 not current).

-- A report month: yyyyMM as it comes, a bare month number of the current year, or (none) the
-- current month.
create or replace function vig_mes(p_mes varchar)
returns varchar language sql stable as $$
  select case when trim(coalesce(p_mes, '')) !~ '^[0-9]+$' then to_char(now(), 'YYYYMM')
              when length(trim(p_mes)) <= 2 then to_char(now(), 'YYYY') || lpad(trim(p_mes), 2, '0')
              else trim(p_mes) end;
$$;

-- The period row of a month (yyyyMM) and period number.
create or replace function vig_periodo(p_mes varchar, p_periodo integer)
returns setof rre_vigengiaderechoscierres language sql stable as $$
  select r.* from rre_vigengiaderechoscierres r
  where r.iAnio = left(vig_mes(p_mes), 4)::integer and r.iMes = right(vig_mes(p_mes), 2)::integer
    and r.iPeriodo = p_periodo;
$$;

-- Closes a period (month yyyyMM and period number).
create or replace function vig_cierra_periodo(p_mes varchar, p_periodo integer)
returns void language sql as $$
  update rre_vigengiaderechoscierres set bCerrado = true
  where iAnio = left(vig_mes(p_mes), 4)::integer and iMes = right(vig_mes(p_mes), 2)::integer and iPeriodo = p_periodo;
$$;

-- ===================== Periods =====================
-- CALCULA_PERIODOS_CIERRE: the two periods of every month from the unit's start date (or from now
-- on later runs) up to twelve months ahead; periods already there are kept.
create or replace function sp_rre_calculaperiodoscierresvigenciaderechos(fechainicioguarderia timestamp)
returns void language sql as $$
  insert into rre_vigengiaderechoscierres (iPeriodo, iMes, iAnio, dFechaInicio, dFechaFin, bCerrado, bNotificacionEnviada)
  select p.periodo, extract(month from m.mes)::integer, extract(year from m.mes)::integer,
         case p.periodo when 1 then m.mes else m.mes + interval '15 days' end,
         case p.periodo when 1 then m.mes + interval '14 days'
                        else m.mes + interval '1 month' - interval '1 day' end,
         false, false
  from generate_series(date_trunc('month', coalesce(fechainicioguarderia, now()::timestamp)),
                       date_trunc('month', greatest(coalesce(fechainicioguarderia, now()::timestamp), now()::timestamp)) + interval '12 months',
                       interval '1 month') m(mes)
  cross join (values (1), (2)) p(periodo)
  on conflict (iPeriodo, iMes, iAnio) do nothing;
$$;

create or replace function usp_readrre_vigengiaderechoscierrescount()
returns bigint language sql stable as $$
  select count(*) from rre_vigengiaderechoscierres;
$$;

-- CIERRA_PERIODO_ANTERIOR: closes every period before the given one.
create or replace function usp_readrre_vigengiaderechoscierrescierraperiodos(p_iperiodo integer, p_imes integer, p_ianio integer)
returns void language sql as $$
  update rre_vigengiaderechoscierres set bCerrado = true
  where bCerrado is not true and (iAnio, iMes, iPeriodo) < (p_ianio, p_imes, p_iperiodo);
$$;

-- VERIFICA_MES: the count of closed periods of the month is the rows-affected figure the DAO
-- turns into its answer.
create or replace function usp_readrre_vigengiaderechocierrecerrado(p_ianio integer, p_imes integer)
returns table (rows_affected integer) language sql stable as $$
  select count(*)::integer from rre_vigengiaderechoscierres where iAnio = p_ianio and iMes = p_imes and bCerrado is true;
$$;

-- GET_PERIODO_VIGENTE: the period today falls in.
create or replace function usp_rre_reportevigenciaderechosactual()
returns table (iPeriodo integer, iMes integer, iAnio integer) language sql stable as $$
  select r.iPeriodo, r.iMes, r.iAnio from rre_vigengiaderechoscierres r
  where now()::date between r.dFechaInicio::date and r.dFechaFin::date;
$$;

create or replace function usp_readperiodoestatus(p_iperiodo integer, p_imes integer, p_ianio integer, p_bcerrado boolean)
returns table (iPeriodo integer, iMes integer, iAnio integer, bCerrado boolean, dFechaInicio timestamp,
               dFechaFin timestamp, bNotificacionEnviada boolean)
language sql stable as $$
  select r.iPeriodo, r.iMes, r.iAnio, r.bCerrado, r.dFechaInicio, r.dFechaFin, r.bNotificacionEnviada
  from rre_vigengiaderechoscierres r
  where r.iPeriodo = p_iperiodo and r.iMes = p_imes and r.iAnio = p_ianio and coalesce(r.bCerrado, false) = coalesce(p_bcerrado, false);
$$;

create or replace function usp_readrre_vigengiaderechoscierresmesanio(p_imes integer, p_ianio integer)
returns table (iPeriodo integer, iMes integer, iAnio integer, bCerrado boolean, dFechaInicio timestamp,
               dFechaFin timestamp, bNotificacionEnviada boolean)
language sql stable as $$
  select r.iPeriodo, r.iMes, r.iAnio, r.bCerrado, r.dFechaInicio, r.dFechaFin, r.bNotificacionEnviada
  from rre_vigengiaderechoscierres r where r.iMes = p_imes and r.iAnio = p_ianio order by r.iPeriodo;
$$;

-- SEARCH_PERIODOS_ABIERTOS: the periods already begun and not closed.
create or replace function usp_readrre_vigengiaderechoscierresperabiertos()
returns table (iPeriodo integer, iMes integer, iAnio integer, bCerrado boolean, dFechaInicio timestamp,
               dFechaFin timestamp, bNotificacionEnviada boolean)
language sql stable as $$
  select r.iPeriodo, r.iMes, r.iAnio, r.bCerrado, r.dFechaInicio, r.dFechaFin, r.bNotificacionEnviada
  from rre_vigengiaderechoscierres r
  where r.bCerrado is not true and r.dFechaInicio <= now()
  order by r.iAnio, r.iMes, r.iPeriodo;
$$;

create or replace function usp_readrre_vigengiaderechoscierresperabiertosmes(p_imes integer, p_ianio integer)
returns table (iPeriodo integer, iMes integer, iAnio integer, bCerrado boolean, dFechaInicio timestamp,
               dFechaFin timestamp, bNotificacionEnviada boolean)
language sql stable as $$
  select r.iPeriodo, r.iMes, r.iAnio, r.bCerrado, r.dFechaInicio, r.dFechaFin, r.bNotificacionEnviada
  from rre_vigengiaderechoscierres r
  where r.iMes = p_imes and r.iAnio = p_ianio and r.bCerrado is not true order by r.iPeriodo;
$$;

create or replace function usp_readrre_vigengiaderechoscierrespercerradosmes(p_imes integer, p_ianio integer)
returns table (iPeriodo integer, iMes integer, iAnio integer, bCerrado boolean, dFechaInicio timestamp,
               dFechaFin timestamp, bNotificacionEnviada boolean)
language sql stable as $$
  select r.iPeriodo, r.iMes, r.iAnio, r.bCerrado, r.dFechaInicio, r.dFechaFin, r.bNotificacionEnviada
  from rre_vigengiaderechoscierres r
  where r.iMes = p_imes and r.iAnio = p_ianio and r.bCerrado is true order by r.iPeriodo;
$$;

-- VERIFICA_CIERRE_MES_ANTERIOR: the periods of the month before, its last period first (the DAO
-- reads the closed flag of the first row).
create or replace function usp_readrrevigdercierresperant(p_imes integer, p_ianio integer)
returns table (iPeriodo integer, iMes integer, iAnio integer, bCerrado boolean, dFechaInicio timestamp,
               dFechaFin timestamp, bNotificacionEnviada boolean)
language sql stable as $$
  with a as (select make_date(p_ianio, p_imes, 1) - interval '1 month' as m)
  select r.iPeriodo, r.iMes, r.iAnio, r.bCerrado, r.dFechaInicio, r.dFechaFin, r.bNotificacionEnviada
  from rre_vigengiaderechoscierres r cross join a
  where r.iAnio = extract(year from a.m) and r.iMes = extract(month from a.m)
  order by r.iPeriodo desc;
$$;

-- VERIFICA_PERIODO_POSTERIOR_FECHA_BAJA: the child's validity checks logged for a period after
-- the given month (yyyyMM) and period.
create or replace function usp_readrrevigperpostfechbaja(p_ccurpnino varchar, p_cmesingreso varchar, p_iperiodo integer)
returns table (cCURPNino varchar, iMes integer, iAnio integer, iPeriodo integer) language sql stable as $$
  select b.cCURPNino, b.iMes, b.iAnio, b.iPeriodo from rre_bitacoravigencia b
  where b.cCURPNino = p_ccurpnino
    and (b.iAnio * 100 + b.iMes, b.iPeriodo) > (vig_mes(p_cmesingreso)::integer, coalesce(p_iperiodo, 0));
$$;

-- UPDATE_NOTIFICACION_ENVIADA: the whole period row by its key.
create or replace function usp_updaterre_vigengiaderechoscierres(p_iperiodo integer, p_imes integer, p_ianio integer,
  p_dfechainicio timestamp, p_dfechafin timestamp, p_lcerrado boolean, p_lnotificacionenviada boolean)
returns void language sql as $$
  update rre_vigengiaderechoscierres set dFechaInicio = p_dfechainicio, dFechaFin = p_dfechafin,
         bCerrado = p_lcerrado, bNotificacionEnviada = p_lnotificacionenviada
  where iPeriodo = p_iperiodo and iMes = p_imes and iAnio = p_ianio;
$$;

-- SEARCH_CARGA_PERIODO: the periods begun so far, latest first: value "period|month|year" and
-- description.
create or replace function usp_readrre_vigengiaderechoscierrescargaperiodo()
returns table (Valor varchar, Descripcion varchar) language sql stable as $$
  select (r.iPeriodo || '|' || r.iMes || '|' || r.iAnio)::varchar,
         ('PERIODO ' || r.iPeriodo || ' ' || to_char(r.dFechaInicio, 'DD/MM/YYYY') || ' - ' || to_char(r.dFechaFin, 'DD/MM/YYYY'))::varchar
  from rre_vigengiaderechoscierres r where r.dFechaInicio <= now()
  order by r.iAnio desc, r.iMes desc, r.iPeriodo desc;
$$;

-- GET_FECHA_PRIMER_VIGENCIA_ULTIMA_VIGENCIA: the dates of the given period; without one, the
-- start of the first period and the end of the last.
create or replace function usp_readrre_vigengiaderechoscierresiniciofinvigencia(
  p_iperiodo integer default null, p_imes integer default null, p_ianio integer default null)
returns table (dFechaInicio timestamp, dFechaFin timestamp) language sql stable as $$
  select r.dFechaInicio, r.dFechaFin from rre_vigengiaderechoscierres r
  where p_iperiodo is not null and r.iPeriodo = p_iperiodo and r.iMes = p_imes and r.iAnio = p_ianio
  union all
  select min(r.dFechaInicio), max(r.dFechaFin) from rre_vigengiaderechoscierres r
  where p_iperiodo is null having count(*) > 0;
$$;

-- ===================== Validity log (PRE_BitracoraVigenciaDerecho) =====================
-- UPDATE_BITACORA: the child's result for the period, kept once per child and period.
create or replace function usp_rre_actulizabitacoravigencia(p_ccurpnino varchar, p_imes integer, p_ianio integer,
  p_ccvenumerosala varchar, p_iperiodo integer, p_iestatussindo integer)
returns void language sql as $$
  insert into rre_bitacoravigencia (cCURPNino, iMes, iAnio, iPeriodo, cCveNumeroSala, iEstatusSindo, dFecha)
  values (p_ccurpnino, p_imes, p_ianio, p_iperiodo, p_ccvenumerosala, p_iestatussindo, now())
  on conflict (cCURPNino, iMes, iAnio, iPeriodo) do update
    set cCveNumeroSala = excluded.cCveNumeroSala, iEstatusSindo = excluded.iEstatusSindo, dFecha = excluded.dFecha;
$$;

-- ULTIMA_FECHA_CONSULTA: when the child's validity was last checked in the month (yyyyMM) and
-- period; 1900-01-01 when never (the caller parses the value).
create or replace function usp_ultimafechavalidacion(p_ccurpnino varchar, p_cmesingreso varchar, p_iperiodo integer)
returns timestamp language sql stable as $$
  select coalesce(max(b.dFecha), '1900-01-01'::timestamp) from rre_bitacoravigencia b
  where b.cCURPNino = trim(p_ccurpnino) and b.iAnio * 100 + b.iMes = vig_mes(p_cmesingreso)::integer
    and b.iPeriodo = p_iperiodo;
$$;

-- ULTIMA_FECHA_CONSULTA_NOINSCRITOS: when any child of the insured person was last checked.
create or replace function usp_ultimafechavalidacionnoinscritos(p_cnss varchar)
returns timestamp language sql stable as $$
  select coalesce(max(b.dFecha), '1900-01-01'::timestamp)
  from rre_bitacoravigencia b join ninos n on n.CURPNino = b.cCURPNino
  where n.NSS = p_cnss;
$$;

-- ===================== Checks (SINDO) =====================
-- The tutor type as the validity service names it (tbl_cattipotutor: 1 A, 2 BI).
create or replace function vig_tipotutor(p_iidcattipotutor smallint)
returns varchar language sql stable as $$
  select coalesce((select t.cDescripcion from tbl_cattipotutor t where t.iIdCatTipoTutor = p_iidcattipotutor),
                  case p_iidcattipotutor when 1 then 'A' when 2 then 'BI' end)::varchar;
$$;

-- The enrolled children (of a room, of an insured person, or all) with their record in force in
-- the month, their tutor and the tutor's SINDO data and latest check in the month and period.
create or replace function vig_ninos(p_cvenumerosala varchar, p_nss varchar, p_mes varchar, p_periodo integer,
                                     p_cveestatus integer default 3)
returns table (CURPNino varchar, NombreNino varchar, CveEstatus smallint, DescEstatus varchar, MesIngreso varchar,
               CveTurno varchar, CveNumeroSala varchar, NSS varchar, NombreAsegurado varchar, CURP varchar,
               FechaBajaSINDO timestamp, iIdCatTipoTutor smallint, Matricula varchar, RegistroPatronal varchar,
               NombreAseguradoSINDO varchar, DelegacionSINDO varchar, RegistroPatronalSINDO varchar,
               EstatusSINDO integer, DescEstatusSINDO varchar, UltimoDiaServicio timestamp, Verificado boolean)
language sql stable as $$
  select n.CURPNino, sala_nombre_nino(n.CURPNino), n.CveEstatus, e.Descripcion, s.MesIngreso, s.CveTurno, s.CveNumeroSala,
         n.NSS, trim(concat_ws(' ', nullif(trim(a.Nombre), ''), nullif(trim(a.ApellidoPaterno), ''),
                                nullif(trim(a.ApellidoMaterno), '')))::varchar,
         a.CURP, a.FechaBajaSINDO, a.iIdCatTipoTutor, ea.Matricula, ea.RegistroPatronal,
         sd.NombreAseguradoSINDO, sd.DelegacionSINDO, sd.RegistroPatronalSINDO,
         coalesce(b.iEstatusSindo, a.EstatusSINDO), es.Descripcion,
         case when coalesce(b.iEstatusSindo, a.EstatusSINDO, 0) <> 0 then p.dFechaFin end,
         b.cCURPNino is not null
  from ninos n
  cross join lateral sala_nino_mes(n.CURPNino, vig_mes(p_mes)) s
  left join estatus e on e.CveEstatus = n.CveEstatus
  left join asegurados a on a.NSS = n.NSS
  left join empresaasegurado ea on ea.NSS = n.NSS
  left join aseguradossindo sd on sd.NSS = n.NSS
  left join rre_bitacoravigencia b on b.cCURPNino = n.CURPNino and b.iAnio * 100 + b.iMes = vig_mes(p_mes)::integer
                                   and b.iPeriodo = p_periodo
  left join estatussindo es on es.EstatusSINDO = coalesce(b.iEstatusSindo, a.EstatusSINDO)
  left join lateral vig_periodo(p_mes, p_periodo) p on true
  where n.CveEstatus = coalesce(p_cveestatus, 3)
    and (coalesce(trim(p_cvenumerosala), '') = '' or s.CveNumeroSala = p_cvenumerosala)
    and (coalesce(trim(p_nss), '') = '' or n.NSS = p_nss);
$$;

-- usp_ReadVigencias, by option:
--  2  the enrolled children to check (of the room, or of the insured person): status, entry month,
--     NSS, tutor, child, shift, child CURP, tutor CURP, room, SINDO withdrawal date, tutor type,
--     staff number, and by name the continuity reference of the child's latest request;
--  4  closes the period (month yyyyMM and period) once the checks are done;
--  5  the results of the period's checks (14 columns); 7 the same in 9 columns;
--  9  the children checked in the period;
--  any other option (the start-up's VERIFICA_CIERRA_PERIODO sends none) reads and changes nothing.
create or replace function usp_readvigencias(p_iopcion integer, p_ccvedelegacion varchar default null,
  p_ccvenumerounidad varchar default null, p_ccvenumerosala varchar default null, p_cmesreporte varchar default null,
  p_iperiodo integer default null, p_cnss varchar default null)
returns setof refcursor language plpgsql as $$
declare c refcursor;
begin
  if p_iopcion = 2 then
    open c for
      select v.CveEstatus, v.MesIngreso, v.NSS, v.NombreAsegurado, v.NombreNino, v.CveTurno, v.CURPNino, v.CURP,
             v.CveNumeroSala, v.FechaBajaSINDO, v.iIdCatTipoTutor, v.Matricula,
             so.iAnioReferenciaContinuidad::integer as iAnioReferenciaContinuidad,
             so.iFolioReferenciaContinuidad::integer as iFolioReferenciaContinuidad
      from vig_ninos(p_ccvenumerosala, p_cnss, p_cmesreporte, p_iperiodo) v
      left join lateral (select s.iAnioReferenciaContinuidad, s.iFolioReferenciaContinuidad from solicitudes s
                         where s.CURPNino = v.CURPNino order by s.Anio desc, s.Folio desc limit 1) so on true
      order by v.NSS, v.CURPNino;
  elsif p_iopcion = 4 then
    perform vig_cierra_periodo(p_cmesreporte, p_iperiodo);
    open c for select 1 as cerrado where false;
  elsif p_iopcion = 5 then
    open c for
      select v.CURPNino, v.NombreNino, v.CveEstatus, v.DescEstatus, v.NSS, v.NombreAsegurado, v.NombreAseguradoSINDO,
             v.DelegacionSINDO, v.RegistroPatronalSINDO, v.FechaBajaSINDO, v.UltimoDiaServicio, v.DescEstatusSINDO,
             v.RegistroPatronal, vig_tipotutor(v.iIdCatTipoTutor) as TipoTutor
      from vig_ninos(p_ccvenumerosala, p_cnss, p_cmesreporte, p_iperiodo) v where v.Verificado
      order by v.CveNumeroSala, v.NombreNino;
  elsif p_iopcion = 7 then
    open c for
      select v.DescEstatus, v.DescEstatusSINDO, v.NSS, v.NombreAsegurado, v.FechaBajaSINDO, v.DelegacionSINDO,
             v.RegistroPatronalSINDO, v.NombreNino, vig_tipotutor(v.iIdCatTipoTutor) as TipoTutor
      from vig_ninos(p_ccvenumerosala, p_cnss, p_cmesreporte, p_iperiodo) v where v.Verificado
      order by v.NSS, v.NombreNino;
  elsif p_iopcion = 9 then
    open c for
      select v.CURPNino from vig_ninos(p_ccvenumerosala, p_cnss, p_cmesreporte, p_iperiodo) v where v.Verificado
      order by v.CURPNino;
  else
    -- Any other option (the start-up's check sends none) reads and changes nothing.
    open c for select 1 as sinresultado where false;
  end if;
  return next c;
end $$;

-- conVigencias: option 4 closes the period (month yyyyMM, period) of the unit; option 9 gives the
-- enrolled children of the month (of the room, when one is given) and how many of them were
-- checked in the period.
create or replace function convigencias(pi_opcion smallint, ps_cvedelegacion varchar default null,
  ps_cvenumerounidad varchar default null, ps_cvenumerosala varchar default null, ps_mesreporte varchar default null,
  pi_periodo smallint default null, ps_nss varchar default null)
returns table (TotalInscritos smallint, TotalVigencias smallint) language plpgsql as $$
begin
  if pi_opcion = 4 then
    perform vig_cierra_periodo(ps_mesreporte, pi_periodo);
  elsif pi_opcion = 9 then
    return query
      select count(*)::smallint, (count(*) filter (where v.Verificado))::smallint
      from vig_ninos(ps_cvenumerosala, ps_nss, ps_mesreporte, pi_periodo) v;
  end if;
end $$;

-- SEARCH_VERIFICA_VIGENCIA_SALA: the room's children of a status (text) in the month, with their
-- tutor's SINDO data and the period's last check (10 columns).
create or replace function usp_readverificacionsala(p_ccveestatus varchar, p_ccvenumerosala varchar, p_cmesingreso varchar)
returns table (DescEstatus varchar, DescEstatusSINDO varchar, NSS varchar, Nombre varchar, FechaBajaSINDO timestamp,
               DelegacionSINDO varchar, RegistroPatronalSINDO varchar, NombreNino varchar,
               NombreAseguradoSINDO varchar, TipoTutor varchar)
language sql stable as $$
  select v.DescEstatus, v.DescEstatusSINDO, v.NSS, v.NombreAsegurado, v.FechaBajaSINDO, v.DelegacionSINDO,
         v.RegistroPatronalSINDO, v.NombreNino, v.NombreAseguradoSINDO, vig_tipotutor(v.iIdCatTipoTutor)
  from vig_ninos(p_ccvenumerosala, null, p_cmesingreso,
                 case when extract(day from now()) <= 15 then 1 else 2 end,
                 case when trim(p_ccveestatus) ~ '^[0-9]+$' then trim(p_ccveestatus)::integer else 3 end) v
  order by v.NombreNino;
$$;

-- SEARCH_RESULTADO_VERIFICA_VIGENCIA_SALA: the same children with the check results (14 columns).
create or replace function usp_readverificacionsalares(p_ccveestatus integer, p_ccvenumerosala varchar, p_cmesingreso varchar)
returns table (CURPNino varchar, NombreNino varchar, CveEstatus smallint, DescEstatus varchar, NSS varchar, Nombre varchar,
               NombreAseguradoSINDO varchar, DelegacionSINDO varchar, RegistroPatronalSINDO varchar,
               FechaBajaSINDO timestamp, UltimoDiaServicio timestamp, DescEstatusSINDO varchar,
               RegistroPatronal varchar, TipoTutor varchar)
language sql stable as $$
  select v.CURPNino, v.NombreNino, v.CveEstatus, v.DescEstatus, v.NSS, v.NombreAsegurado, v.NombreAseguradoSINDO,
         v.DelegacionSINDO, v.RegistroPatronalSINDO, v.FechaBajaSINDO, v.UltimoDiaServicio, v.DescEstatusSINDO,
         v.RegistroPatronal, vig_tipotutor(v.iIdCatTipoTutor)
  from vig_ninos(p_ccvenumerosala, null, p_cmesingreso,
                 case when extract(day from now()) <= 15 then 1 else 2 end, coalesce(p_ccveestatus, 3)) v
  order by v.NombreNino;
$$;

-- GET_VERIFICA_VIGENCIA_TRAMITE: the insured person of a request in process: NSS, SINDO withdrawal
-- date, tutor type and staff number.
create or replace function usp_readvigenciasolicitudestramite(p_cnss varchar)
returns table (NSS varchar, FechaBajaSINDO timestamp, iIdCatTipoTutor smallint, Matricula varchar)
language sql stable as $$
  select a.NSS, a.FechaBajaSINDO, a.iIdCatTipoTutor, ea.Matricula
  from asegurados a left join empresaasegurado ea on ea.NSS = a.NSS
  where a.NSS = p_cnss;
$$;

-- ===================== Report-generation log =====================
-- COUNT_REPORTE_GENERADO: the reports logged for a month (sent under @p_cCURPNino).
create or replace function usp_readbitacoragenerareportecount(p_ccurpnino varchar)
returns bigint language sql stable as $$
  select count(*) from bitacorageneracionreporte where MesReporte = p_ccurpnino;
$$;

create or replace function usp_readbitacoragenerareportefecha(p_creporte varchar, p_cmesreporte varchar, p_periodoreporte integer)
returns table (FechaUltimaGeneracion timestamp) language sql stable as $$
  select b.FechaUltimaGeneracion from bitacorageneracionreporte b
  where b.idReporte = p_creporte and b.MesReporte = p_cmesreporte and b.PeriodoReporte = p_periodoreporte;
$$;

create or replace function usp_createbitacoragenerareporte(p_cidreporte varchar, p_dfechaemision timestamp, p_cmesreporte varchar,
  p_periodoreporte integer, p_dfechaultimageneracion timestamp)
returns void language sql as $$
  insert into bitacorageneracionreporte (idReporte, MesReporte, PeriodoReporte, FechaEmision, FechaUltimaGeneracion)
  values (p_cidreporte, p_cmesreporte, p_periodoreporte, p_dfechaemision, p_dfechaultimageneracion);
$$;

-- The last-generation date comes as text in the server language's date order; declared as a
-- date, the stand-in converts it as SQL Server would.
create or replace function usp_updatebitacoragenerareporte(p_periodoreporte integer, p_dfechaemision timestamp,
  p_dfechaultimageneracion timestamp, p_cidreporte varchar, p_cmesreporte varchar)
returns void language sql as $$
  update bitacorageneracionreporte set FechaEmision = p_dfechaemision, FechaUltimaGeneracion = p_dfechaultimageneracion
  where idReporte = p_cidreporte and MesReporte = p_cmesreporte and PeriodoReporte = p_periodoreporte;
$$;
