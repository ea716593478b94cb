-- The children (ninos): write them, change a child's CURP, the child lists, sheets and reports,
-- the start-up's status checks, and the history of enrolment-date changes.
-- DAOs: NinoDao.2.cs, HistorialFechaInscripcionDao.2.cs. Child status: 1 registered, 2 in
-- process, 3 enrolled, 4 withdrawn (Constants.EstadoNino and the withdrawal commands). Updates
-- keep a column whose parameter comes null (the commands send DTOs started null with only the
-- status, or without the birth date).

-- A date the code sends as text (DateTime converted by SqlClient in the thread's culture, es-MX, or
-- formatted by the code): year first (yyyy-MM-dd, yyyy/MM/dd), else day first (dd/MM/yyyy), as a
-- unit's server in Spanish reads it.
create or replace function ins_fecha_texto(p_texto varchar)
returns date language sql immutable as $$
  select case when m is null then null
              when length(m[1]) = 4 then make_date(m[1]::integer, m[2]::integer, m[3]::integer)
              else make_date(m[3]::integer, m[2]::integer, m[1]::integer) end
  from (select regexp_match(trim(coalesce(p_texto, '')), '^([0-9]{1,4})[^0-9]([0-9]{1,2})[^0-9]([0-9]{1,4})') as m) x;
$$;

-- ===================== Writes =====================
create or replace function usp_createnino(p_ccurpnino varchar, p_capellidopaterno varchar, p_capellidomaterno varchar,
  p_cnombre varchar, p_dfechanacimiento timestamp, p_dfechainscripcion timestamp, p_cnss varchar, p_cgenero varchar,
  p_icveestatus smallint, p_inumeromodificacion integer, p_pfoto bytea default null)
returns void language sql as $$
  insert into ninos (CURPNino, ApellidoPaterno, ApellidoMaterno, Nombre, FechaNacimiento, FechaInscripcion, NSS, Genero,
                     CveEstatus, NumeroModificacion, Foto, bEnviar)
  values (p_ccurpnino, p_capellidopaterno, p_capellidomaterno, p_cnombre, p_dfechanacimiento, p_dfechainscripcion,
          p_cnss, p_cgenero, p_icveestatus, p_inumeromodificacion, p_pfoto, true);
$$;

create or replace function usp_updatenino(p_ccurpnino varchar, p_pfoto bytea default null, p_icveestatus smallint default null,
  p_inumeromodificacion integer default null, p_dfechanacimiento timestamp default null,
  p_dfechainscripcion timestamp default null, p_capellidopaterno varchar default null,
  p_capellidomaterno varchar default null, p_cnombre varchar default null, p_cnss varchar default null,
  p_cgenero varchar default null)
returns void language sql as $$
  update ninos set Foto = coalesce(p_pfoto, Foto), CveEstatus = coalesce(p_icveestatus, CveEstatus),
         NumeroModificacion = coalesce(p_inumeromodificacion, NumeroModificacion),
         FechaNacimiento = coalesce(p_dfechanacimiento, FechaNacimiento),
         FechaInscripcion = coalesce(p_dfechainscripcion, FechaInscripcion),
         ApellidoPaterno = coalesce(p_capellidopaterno, ApellidoPaterno),
         ApellidoMaterno = coalesce(p_capellidomaterno, ApellidoMaterno), Nombre = coalesce(p_cnombre, Nombre),
         NSS = coalesce(p_cnss, NSS), Genero = coalesce(p_cgenero, Genero), bEnviar = true
  where CURPNino = p_ccurpnino;
$$;

create or replace function usp_deletenino(p_ccurpnino varchar)
returns void language sql as $$
  delete from ninos where CURPNino = p_ccurpnino;
$$;

-- UPDATE_CURP_NINO: the child's CURP changes in every table that keys a child by it (columns
-- CURPNino / cCURPNino); a new CURP already held is a duplicate key. The fingerprints follow by
-- usp_UpdateTbl_DigitalHuellaCurp.
create or replace function usp_updatecambiacurp(p_ccurpninovieja varchar, p_ccurpninonueva varchar)
returns void language plpgsql as $$
declare t record;
begin
  for t in select c.table_name, c.column_name from information_schema.columns c
           where c.table_schema = 'public' and c.column_name in ('curpnino', 'ccurpnino')
             and c.table_name <> 'ninos'
             and exists (select 1 from information_schema.tables x where x.table_schema = 'public'
                         and x.table_name = c.table_name and x.table_type = 'BASE TABLE')
  loop
    execute format('update %I set %I = $1 where %I = $2', t.table_name, t.column_name, t.column_name)
      using p_ccurpninonueva, p_ccurpninovieja;
  end loop;
  update ninos set CURPNino = p_ccurpninonueva, bEnviar = true where CURPNino = p_ccurpninovieja;
  update solicitudes set bEnviar = true where CURPNino = p_ccurpninonueva;
end $$;

-- UPDATE_ESTATUS_NINO (every start): enrolled children whose definitive withdrawal (type 01) has
-- come are withdrawn (4).
create or replace function usp_updateestatusnino()
returns void language sql as $$
  update ninos n set CveEstatus = 4, bEnviar = true
  where n.CveEstatus = 3
    and exists (select 1 from bajas b where b.CURPNino = n.CURPNino and b.CveTipoBaja = '01'
                and b.FechaBaja::date <= now()::date
                and (b.FechaReingreso is null or b.FechaReingreso::date > now()::date));
$$;

-- ===================== Reads of a child =====================
create or replace function usp_readninoall(p_ccurpnino varchar)
returns table (ApellidoPaterno varchar, CURPNino varchar, ApellidoMaterno varchar, Nombre varchar,
  FechaNacimiento timestamp, FechaInscripcion timestamp, NSS varchar, Genero varchar, CveEstatus smallint,
  NumeroModificacion integer, Foto bytea)
language sql stable as $$
  select n.ApellidoPaterno, n.CURPNino, n.ApellidoMaterno, n.Nombre, n.FechaNacimiento, n.FechaInscripcion, n.NSS,
         n.Genero, n.CveEstatus, n.NumeroModificacion, n.Foto
  from ninos n where n.CURPNino = p_ccurpnino;
$$;

create or replace function usp_readninofechanacimiento(p_ccurpnino varchar)
returns table (FechaNacimiento timestamp) language sql stable as $$
  select n.FechaNacimiento from ninos n where n.CURPNino = p_ccurpnino;
$$;

-- GET_DESCESTATUS_BY_CURP / GET_DESCSALA_BY_CURP: the child's status and current room, as text.
create or replace function usp_readninoestatus(p_ccurpnino varchar)
returns varchar language sql stable as $$
  select e.Descripcion::varchar from ninos n join estatus e on e.CveEstatus = n.CveEstatus where n.CURPNino = p_ccurpnino;
$$;

create or replace function usp_readnumerosalabycurp(p_ccurpnino varchar)
returns varchar language sql stable as $$
  select ins_desc_sala(sala_actual_nino(p_ccurpnino));
$$;

-- COUNT_NINOS_X_NSS: the insured person's children not withdrawn.
create or replace function usp_readninonsscount(p_cnss varchar)
returns bigint language sql stable as $$
  select count(*) from ninos n where n.NSS = p_cnss and coalesce(n.CveEstatus, 0) <> 4;
$$;

-- VALIDAR_EDAD_INSCRIPCION: 1 when the child fits the room's ages on the enrolment date and
-- still fits it seven working days later (else it enrols once it reaches the next room).
-- The DAO sends the room key as a number; room keys are three digits (101 ...), so its text is the key.
create or replace function usp_readvalidaedadinscripcion(p_dfechanacimiento timestamp, p_dfechainscripcion timestamp,
  p_icvenumerosala integer)
returns integer language sql stable as $$
  select case when sala_edad_cabe(p_dfechanacimiento, p_dfechainscripcion, p_icvenumerosala::varchar)
               and sala_edad_cabe(p_dfechanacimiento,
                     fobtenerfechadespuesdendiashabiles(to_char(p_dfechainscripcion, 'DD/MM/YYYY'), 7),
                     p_icvenumerosala::varchar)
              then 1 else 0 end;
$$;

-- ===================== Child lists =====================
-- SEARCH_NINO_CURP_BY_ESTATUS (frmBuscaNinoCurp): by option 1 every child; 2 the enrolled ones;
-- 3 (Bajas, evaluation report) the enrolled and the withdrawn ones; 4 enrolled children with an evaluation to apply; 5 children with an evaluation programmed
-- in the month and year given and not applied; 6 enrolled children of the lactation rooms
-- (room type L); filtered by names and CURP.
create or replace function usp_readninobusca(p_copcion integer, p_capellidopaterno varchar default null,
  p_capellidomaterno varchar default null, p_cnombre varchar default null, p_ccurpnino varchar default null,
  p_imes varchar default null, p_ianio varchar default null)
returns table (CURPNino varchar, ApellidoPaterno varchar, ApellidoMaterno varchar, Nombre varchar, TipoTutor varchar)
language sql stable as $$
  select n.CURPNino, n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre, vig_tipotutor(a.iIdCatTipoTutor)
  from ninos n left join asegurados a on a.NSS = n.NSS
  where (coalesce(p_copcion, 1) = 1 or n.CveEstatus = 3 or (p_copcion = 3 and n.CveEstatus = 4) or p_copcion = 5)
    and (coalesce(p_copcion, 1) <> 4 or exists (select 1 from tbl_evdprogramacionninoexamen p
         where p.cCURPNino = n.CURPNino and coalesce(p.lAplicado, 0) = 0))
    and (coalesce(p_copcion, 1) <> 5 or exists (select 1 from tbl_evdprogramacionninoexamen p
         where p.cCURPNino = n.CURPNino and coalesce(p.lAplicado, 0) = 0
           and extract(month from p.dProgramadoDel) = nullif(trim(p_imes), '')::integer
           and extract(year from p.dProgramadoDel) = nullif(trim(p_ianio), '')::integer))
    and (coalesce(p_copcion, 1) <> 6 or exists (select 1 from numerossala s
         where s.CveNumeroSala = sala_actual_nino(n.CURPNino) and upper(s.CveTipoSala) like 'L%'))
    and (coalesce(p_capellidopaterno, '') = '' or n.ApellidoPaterno ilike '%' || trim(p_capellidopaterno) || '%')
    and (coalesce(p_capellidomaterno, '') = '' or n.ApellidoMaterno ilike '%' || trim(p_capellidomaterno) || '%')
    and (coalesce(p_cnombre, '') = '' or n.Nombre ilike '%' || trim(p_cnombre) || '%')
    and (coalesce(p_ccurpnino, '') = '' or n.CURPNino ilike trim(p_ccurpnino) || '%')
  order by n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre;
$$;

create or replace function usp_readninocveest(p_icveestatus integer)
returns table (CURPNino varchar, Nombre varchar) language sql stable as $$
  select n.CURPNino, sala_nombre_nino(n.CURPNino) from ninos n where n.CveEstatus = p_icveestatus
  order by n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre;
$$;

create or replace function usp_readninonss(p_icveestatus smallint, p_cnss varchar)
returns table (ApellidoPaterno varchar, ApellidoMaterno varchar, Nombre varchar, CURPNino varchar,
  FechaNacimiento timestamp, FechaInscripcion timestamp, NSS varchar, Genero varchar, CveEstatus smallint)
language sql stable as $$
  select n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre, n.CURPNino, n.FechaNacimiento, n.FechaInscripcion, n.NSS,
         n.Genero, n.CveEstatus
  from ninos n where n.NSS = p_cnss and (p_icveestatus is null or n.CveEstatus = p_icveestatus)
  order by n.FechaNacimiento;
$$;

-- SEARCH_NINO_REPORTE_MADRE_DRARONO: the insured person's enrolled children.
create or replace function usp_readninomenordepen(p_cnss varchar)
returns table (ApellidoPaterno varchar, ApellidoMaterno varchar, Nombre varchar, CURPNino varchar,
  FechaNacimiento timestamp, FechaInscripcion timestamp, NSS varchar, Genero varchar, CveEstatus smallint)
language sql stable as $$
  select * from usp_readninonss(3::smallint, p_cnss);
$$;

-- SEARCH_NINO_CURP_NOMBRE_BY_SALA: the children whose record in force in the month is the room.
create or replace function usp_readnomcurpsala(p_cmesingreso varchar, p_ccvenumerosala varchar,
  p_capellidopaterno varchar default null, p_capellidomaterno varchar default null, p_ccurpnino varchar default null,
  p_cnombre varchar default null)
returns table (Nombre varchar, ApellidoPaterno varchar, ApellidoMaterno varchar, CURPNino varchar, NombreCompleto varchar)
language sql stable as $$
  select n.Nombre, n.ApellidoPaterno, n.ApellidoMaterno, n.CURPNino, sala_nombre_nino(n.CURPNino)
  from ninos n cross join lateral sala_nino_mes(n.CURPNino, p_cmesingreso) s
  where n.CveEstatus = 3
    and (coalesce(trim(p_ccvenumerosala), '') = '' or s.CveNumeroSala = trim(p_ccvenumerosala))
    and (coalesce(p_capellidopaterno, '') = '' or n.ApellidoPaterno ilike '%' || trim(p_capellidopaterno) || '%')
    and (coalesce(p_capellidomaterno, '') = '' or n.ApellidoMaterno ilike '%' || trim(p_capellidomaterno) || '%')
    and (coalesce(p_cnombre, '') = '' or n.Nombre ilike '%' || trim(p_cnombre) || '%')
    and (coalesce(p_ccurpnino, '') = '' or n.CURPNino ilike trim(p_ccurpnino) || '%')
  order by n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre;
$$;

-- SEARCH_NINOS_CAMBIO_SALA_AREA: the children of the room and shift in the month, with the room
-- their age gives them next month.
create or replace function usp_readninoscambiosalaarea(p_cvenumerosala varchar, p_cveturno varchar, p_mesingreso varchar)
returns table (Integracion boolean, CURPNino varchar, NombreNino varchar, FechaNacimiento timestamp, SalaActual varchar,
  CveTurno varchar, CveNumeroSalaActual varchar, CveNumeroSalaMesSiguiente varchar, NumeroRegistrosEnSalaActual smallint)
language sql stable as $$
  select coalesce((select x.bDiscapacidad from solicitudes x where x.CURPNino = n.CURPNino
                   order by x.Anio desc, x.Folio desc limit 1), false),
         n.CURPNino, sala_nombre_nino(n.CURPNino), n.FechaNacimiento, ins_desc_sala(s.CveNumeroSala), s.CveTurno,
         s.CveNumeroSala,
         coalesce(sala_por_edad(n.FechaNacimiento, (to_date(p_mesingreso, 'YYYYMM') + interval '1 month')::timestamp),
                  s.CveNumeroSala),
         (select count(*)::smallint from salasnino r where r.CURPNino = n.CURPNino and r.CveNumeroSala = s.CveNumeroSala)
  from ninos n cross join lateral sala_nino_mes(n.CURPNino, p_mesingreso) s
  where n.CveEstatus = 3 and s.CveNumeroSala = trim(p_cvenumerosala)
    and (coalesce(trim(p_cveturno), '') = '' or s.CveTurno = trim(p_cveturno))
  order by n.FechaNacimiento;
$$;

-- SEARCH_PERSONAS_CAPTURO_HUELLA_DACTILAR: the children of the month with each person whose
-- fingerprints were taken to collect them (the tutor, type 1; an authorised person, type 2).
create or replace function usp_readpersonascapturohuelladactilar(p_cmesingreso varchar)
returns table (cNombreMenor varchar, cApellidoPaternoMenor varchar, cApellidoMaternoMenor varchar, cEstatus varchar,
  dFechaInscripcion timestamp, cSalaActual varchar, cNombrePersona varchar, cApellidoPaternoPersona varchar,
  cApellidoMaternoPersona varchar, cTipoPersona varchar, dFechaEnrolamiento timestamp, cMano varchar, cDedo varchar)
language sql stable as $$
  select n.Nombre, n.ApellidoPaterno, n.ApellidoMaterno, e.Descripcion, n.FechaInscripcion, ins_desc_sala(s.CveNumeroSala),
         p.Nombre, p.ApellidoPaterno, p.ApellidoMaterno, tp.Descripcion, h.dFechaRegistro,
         coalesce(m.Descripcion, h.iMano::varchar), coalesce(d.Descripcion, h.iDedo::varchar)
  from ninos n
  cross join lateral sala_nino_mes(n.CURPNino, p_cmesingreso) s
  left join estatus e on e.CveEstatus = n.CveEstatus
  cross join lateral (
    select a.CURP, a.Nombre, a.ApellidoPaterno, a.ApellidoMaterno, 1 as tipo from asegurados a where a.NSS = n.NSS
    union all
    select pa.CURP, pa.Nombre, pa.ApellidoPaterno, pa.ApellidoMaterno, 2 from ninosresponsable r
    join personasautorizadas pa on pa.CvePersonaAutorizada = r.CvePersonaAutorizada where r.CURPNino = n.CURPNino) p
  join tbl_digitalhuella h on h.cCurp = p.CURP
  left join tipopersona tp on tp.CveTipoPersona = p.tipo
  left join mano m on m.CveMano = h.iMano
  left join dedo d on d.CveDedo = h.iDedo
  order by n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre, p.tipo, h.iMano, h.iDedo;
$$;

-- ===================== Sheets and reports =====================
create or replace function usp_readdatosnino(p_ccurpnino varchar)
returns table (Nombre varchar, ApellidoPaterno varchar, ApellidoMaterno varchar, CveNumeroSala varchar,
               FechaNacimiento timestamp, FechaInscripcion timestamp)
language sql stable as $$
  select n.Nombre, n.ApellidoPaterno, n.ApellidoMaterno, sala_actual_nino(n.CURPNino), n.FechaNacimiento,
         n.FechaInscripcion
  from ninos n where n.CURPNino = p_ccurpnino;
$$;

-- SEARCH_REPORTE_EXP_CEDULA: the child's file card: unit, room, tutor, employer.
create or replace function usp_readreportecedula(p_ccurpnino varchar)
returns table (DescUnidadMedica varchar, FechaInscripcion timestamp, CveNumeroSala varchar, DescSala varchar,
  TipoTutor varchar, PaternoNino varchar, MaternoNino varchar, Nombre varchar, FechaNacimiento timestamp,
  CURPNino varchar, NSS varchar, CURPAsegurado varchar, PaternoAse varchar, MaternoAse varchar, NombreAse varchar,
  Domicilio varchar, TelefonoAse varchar, CorreoElectronicoAse varchar, RazonSocial varchar, DomicilioEmpresa varchar,
  Jornada varchar, Telefono varchar)
language sql stable as $$
  select coalesce(m.Nombre, a.CveUnidadMedica), n.FechaInscripcion, x.sala, ins_desc_sala(x.sala),
         vig_tipotutor(a.iIdCatTipoTutor), n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre, n.FechaNacimiento,
         n.CURPNino, n.NSS, a.CURP, a.ApellidoPaterno, a.ApellidoMaterno, a.Nombre,
         trim(concat_ws(' ', a.Calle, a.NumeroExterior, nullif(trim(a.NumeroInterior), ''), a.Colonia, a.CodigoPostal))::varchar,
         a.Telefono, a.CorreoElectronico, e.RazonSocial,
         trim(concat_ws(' ', e.Calle, e.NumeroExterior, nullif(trim(e.NumeroInterior), ''), e.Colonia, e.CodigoPostal))::varchar,
         trim(concat_ws(' - ', nullif(trim(e.HorarioTrabajoInicio), ''), nullif(trim(e.HorarioTrabajoFin), '')))::varchar,
         trim(concat_ws(' ', e.Telefono, nullif(trim(e.Exts), '')))::varchar
  from ninos n
  cross join lateral (select sala_actual_nino(n.CURPNino) as sala) x
  left join asegurados a on a.NSS = n.NSS
  left join empresaasegurado e on e.NSS = n.NSS
  left join unidadmedica m on m.CveDelegacion = a.CveDelegacion and m.CveUnidadMedica = a.CveUnidadMedica
  where n.CURPNino = p_ccurpnino;
$$;

-- SEARCH_REPORTE_EXP_CEDULA_X_CURP: the child's authorised persons for the file card.
create or replace function usp_readautorizadosxcurp(p_ccurpnino varchar)
returns table (Nombre varchar, ApellidoPaterno varchar, ApellidoMaterno varchar, CURP varchar, Domicilio varchar,
               TelefonoCasa varchar, TelefonoTrabajo varchar)
language sql stable as $$
  select p.Nombre, p.ApellidoPaterno, p.ApellidoMaterno, p.CURP,
         trim(concat_ws(' ', p.Calle, p.NumeroExterior, nullif(trim(p.NumeroInterior), ''), p.Colonia, p.CodigoPostal))::varchar,
         p.TelefonoCasa, p.TelefonoTrabajo
  from ninosresponsable r join personasautorizadas p on p.CvePersonaAutorizada = r.CvePersonaAutorizada
  where r.CURPNino = p_ccurpnino order by p.ApellidoPaterno, p.ApellidoMaterno, p.Nombre;
$$;

-- GET_REPORTE_CONTROL_PESO: the child with its birth data and the admission exam's measures, and
-- its age in months at the exam.
create or replace function usp_readninoexamenmedico(p_ccurpnino varchar)
returns table (Nombre varchar, Genero varchar, FechaNacimiento timestamp, PesoPerinatal numeric, FechaInscripcion timestamp,
  TallaPerinatal varchar, PesoInicial varchar, TallaInicial varchar, PCInicial varchar, Mes integer)
language sql stable as $$
  select sala_nombre_nino(n.CURPNino), n.Genero, n.FechaNacimiento, e.PesoPerinatal, n.FechaInscripcion, e.TallaPerinatal,
         e.Peso, e.Talla, e.PC,
         sala_edad(n.FechaNacimiento, coalesce(e.FechaExamen, n.FechaInscripcion, now()::timestamp), 'M')
  from ninos n left join examenmedico e on e.CURPNino = n.CURPNino
  where n.CURPNino = p_ccurpnino;
$$;

-- SEARCH_REPORTE_CTRL_POB_NINO_NUEVO_INGRESO: children who entered the room (and shift) in the
-- week from the report's start day (frmReportes sends it as yyyy/MM/dd; a month yyyyMM gives the
-- month's entries).
create or replace function usp_readingresossemanales(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
  p_ccvenumerosala varchar, p_ccveturno varchar, p_cinicioreporte varchar)
returns table (NombreCompleto varchar, FechaNacimiento timestamp, FechaInscripcion timestamp, MesIngreso varchar,
               DescSala varchar)
language sql stable as $$
  with r as (
    select case when trim(p_cinicioreporte) ~ '^[0-9]{6}$' then to_date(trim(p_cinicioreporte), 'YYYYMM')
                else ins_fecha_texto(p_cinicioreporte) end as ini,
           case when trim(p_cinicioreporte) ~ '^[0-9]{6}$'
                then (to_date(trim(p_cinicioreporte), 'YYYYMM') + interval '1 month' - interval '1 day')::date
                else ins_fecha_texto(p_cinicioreporte) + 6 end as fin)
  select sala_nombre_nino(n.CURPNino), n.FechaNacimiento, n.FechaInscripcion, s.MesIngreso, ins_desc_sala(s.CveNumeroSala)
  from r cross join ninos n
  join salasnino s on s.CURPNino = n.CURPNino and s.MesIngreso = to_char(n.FechaInscripcion, 'YYYYMM')
  where n.FechaInscripcion::date between r.ini and r.fin
    and (coalesce(trim(p_ccvedelegacion), '') = '' or s.CveDelegacion = trim(p_ccvedelegacion))
    and (coalesce(trim(p_ccvenumerounidad), '') = '' or s.CveNumeroUnidad = trim(p_ccvenumerounidad))
    and (coalesce(trim(p_ccvenumerosala), '') = '' or s.CveNumeroSala = trim(p_ccvenumerosala))
    and (coalesce(trim(p_ccveturno), '') = '' or s.CveTurno = trim(p_ccveturno))
  order by n.FechaInscripcion, n.ApellidoPaterno;
$$;

-- ===================== Start-up withdrawals =====================
-- SEARCH_NINOS_BAJA_PROGRAMADA: enrolled children whose programmed withdrawal (by their request's
-- year and folio) has come, with what the withdrawal needs.
create or replace function usp_readninosconbajaprogramada()
returns table (CURPNino varchar, CveEstatus smallint, AseguradoNSS varchar, BajaConsecutivo integer, BajaCveMotivo integer,
  SolicitudBajaAnio integer, SolicitudBajaFolio integer, SolicitudDiscapacidad boolean)
language sql stable as $$
  select n.CURPNino, n.CveEstatus, n.NSS,
         (select coalesce(max(b.Consecutivo), 0) + 1 from bajas b where b.CURPNino = n.CURPNino),
         coalesce(nullif(trim(p.CveMotivoBaja), ''), '0')::integer, s.Anio::integer, s.Folio::integer,
         coalesce(s.bDiscapacidad, false)
  from tbl_encbajaprogramacion p
  join solicitudes s on s.Anio = p.Anio and s.Folio = p.Folio
  join ninos n on n.CURPNino = s.CURPNino
  where n.CveEstatus = 3 and p.Baja::date <= now()::date;
$$;

-- SEARCH_NINOS_BAJA_FALTAS_CONSECUTIVAS: enrolled children with a withdrawal for consecutive
-- absences (reason 03) dated today or before.
create or replace function usp_readninosconbajafaltasconsecutivas()
returns table (CURPNino varchar, CveEstatus smallint) language sql stable as $$
  select distinct n.CURPNino, n.CveEstatus
  from ninos n join bajas b on b.CURPNino = n.CURPNino
  where n.CveEstatus = 3 and b.CveMotivoBaja = '03' and b.FechaBaja::date <= now()::date
    and (b.FechaReingreso is null or b.FechaReingreso::date > now()::date);
$$;

-- ===================== Sync =====================
create or replace function usp_readsyncninos()
returns table (ApellidoPaterno varchar, CURPNino varchar, ApellidoMaterno varchar, Nombre varchar,
  FechaNacimiento timestamp, FechaInscripcion timestamp, NSS varchar, Genero varchar, CveEstatus smallint,
  NumeroModificacion integer, bEnviar boolean, Foto bytea)
language sql stable as $$
  select n.ApellidoPaterno, n.CURPNino, n.ApellidoMaterno, n.Nombre, n.FechaNacimiento, n.FechaInscripcion, n.NSS,
         n.Genero, n.CveEstatus, n.NumeroModificacion, n.bEnviar, n.Foto
  from ninos n where n.bEnviar is true;
$$;

create or replace function usp_updatesyncninos(pcurpnino varchar)
returns void language sql as $$
  update ninos set bEnviar = false where CURPNino = pcurpnino;
$$;

-- ===================== Enrolment-date history =====================
create or replace function usp_createhistorialfechainscripcion(p_ccurpnino varchar, p_dfechainscripcionanterior timestamp,
  p_dfechainscripcionnueva timestamp, p_dfechacambio timestamp)
returns void language sql as $$
  insert into historialfechainscripcion (CURPNino, FechaInscripcionAnterior, FechaInscripcionNueva, FechaCambio)
  values (p_ccurpnino, p_dfechainscripcionanterior, p_dfechainscripcionnueva, coalesce(p_dfechacambio, now()::timestamp(0)));
$$;

-- GET_FECHA_INSC_ANTERIOR: the enrolment date that the change to the new date (sent as text)
-- replaced, latest change first.
create or replace function usp_readhistorialfechainscripcionfecha(p_ccurpnino varchar, p_dfechainscripcionnueva varchar)
returns table (FechaInscripcionAnterior timestamp) language sql stable as $$
  select h.FechaInscripcionAnterior from historialfechainscripcion h
  where h.CURPNino = p_ccurpnino
    and (coalesce(trim(p_dfechainscripcionnueva), '') = ''
         or h.FechaInscripcionNueva::date = ins_fecha_texto(p_dfechainscripcionnueva))
  order by h.FechaCambio desc nulls last limit 1;
$$;
