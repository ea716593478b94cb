-- Vaccination: the vaccine catalogue (vacuna), the schedules (esquemavacunacion) and their doses
-- (dosis: Meses = age in months the dose is due), and each child's card (cartillavacunacion: one
-- row per vaccine and dose; FechaProg due date, FechaAplic applied date).
-- DAOs: CartillaVacunacionDao.2.cs, VacunaDao.2.cs, DosisDao.2.cs, EsquemaVacunacionDao.2.cs.
-- Vaccine, schedule and dose catalogues ship in 01_data.sql; additional doses are created
-- by the unit (INSERT_DOSIS).

-- ===================== Helpers =====================
-- The child's schedule: the one its card uses, else the latest schedule started by its birth,
-- else the current one.
create or replace function vac_esquema(p_curp varchar)
returns integer language sql stable as $$
  select coalesce(
    (select max(c.CveEsquemaVacunacion) from cartillavacunacion c where c.CURPNino = p_curp),
    (select e.CveEsquemaVacunacion from esquemavacunacion e, ninos n
      where n.CURPNino = p_curp and e.FechaInicio <= n.FechaNacimiento
      order by e.FechaInicio desc limit 1),
    (select e.CveEsquemaVacunacion from esquemavacunacion e order by e.Actual desc nulls last, e.FechaInicio desc nulls last limit 1));
$$;

-- Adds to a child's card the doses of its schedule it lacks, due at birth + Meses.
create or replace function vac_completa_cartilla(p_curp varchar)
returns integer language plpgsql as $$
declare
  v_esq integer := vac_esquema(p_curp);
  v_n integer;
begin
  insert into cartillavacunacion (CURPNino, CveVacuna, CveDosis, FechaProg, FechaAplic, Observaciones,
                                  CveEsquemaVacunacion, CveTipoAplicacionDosis, Reprogramada, bEnviar)
  select p_curp, d.CveVacuna, d.CveDosis, n.FechaNacimiento + make_interval(months => coalesce(d.Meses, 0)),
         null, null, d.CveEsquemaVacunacion, null, false, true
  from dosis d join ninos n on n.CURPNino = p_curp
  where d.CveEsquemaVacunacion = v_esq
    and not exists (select 1 from cartillavacunacion c where c.CURPNino = p_curp
                      and c.CveVacuna = d.CveVacuna and c.CveDosis = d.CveDosis);
  get diagnostics v_n = row_count;
  return v_n;
end;
$$;

-- The list of omitted vaccines (text: keys of vaccines or vaccine types, separated by commas).
create or replace function vac_omitida(p_lista varchar, p_cvevacuna varchar, p_tipo integer)
returns boolean language sql immutable as $$
  select coalesce(trim(p_lista), '') <> ''
     and coalesce(trim(p_cvevacuna) = any (select trim(x) from unnest(string_to_array(p_lista, ',')) x)
          or p_tipo::text = any (select trim(x) from unnest(string_to_array(p_lista, ',')) x), false);
$$;

-- ===================== Catalogues =====================
create or replace function usp_readvacuna(p_icvetipovacuna integer)
returns table (CveVacuna varchar, Descripcion varchar, CveTipoVacuna integer) language sql stable as $$
  select v.CveVacuna, v.Descripcion, v.CveTipoVacuna from vacuna v
  where p_icvetipovacuna is null or v.CveTipoVacuna = p_icvetipovacuna order by v.CveVacuna;
$$;

create or replace function usp_readvacunacvevacuna(p_ccvevacuna varchar)
returns table (CveVacuna varchar, Descripcion varchar, CveTipoVacuna integer) language sql stable as $$
  select v.CveVacuna, v.Descripcion, v.CveTipoVacuna from vacuna v where v.CveVacuna = p_ccvevacuna;
$$;

-- GET_ESQUEMA_VACUNACION (0: none)
create or replace function usp_exefnesquemavacunacion(p_ccurp varchar)
returns integer language sql stable as $$
  select coalesce(vac_esquema(p_ccurp), 0);
$$;

create or replace function usp_readdosiscount(p_ccvevacuna varchar, p_ccvedosis varchar, p_icveesquemavacunacion integer)
returns bigint language sql stable as $$
  select count(*) from dosis d
  where d.CveVacuna = p_ccvevacuna and d.CveDosis = p_ccvedosis and d.CveEsquemaVacunacion = p_icveesquemavacunacion;
$$;

-- INSERT_DOSIS: an additional dose of the schedule.
create or replace function usp_createdosis(p_ccvevacuna varchar, p_ccvedosis varchar, p_imeses smallint,
  p_icveesquemavacunacion integer)
returns void language sql as $$
  insert into dosis (CveVacuna, CveDosis, Meses, CveEsquemaVacunacion, Descripcion, bEnviar)
  values (p_ccvevacuna, p_ccvedosis, p_imeses, p_icveesquemavacunacion, p_ccvedosis, true);
$$;

create or replace function usp_readsyncdosis()
returns table (CveVacuna varchar, CveDosis varchar, Meses smallint, CveEsquemaVacunacion integer)
language sql stable as $$
  select d.CveVacuna, d.CveDosis, d.Meses, d.CveEsquemaVacunacion from dosis d where d.bEnviar
  order by d.CveEsquemaVacunacion, d.CveVacuna, d.CveDosis;
$$;

-- ===================== The card =====================
create or replace function usp_readcartillavacunacioncount(p_ccurpnino varchar)
returns bigint language sql stable as $$
  select count(*) from cartillavacunacion c where c.CURPNino = p_ccurpnino;
$$;

-- CREATE_CARTILLA_VACUNACION: the card of a newly enrolled child from its schedule.
create or replace function usp_readcartilla(p_ccurpnino varchar)
returns void language sql as $$
  select vac_completa_cartilla(p_ccurpnino);
$$;

-- UPDATE_FECHA_PROG_CARTILLA: due dates of the doses not applied counted from the given birth date.
create or replace function usp_updatecartillavacunacioncrea(p_dfechprog timestamp, p_ccurpnino varchar)
returns void language sql as $$
  update cartillavacunacion c
     set FechaProg = p_dfechprog + make_interval(months => coalesce(d.Meses, 0)), bEnviar = true
    from dosis d
   where c.CURPNino = p_ccurpnino and c.FechaAplic is null
     and d.CveVacuna = c.CveVacuna and d.CveDosis = c.CveDosis and d.CveEsquemaVacunacion = c.CveEsquemaVacunacion;
$$;

-- UPDATE_VACUNA_INFLUENZA (every start): the doses the enrolled children's cards lack.
create or replace function usp_readagregacartillasfaltante()
returns void language sql as $$
  select count(vac_completa_cartilla(c.CURPNino))
  from (select distinct x.CURPNino from cartillavacunacion x join ninos n on n.CURPNino = x.CURPNino
         where rpt_activo(n.CURPNino, current_date)) c;
$$;

-- SEARCH_CARTILLA_BY_CURP
create or replace function usp_readvacunascartillavacunacion(p_ccurpnino varchar)
returns table (Descripcion varchar, CveVacuna varchar, CveDosis varchar, DescDosis varchar, FechaProg timestamp,
               FechaAplic timestamp, Observaciones varchar, Icono varchar, CveTipoAplicacionDosis integer,
               Reprogramada boolean)
language sql stable as $$
  select v.Descripcion, c.CveVacuna, c.CveDosis, coalesce(d.Descripcion, c.CveDosis), c.FechaProg, c.FechaAplic,
         c.Observaciones, v.Icono, c.CveTipoAplicacionDosis, coalesce(c.Reprogramada, false)
  from cartillavacunacion c
  left join vacuna v on v.CveVacuna = c.CveVacuna
  left join dosis d on d.CveVacuna = c.CveVacuna and d.CveDosis = c.CveDosis and d.CveEsquemaVacunacion = c.CveEsquemaVacunacion
  where c.CURPNino = p_ccurpnino
  order by c.FechaProg nulls last, c.CveVacuna, c.CveDosis;
$$;

-- COUNT_NUM_MAX_DOSIS: the highest dose number of the vaccine on the child's card (0: none).
create or replace function usp_readdosismax(p_ccurpnino varchar, p_ccvevacuna varchar)
returns bigint language sql stable as $$
  select coalesce(max(trim(c.CveDosis)::bigint), 0) from cartillavacunacion c
  where c.CURPNino = p_ccurpnino and c.CveVacuna = p_ccvevacuna and trim(c.CveDosis) ~ '^\d+$';
$$;

-- CREATE_VACUNA_CARTILLA_VACUNACION: an additional dose on the card (the schedule key comes as text).
create or replace function usp_createcartillavacunacion(p_curpnino varchar, p_ccvevacuna varchar, p_ccvedosis varchar,
  p_dfechprog timestamp, p_dfechaplic timestamp, p_cobservaciones varchar, p_icveesquemavacunacion varchar)
returns void language sql as $$
  insert into cartillavacunacion (CURPNino, CveVacuna, CveDosis, FechaProg, FechaAplic, Observaciones,
                                  CveEsquemaVacunacion, Reprogramada, bEnviar)
  values (p_curpnino, p_ccvevacuna, p_ccvedosis, p_dfechprog, p_dfechaplic, p_cobservaciones,
          nullif(trim(p_icveesquemavacunacion), '')::integer, false, true);
$$;

create or replace function usp_deletecartillavacunacion(p_ccvevacuna varchar, p_ccvedosis varchar, p_ccurpnino varchar)
returns void language sql as $$
  delete from cartillavacunacion where CURPNino = p_ccurpnino and CveVacuna = p_ccvevacuna and CveDosis = p_ccvedosis;
$$;

-- UPDATE_CARTILLA_VACUNACION: the application of a dose.
create or replace function usp_updatecartillavacunacionactualiza(p_ccvevacuna varchar, p_ccurpnino varchar,
  p_icvetipoaplicaciondosis integer, p_cobservaciones varchar, p_dfechaplic timestamp, p_ccvedosis varchar)
returns void language sql as $$
  update cartillavacunacion
     set CveTipoAplicacionDosis = p_icvetipoaplicaciondosis, Observaciones = p_cobservaciones,
         FechaAplic = p_dfechaplic, bEnviar = true
   where CURPNino = p_ccurpnino and CveVacuna = p_ccvevacuna and CveDosis = p_ccvedosis;
$$;

-- UPDATE_ELIMINA_VACUNA_CARTILLA_VACUNACION: the dose's application is removed (the dose stays).
create or replace function usp_updatecartillavacunacionelimina(p_ccvevacuna varchar, p_ccurpnino varchar, p_ccvedosis varchar)
returns void language sql as $$
  update cartillavacunacion
     set FechaAplic = null, CveTipoAplicacionDosis = null, Observaciones = null, bEnviar = true
   where CURPNino = p_ccurpnino and CveVacuna = p_ccvevacuna and CveDosis = p_ccvedosis;
$$;

-- UPDATE_REPROGRAMA_VACUNA: a new due date, with the reason.
create or replace function usp_updatecartillavacunacion(p_dfechprog timestamp, p_cobservaciones varchar,
  p_ccurpnino varchar, p_ccvevacuna varchar, p_ccvedosis varchar)
returns void language sql as $$
  update cartillavacunacion
     set FechaProg = p_dfechprog, Observaciones = p_cobservaciones, Reprogramada = true, bEnviar = true
   where CURPNino = p_ccurpnino and CveVacuna = p_ccvevacuna and CveDosis = p_ccvedosis;
$$;

-- ===================== Reports =====================
-- SEARCH_REPORTE_VACUNAS: doses applied in the month, but for the omitted vaccines (the command sends
-- their keys joined by commas, or '' quoted-empty when there are none).
create or replace function usp_readreportevacuna(p_cmes varchar, p_canio varchar, p_ccvedelegacion varchar,
  p_ccvenumerounidad varchar, p_ccvevacuna varchar)
returns table (Nombre varchar, DescSala varchar, DescVacuna varchar, FechaAplic timestamp, DescLocalidad varchar,
               DescRegion varchar)
language sql stable as $$
  select sala_nombre_nino(c.CURPNino), ns.Descripcion, v.Descripcion, c.FechaAplic, u.DescLocalidad, u.DescRegion
  from cartillavacunacion c
  left join vacuna v on v.CveVacuna = c.CveVacuna
  left join numerossala ns on ns.CveNumeroSala = rpt_sala(c.CURPNino, to_char(c.FechaAplic, 'YYYYMM'))
  left join lateral (select x.DescLocalidad, x.DescRegion from unidad x
                      where (coalesce(p_ccvedelegacion, '') = '' or x.CveDelegacion = p_ccvedelegacion)
                        and (coalesce(p_ccvenumerounidad, '') = '' or x.CveNumeroUnidad = p_ccvenumerounidad)
                      limit 1) u on true
  where c.FechaAplic is not null
    and extract(month from c.FechaAplic) = nullif(trim(p_cmes), '')::integer
    and extract(year from c.FechaAplic) = nullif(trim(p_canio), '')::integer
    and not vac_omitida(p_ccvevacuna, c.CveVacuna, v.CveTipoVacuna)
  order by 1, c.FechaAplic;
$$;

-- SEARCH_NEW_REPORTE_INMUNIZACIONES: the child's card with the template cell of each dose.
create or replace function usp_readrptcartillavacunacion(p_ccurpnino varchar, p_icvereporteexcel integer)
returns table (NombreCompleto varchar, FechaNacimiento timestamp, FechaInscripcion timestamp, FechaProg timestamp,
               FechaAplic timestamp, CveVacuna varchar, DescVacuna varchar, Enfermedad varchar, CveDosis varchar,
               DescDosis varchar, Observaciones varchar, CveTipoAplicacionDosis integer, Fila integer, Columna integer,
               Mes smallint)
language sql stable as $$
  select sala_nombre_nino(n.CURPNino), n.FechaNacimiento, n.FechaInscripcion, c.FechaProg, c.FechaAplic, c.CveVacuna,
         v.Descripcion, v.Enfermedad, c.CveDosis, coalesce(d.Descripcion, c.CveDosis), c.Observaciones,
         c.CveTipoAplicacionDosis, r.Fila, r.Columna, d.Meses
  from cartillavacunacion c join ninos n on n.CURPNino = c.CURPNino
  left join vacuna v on v.CveVacuna = c.CveVacuna
  left join dosis d on d.CveVacuna = c.CveVacuna and d.CveDosis = c.CveDosis and d.CveEsquemaVacunacion = c.CveEsquemaVacunacion
  left join configreporteexcel r on r.CveReporteExcel = p_icvereporteexcel and r.CveVacuna = c.CveVacuna and r.CveDosis = c.CveDosis
  where c.CURPNino = p_ccurpnino
  order by c.FechaProg nulls last, c.CveVacuna, c.CveDosis;
$$;

-- SEARCH_REPORTE_INMUNIZACIONES (obsolete): the applied doses with their template cell.
create or replace function usp_readinforeporteinmunizaciones(p_ccurpnino varchar, p_icvereporteexcel integer)
returns table (NombreCompleto varchar, FechaNacimiento timestamp, FechaInscripcion timestamp, FechaAplic timestamp,
               CveVacuna varchar, DescVacuna varchar, CveDosis varchar, Observaciones varchar,
               CveTipoAplicacionDosis integer, Fila integer, Columna integer)
language sql stable as $$
  select x.NombreCompleto, x.FechaNacimiento, x.FechaInscripcion, x.FechaAplic, x.CveVacuna, x.DescVacuna, x.CveDosis,
         x.Observaciones, x.CveTipoAplicacionDosis, x.Fila, x.Columna
  from usp_readrptcartillavacunacion(p_ccurpnino, p_icvereporteexcel) x where x.FechaAplic is not null;
$$;

-- ===================== Alarms =====================
-- Doses due by today and not applied, of the enrolled children, without the omitted vaccines.
create or replace function usp_readalarmavacunassala(p_ccvetipovacuna varchar)
returns table (CURPNino varchar, NombreCompleto varchar, DescDosis varchar, FechaProg timestamp, DescSala varchar)
language sql stable as $$
  select c.CURPNino, sala_nombre_nino(c.CURPNino),
         (coalesce(v.Descripcion, c.CveVacuna) || ' ' || coalesce(d.Descripcion, c.CveDosis))::varchar,
         c.FechaProg, ns.Descripcion
  from cartillavacunacion c
  left join vacuna v on v.CveVacuna = c.CveVacuna
  left join dosis d on d.CveVacuna = c.CveVacuna and d.CveDosis = c.CveDosis and d.CveEsquemaVacunacion = c.CveEsquemaVacunacion
  left join numerossala ns on ns.CveNumeroSala = rpt_sala(c.CURPNino, to_char(current_date, 'YYYYMM'))
  where c.FechaAplic is null and c.FechaProg::date <= current_date
    and rpt_activo(c.CURPNino, current_date)
    and not vac_omitida(p_ccvetipovacuna, c.CveVacuna, v.CveTipoVacuna)
  order by 2, c.FechaProg;
$$;

create or replace function usp_readalarmavacunas(p_ccvetipovacuna varchar)
returns table (CURPNino varchar, NombreCompleto varchar, DescDosis varchar, FechaProg timestamp)
language sql stable as $$
  select x.CURPNino, x.NombreCompleto, x.DescDosis, x.FechaProg from usp_readalarmavacunassala(p_ccvetipovacuna) x;
$$;

-- ===================== Sync =====================
create or replace function usp_readsynccartillavacunacion()
returns table (CURPNino varchar, CveVacuna varchar, CveDosis varchar, FechaProg timestamp, FechaAplic timestamp,
               Observaciones varchar, CveEsquemaVacunacion integer, CveTipoAplicacionDosis integer)
language sql stable as $$
  select c.CURPNino, c.CveVacuna, c.CveDosis, c.FechaProg, c.FechaAplic, c.Observaciones, c.CveEsquemaVacunacion,
         c.CveTipoAplicacionDosis
  from cartillavacunacion c where c.bEnviar order by c.CURPNino, c.CveVacuna, c.CveDosis;
$$;

create or replace function usp_updatesynccartillavacunacion(p_curpnino varchar, p_cvevacuna varchar, p_cvedosis varchar)
returns void language sql as $$
  update cartillavacunacion set bEnviar = false
  where CURPNino = p_curpnino and CveVacuna = p_cvevacuna and CveDosis = p_cvedosis;
$$;
