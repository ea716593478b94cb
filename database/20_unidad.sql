-- The unit: its record, the request-priority checks, the over-enrolment permission, medical
-- units, and the helpers the room functions (22_salas.sql, 23_salanino.sql) share.
-- DAOs: UnidadDao.2.cs, UnidadConvenioDao.2.cs, UnidadMedicaDao.2.cs, PermisoUnidadesDao.2.cs.
-- The unit table holds one row (DBConfig's first configuration); the reads without keys read it.

-- ===================== Helpers (age and rooms) =====================
-- Age at a date in the unit a room catalogue row gives its limits in: D(ías), M(eses), A(ños)
-- (first letter, any case; no unit counts months). Completed units, as a birthday counts.
create or replace function sala_edad(p_fnac timestamp, p_fref timestamp, p_unidad varchar)
returns integer language sql immutable as $$
  select case upper(left(coalesce(trim(p_unidad), 'M'), 1))
           when 'D' then (p_fref::date - p_fnac::date)
           when 'A' then extract(year from age(p_fref::date, p_fnac::date))::integer
           else (extract(year from age(p_fref::date, p_fnac::date)) * 12
                 + extract(month from age(p_fref::date, p_fnac::date)))::integer
         end;
$$;

-- True when a child born p_fnac fits the age range of the catalogue room at p_fref.
create or replace function sala_edad_cabe(p_fnac timestamp, p_fref timestamp, p_cvenumerosala varchar)
returns boolean language sql stable as $$
  select coalesce((
    select sala_edad(p_fnac, p_fref, n.UnidadEdadMinima) >= coalesce(n.EdadMinima, 0)
       and (n.EdadMaxima is null or sala_edad(p_fnac, p_fref, n.UnidadEdadMaxima) <= n.EdadMaxima)
    from numerossala n where n.CveNumeroSala = p_cvenumerosala), false);
$$;

-- The unit's room (of the rooms with a capacity) whose age range fits the child at p_fref;
-- where ranges overlap the lowest key. Null when none fits.
create or replace function sala_por_edad(p_fnac timestamp, p_fref timestamp,
                                         p_cvedelegacion varchar default null, p_cvenumerounidad varchar default null)
returns varchar language sql stable as $$
  select s.CveNumeroSala::varchar
  from salas s
  where coalesce(s.Capacidad, 0) > 0
    and (coalesce(p_cvedelegacion, '') = '' or s.CveDelegacion = p_cvedelegacion)
    and (coalesce(p_cvenumerounidad, '') = '' or s.CveNumeroUnidad = p_cvenumerounidad)
    and sala_edad_cabe(p_fnac, p_fref, s.CveNumeroSala)
  order by s.CveNumeroSala
  limit 1;
$$;

-- Full name of a child as the lists show it.
create or replace function sala_nombre_nino(p_curp varchar)
returns varchar language sql stable as $$
  select trim(concat_ws(' ', nullif(trim(n.Nombre), ''), nullif(trim(n.ApellidoPaterno), ''),
                        nullif(trim(n.ApellidoMaterno), '')))::varchar
  from ninos n where n.CURPNino = p_curp;
$$;

-- The child's latest room record (last entry month).
create or replace function sala_actual_nino(p_curp varchar)
returns varchar language sql stable as $$
  select sn.CveNumeroSala::varchar from salasnino sn
  where sn.CURPNino = p_curp order by sn.MesIngreso desc, sn.FechaRegistro desc nulls last limit 1;
$$;

-- The record in force for a child in a month (yyyyMM).
create or replace function sala_nino_mes(p_curp varchar, p_mes varchar)
returns table (CURPNino varchar, CveTurno varchar, MesIngreso varchar, CveNumeroSala varchar,
               CveNumeroUnidad varchar, CveDelegacion varchar, FechaRegistro timestamp)
language sql stable as $$
  select sn.CURPNino, sn.CveTurno, sn.MesIngreso, sn.CveNumeroSala, sn.CveNumeroUnidad, sn.CveDelegacion, sn.FechaRegistro
  from salasnino sn where sn.CURPNino = p_curp and sn.MesIngreso <= p_mes
  order by sn.MesIngreso desc limit 1;
$$;

-- ===================== Unidad =====================
-- usp_ReadUnidades: GET_VARIABLES_INFO calls it with no keys and reads the unit's settings
-- (18 columns); GET_VARIABLES sends delegation and unit number and reads name, director and
-- contact (5 columns). One result set either way, so the function returns a cursor.
create or replace function usp_readunidades(p_ccvedelegacion varchar default null, p_ccvenumerounidad varchar default null)
returns setof refcursor language plpgsql as $$
declare c refcursor;
begin
  if p_ccvedelegacion is null and p_ccvenumerounidad is null then
    open c for
      select u.CveNumeroUnidad, u.CveDelegacion, u.CveSubdelegacion, u.UltimaSalaAse, u.UltimaSalaDRARONO,
             u.FechaFinCiclo, u.CveLocalidad, u.CveEsquema, u.Telefono, u.Extension, u.CvePresupuestal,
             u.CvePrei, u.HoraEntrada, u.HoraSalida, u.cIncorporacionSEP, u.cRegistroSEP,
             nullif(trim(u.iCveEstatus), '')::smallint as iCveEstatus, u.dCierreDefinitivo
      from unidad u;
  else
    open c for
      select u.Nombre, u.Directora, u.Telefono, u.Extension, u.CorreoElectronico
      from unidad u
      where u.CveDelegacion = p_ccvedelegacion and u.CveNumeroUnidad = p_ccvenumerounidad;
  end if;
  return next c;
end $$;

create or replace function usp_readunidadesall(p_ccvedelegacion varchar, p_ccvenumerounidad varchar)
returns table (CveNumeroUnidad varchar, CveDelegacion varchar, CveTipoUnidad varchar, Nombre varchar,
               CvePresupuestal varchar, Capacidad integer, CveSubdelegacion varchar, NumeroGuia varchar,
               CveUnidadSINDO varchar, Directora varchar, Telefono varchar, Extension varchar,
               CorreoElectronico varchar, Calle varchar, NumeroExterior varchar, NumeroInterior varchar,
               Colonia varchar, CodigoPostal varchar, UltimaSalaAse varchar, UltimaSalaDRARONO varchar,
               FechaFinCiclo timestamp, CveEsquema varchar, CveLocalidad varchar, Cuota smallint, RFC varchar,
               DomicilioFiscal varchar, DescLocalidad varchar, DescRegion varchar)
language sql stable as $$
  select u.CveNumeroUnidad, u.CveDelegacion, u.CveTipoUnidad, u.Nombre, u.CvePresupuestal, u.Capacidad,
         u.CveSubdelegacion, u.NumeroGuia, u.CveUnidadSINDO, u.Directora, u.Telefono, u.Extension,
         u.CorreoElectronico, u.Calle, u.NumeroExterior, u.NumeroInterior, u.Colonia, u.CodigoPostal,
         u.UltimaSalaAse, u.UltimaSalaDRARONO, u.FechaFinCiclo, u.CveEsquema, u.CveLocalidad,
         round(u.Cuota)::smallint, u.RFC, u.DomicilioFiscal, u.DescLocalidad, u.DescRegion
  from unidad u
  where u.CveDelegacion = p_ccvedelegacion and u.CveNumeroUnidad = p_ccvenumerounidad;
$$;

-- GET_DATOS_UNIDAD: the delegation's name with the unit's display data.
create or replace function usp_readunidadesdatos(p_ccvedelegacion varchar, p_ccvenumerounidad varchar)
returns table (DescDelegacion varchar, Nombre varchar, Directora varchar, Telefono varchar, Extension varchar,
               CorreoElectronico varchar, HoraEntrada timestamp, HoraSalida timestamp,
               cIncorporacionSEP varchar, FechaFinCiclo timestamp)
language sql stable as $$
  select d.Descripcion, u.Nombre, u.Directora, u.Telefono, u.Extension, u.CorreoElectronico,
         u.HoraEntrada, u.HoraSalida, u.cIncorporacionSEP, u.FechaFinCiclo
  from unidad u left join delegacion d on d.CveDelegacion = u.CveDelegacion
  where u.CveDelegacion = p_ccvedelegacion and u.CveNumeroUnidad = p_ccvenumerounidad;
$$;

create or replace function usp_readunidadfechainicio()
returns table (FechaInicio timestamp) language sql stable as $$
  select u.FechaInicio from unidad u;
$$;

-- UPDATE_UNIDAD (frmGuarderia): every field of the unit by its key, SEP data, status and the
-- date of definitive closing included.
create or replace function usp_updateunidades(
  p_icapacidad integer, p_dfechafinciclo timestamp, p_ncuota double precision, p_cdirectora varchar,
  p_ctelefono varchar, p_cextension varchar, p_ccorreoelectronico varchar, p_ccalle varchar,
  p_cnumeroexterior varchar, p_cnumerointerior varchar, p_ccolonia varchar, p_cdomiciliofiscal varchar,
  p_cdesclocalidad varchar, p_cdescregion varchar, p_ccvenumerounidad varchar, p_ccvedelegacion varchar,
  p_ccvetipounidad varchar, p_cnombre varchar, p_ccvepresupuestal varchar, p_ccvesubdelegacion varchar,
  p_ccvelocalidad varchar, p_crfc varchar, p_cnumeroguia varchar, p_ccveunidadsindo varchar,
  p_ccodigopostal varchar, p_cultimasalaase varchar, p_cultimasaladrarono varchar, p_ccveesquema varchar,
  p_dfechainicio timestamp, p_ccveprei varchar, p_dhoraentrada timestamp, p_dhorasalida timestamp,
  p_cregistropatronal varchar, p_cincorporacionsep varchar default null, p_cregistrosep varchar default null,
  p_icveestatus varchar default null, p_dcierredefinitivo timestamp default null)
returns void language sql as $$
  update unidad set
    Capacidad = p_icapacidad, FechaFinCiclo = p_dfechafinciclo, Cuota = p_ncuota, Directora = p_cdirectora,
    Telefono = p_ctelefono, Extension = p_cextension, CorreoElectronico = p_ccorreoelectronico,
    Calle = p_ccalle, NumeroExterior = p_cnumeroexterior, NumeroInterior = p_cnumerointerior,
    Colonia = p_ccolonia, DomicilioFiscal = p_cdomiciliofiscal, DescLocalidad = p_cdesclocalidad,
    DescRegion = p_cdescregion, CveTipoUnidad = trim(p_ccvetipounidad), Nombre = trim(p_cnombre),
    CvePresupuestal = trim(p_ccvepresupuestal), CveSubdelegacion = trim(p_ccvesubdelegacion),
    CveLocalidad = trim(p_ccvelocalidad), RFC = trim(p_crfc), NumeroGuia = trim(p_cnumeroguia),
    CveUnidadSINDO = trim(p_ccveunidadsindo), CodigoPostal = trim(p_ccodigopostal),
    UltimaSalaAse = trim(p_cultimasalaase), UltimaSalaDRARONO = trim(p_cultimasaladrarono),
    CveEsquema = trim(p_ccveesquema), FechaInicio = p_dfechainicio, CvePrei = trim(p_ccveprei),
    HoraEntrada = p_dhoraentrada, HoraSalida = p_dhorasalida, cRegistroPatronal = p_cregistropatronal,
    cIncorporacionSEP = p_cincorporacionsep, cRegistroSEP = p_cregistrosep,
    iCveEstatus = trim(p_icveestatus), dCierreDefinitivo = p_dcierredefinitivo::date
  where CveNumeroUnidad = trim(p_ccvenumerounidad) and CveDelegacion = trim(p_ccvedelegacion);
$$;

-- UPDATE_UNIDADES (the data-sync update of the unit): the base fields by the unit's key.
create or replace function usp_updateunidad(
  p_icapacidad integer, p_dfechafinciclo timestamp, p_ncuota double precision, p_cdirectora varchar,
  p_ctelefono varchar, p_cextension varchar, p_ccorreoelectronico varchar, p_ccalle varchar,
  p_cnumeroexterior varchar, p_cnumerointerior varchar, p_ccolonia varchar, p_cdomiciliofiscal varchar,
  p_cdesclocalidad varchar, p_cdescregion varchar, p_ccvenumerounidad varchar, p_ccvedelegacion varchar,
  p_cnombre varchar, p_ccvepresupuestal varchar, p_ccvesubdelegacion varchar, p_ccvelocalidad varchar,
  p_crfc varchar, p_cnumeroguia varchar, p_ccveunidadsindo varchar, p_ccodigopostal varchar,
  p_cultimasalaase varchar, p_cultimasaladrarono varchar, p_ccveesquema varchar, p_dfechainicio timestamp,
  p_ccveprei varchar, p_dhoraentrada timestamp, p_dhorasalida timestamp, p_cregistropatronal varchar)
returns void language sql as $$
  update unidad set
    Capacidad = p_icapacidad, FechaFinCiclo = p_dfechafinciclo, Cuota = p_ncuota, Directora = p_cdirectora,
    Telefono = p_ctelefono, Extension = p_cextension, CorreoElectronico = p_ccorreoelectronico,
    Calle = p_ccalle, NumeroExterior = p_cnumeroexterior, NumeroInterior = p_cnumerointerior,
    Colonia = p_ccolonia, DomicilioFiscal = p_cdomiciliofiscal, DescLocalidad = p_cdesclocalidad,
    DescRegion = p_cdescregion, Nombre = p_cnombre, CvePresupuestal = p_ccvepresupuestal,
    CveSubdelegacion = p_ccvesubdelegacion, CveLocalidad = p_ccvelocalidad, RFC = p_crfc,
    NumeroGuia = p_cnumeroguia, CveUnidadSINDO = p_ccveunidadsindo, CodigoPostal = p_ccodigopostal,
    UltimaSalaAse = p_cultimasalaase, UltimaSalaDRARONO = p_cultimasaladrarono, CveEsquema = p_ccveesquema,
    FechaInicio = p_dfechainicio, CvePrei = trim(p_ccveprei), HoraEntrada = p_dhoraentrada,
    HoraSalida = p_dhorasalida, cRegistroPatronal = p_cregistropatronal
  where CveNumeroUnidad = p_ccvenumerounidad and CveDelegacion = p_ccvedelegacion;
$$;

-- DBConfig's first configuration writes the unit through this procedure on a fresh database:
-- the row is inserted when the unit is missing, else updated by its key.
create or replace function usp_updateunidadstockalimdetalle(
  p_icapacidad integer, p_dfechafinciclo timestamp, p_ncuota double precision, p_cdirectora varchar,
  p_ctelefono varchar, p_cextension varchar, p_ccorreoelectronico varchar, p_ccalle varchar,
  p_cnumeroexterior varchar, p_cnumerointerior varchar, p_ccolonia varchar, p_cdomiciliofiscal varchar,
  p_cdesclocalidad varchar, p_cdescregion varchar, p_ccvenumerounidad varchar, p_ccvedelegacion varchar,
  p_cnombre varchar, p_ccvepresupuestal varchar, p_ccvesubdelegacion varchar, p_ccvelocalidad varchar,
  p_crfc varchar, p_cnumeroguia varchar, p_ccveunidadsindo varchar, p_ccodigopostal varchar,
  p_cultimasalaase varchar, p_cultimasaladrarono varchar, p_ccveesquema varchar, p_dfechainicio timestamp,
  p_ccveprei varchar, p_dhoraentrada timestamp, p_dhorasalida timestamp, p_cregistropatronal varchar)
returns void language plpgsql as $$
begin
  perform usp_updateunidad(p_icapacidad, p_dfechafinciclo, p_ncuota, p_cdirectora, p_ctelefono, p_cextension,
    p_ccorreoelectronico, p_ccalle, p_cnumeroexterior, p_cnumerointerior, p_ccolonia, p_cdomiciliofiscal,
    p_cdesclocalidad, p_cdescregion, p_ccvenumerounidad, p_ccvedelegacion, p_cnombre, p_ccvepresupuestal,
    p_ccvesubdelegacion, p_ccvelocalidad, p_crfc, p_cnumeroguia, p_ccveunidadsindo, p_ccodigopostal,
    p_cultimasalaase, p_cultimasaladrarono, p_ccveesquema, p_dfechainicio, p_ccveprei, p_dhoraentrada,
    p_dhorasalida, p_cregistropatronal);
  if not exists (select 1 from unidad where CveNumeroUnidad = p_ccvenumerounidad and CveDelegacion = p_ccvedelegacion) then
    insert into unidad (CveNumeroUnidad, CveDelegacion, Capacidad, FechaFinCiclo, Cuota, Directora, Telefono,
      Extension, CorreoElectronico, Calle, NumeroExterior, NumeroInterior, Colonia, DomicilioFiscal,
      DescLocalidad, DescRegion, Nombre, CvePresupuestal, CveSubdelegacion, CveLocalidad, RFC, NumeroGuia,
      CveUnidadSINDO, CodigoPostal, UltimaSalaAse, UltimaSalaDRARONO, CveEsquema, FechaInicio, CvePrei,
      HoraEntrada, HoraSalida, cRegistroPatronal)
    values (p_ccvenumerounidad, p_ccvedelegacion, p_icapacidad, p_dfechafinciclo, p_ncuota, p_cdirectora,
      p_ctelefono, p_cextension, p_ccorreoelectronico, p_ccalle, p_cnumeroexterior, p_cnumerointerior,
      p_ccolonia, p_cdomiciliofiscal, p_cdesclocalidad, p_cdescregion, p_cnombre, p_ccvepresupuestal,
      p_ccvesubdelegacion, p_ccvelocalidad, p_crfc, p_cnumeroguia, p_ccveunidadsindo, p_ccodigopostal,
      p_cultimasalaase, p_cultimasaladrarono, p_ccveesquema, p_dfechainicio, trim(p_ccveprei),
      p_dhoraentrada, p_dhorasalida, p_cregistropatronal);
  end if;
end $$;

-- VERIFICA_SP: 1 when a stored procedure (function) of that name exists, else 0.
create or replace function usp_readsysobjectsexists(p_nombresp varchar)
returns integer language sql stable as $$
  select case when exists (select 1 from pg_proc p join pg_namespace n on n.oid = p.pronamespace
                           where n.nspname = 'public'
                             and p.proname = lower(regexp_replace(trim(p_nombresp), '^(\[?dbo\]?\.)?\[?|\]$', '', 'g')))
              then 1 else 0 end;
$$;

-- GET_GENERA_PREFACTURA: the unit's billing data for a month (yyyyMM): the children with a room
-- record in force in the month times the unit's fee, at the percentage p_ctipopago gives (100 when not a number),
-- VAT 16%. p_cfecha is the invoice date shown in the folio.
create or replace function usp_readunidadesprefactura(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
  p_cmesconsulta varchar, p_cfecha varchar, p_ctipopago varchar)
returns table (Folio varchar, Nombre varchar, RFC varchar, CveNumeroUnidad varchar, Direccion varchar,
               Telefono varchar, DomicilioFiscal varchar, DescLocalidad varchar, DescDelegacion varchar,
               NombreInstitucion varchar, DraronoRfc varchar, DireccionSubDeleg varchar, CiudadSubDeleg varchar,
               ColoniaSubDeleg varchar, PorcientoPago varchar, Subtotal real, Pago real, IVA real, Total real)
language sql stable as $$
  with u as (
    select u.*, coalesce(case when trim(p_ctipopago) ~ '^[0-9]+(\.[0-9]+)?$' then trim(p_ctipopago)::numeric end, 100) as pct,
           (select count(*) from ninos n cross join lateral sala_nino_mes(n.CURPNino, p_cmesconsulta) sn
             where n.CveEstatus in (3, 4) and sn.CveDelegacion = u.CveDelegacion
               and sn.CveNumeroUnidad = u.CveNumeroUnidad) as ninos
    from unidad u
    where u.CveDelegacion = p_ccvedelegacion and u.CveNumeroUnidad = p_ccvenumerounidad)
  select (u.CveDelegacion || u.CveNumeroUnidad || '-' || p_cmesconsulta || '-' || coalesce(p_cfecha, ''))::varchar,
         u.Nombre, u.RFC, u.CveNumeroUnidad,
         trim(concat_ws(' ', nullif(trim(u.Calle), ''), nullif(trim(u.NumeroExterior), ''), nullif(trim(u.NumeroInterior), ''),
                         nullif(trim(u.Colonia), ''), nullif(trim(u.CodigoPostal), '')))::varchar,
         u.Telefono, u.DomicilioFiscal, u.DescLocalidad, d.Descripcion, s.Descripcion, u.cRegistroPatronal,
         trim(concat_ws(' ', nullif(trim(s.Calle), ''), nullif(trim(s.NumeroExterior), ''), nullif(trim(s.NumeroInterior), '')))::varchar, s.Ciudad, s.Colonia,
         (u.pct::text || '%')::varchar,
         (coalesce(u.Cuota, 0) * u.ninos)::real,
         (coalesce(u.Cuota, 0) * u.ninos * u.pct / 100)::real,
         (coalesce(u.Cuota, 0) * u.ninos * u.pct / 100 * 0.16)::real,
         (coalesce(u.Cuota, 0) * u.ninos * u.pct / 100 * 1.16)::real
  from u
  left join delegacion d on d.CveDelegacion = u.CveDelegacion
  left join subdelegaciones s on s.CveDelegacion = u.CveDelegacion and s.CveSubdelegacion = u.CveSubdelegacion;
$$;

-- GET_VALIDA_CONTINUIDAD_SERVICIO (Select dbo.fValidaContinuidadServicio()): whether the unit
-- holds requests of children continuing the service (registered, in process or enrolled).
create or replace function fvalidacontinuidadservicio()
returns boolean language sql stable as $$
  select exists (select 1 from solicitudes s where s.bContinuidad is true and s.CveEstatus in (1, 2, 3));
$$;

-- ===================== UnidadConvenio: request priorities =====================
-- Type 4 (priority UnidadConvenio): the insured person's employer registration is the one the
-- unit operates under (the unit's agreement company).
create or replace function usp_readtiposolt4(p_cregistropatronal varchar)
returns integer language sql stable as $$
  select count(*)::integer from unidad u
  where coalesce(trim(p_cregistropatronal), '') <> ''
    and upper(trim(u.cRegistroPatronal)) = upper(trim(p_cregistropatronal));
$$;

-- Type 5 (priority Hermano): a sibling (another child of the same insured person) is enrolled.
create or replace function usp_readtiposolt5(p_cnss varchar, p_ccurpnino varchar)
returns integer language sql stable as $$
  select count(*)::integer from ninos n
  where n.NSS = p_cnss and n.CURPNino <> coalesce(p_ccurpnino, '') and n.CveEstatus = 3;
$$;

-- Type 6 (priority MismoCentroTrabajo): an enrolled child's tutor works at the same employer
-- registration.
create or replace function usp_readtiposolt6(p_cregistropatronal varchar)
returns integer language sql stable as $$
  select count(*)::integer
  from ninos n join empresaasegurado e on e.NSS = n.NSS
  where coalesce(trim(p_cregistropatronal), '') <> ''
    and upper(trim(e.RegistroPatronal)) = upper(trim(p_cregistropatronal)) and n.CveEstatus = 3;
$$;

-- ===================== PermisoUnidades =====================
-- GetPermisoUnidad: true when the encrypted key of the unit is among the permitted ones.
create or replace function usp_permisounidad(p_ckey varchar)
returns boolean language sql stable as $$
  select exists (select 1 from permisounidad where cKey = p_ckey);
$$;

-- ===================== UnidadMedica =====================
create or replace function usp_readunidadmedica()
returns table (CveDelegacion varchar, CveUnidadMedica varchar, Nombre varchar) language sql stable as $$
  select m.CveDelegacion, m.CveUnidadMedica, m.Nombre from unidadmedica m order by m.CveDelegacion, m.Nombre;
$$;

create or replace function usp_readunidadmedicaunidad(p_ccvedelegacion varchar)
returns table (CveDelegacion varchar, CveUnidadMedica varchar, Nombre varchar) language sql stable as $$
  select m.CveDelegacion, m.CveUnidadMedica, m.Nombre from unidadmedica m
  where m.CveDelegacion = p_ccvedelegacion order by m.Nombre;
$$;

-- GET_VALORACION_MEDICA: the data of the medical-assessment sheet of a child of the unit: the
-- date of its admission exam, its medical unit (the tutor's), the child, the insured person's
-- NSS, the unit and its director.
create or replace function usp_readvaloracionmedica(p_ccurpnino varchar, p_ccvenumerounidad varchar, p_ccvedelegacion varchar)
returns table (Fecha timestamp, UMF varchar, CURPNino varchar, ApellidoMaterno varchar, Nombre varchar,
               ApellidoPaterno varchar, NSS varchar, Guarderia varchar, Directora varchar,
               CveNumeroUnidad varchar, CveEsquema varchar)
language sql stable as $$
  select coalesce(e.FechaExamen, now()::timestamp(0)), coalesce(m.Nombre, a.CveUnidadMedica), n.CURPNino,
         n.ApellidoMaterno, n.Nombre, n.ApellidoPaterno, n.NSS, u.Nombre, u.Directora, u.CveNumeroUnidad, u.CveEsquema
  from ninos n
  left join asegurados a on a.NSS = n.NSS
  left join unidadmedica m on m.CveDelegacion = a.CveDelegacion and m.CveUnidadMedica = a.CveUnidadMedica
  left join examenmedico e on e.CURPNino = n.CURPNino
  left join unidad u on u.CveNumeroUnidad = p_ccvenumerounidad and u.CveDelegacion = p_ccvedelegacion
  where n.CURPNino = p_ccurpnino;
$$;
