-- Attendance: entries and exits (asistencias), who brought or took the child
-- (asistenciaspersonasaut), the alarms and counts that read them, and the text function
-- dbo.fCalcularDiasFaltantesParaCumplir4Anios.
-- DAOs: AsistenciaDao.2.cs, AsistenciaPersonaAutDao.2.cs.
-- A child's movements of a day are numbered 1, 2, 3 ... (Consecutivo, CREATE_OIDCLAVE_ASISTENCIA):
-- odd numbers are entries, even numbers the exit that follows. Hora is the time as text (HH:mm:ss).
-- Absences (asi_faltas_consecutivas) are working days (dnl_dia_laborable, 24_dianolaborable.sql)
-- with neither an attendance nor a justification.

-- ===================== Helpers =====================
-- Who passed the door for a movement: the authorised person recorded for it, else the insured
-- person (the child's credential holder).
create or replace function asi_persona(p_curp varchar, p_fecha timestamp, p_mes varchar, p_consecutivo integer)
returns varchar language sql stable as $$
  select coalesce(
    (select trim(concat_ws(' ', nullif(trim(pa.Nombre), ''), nullif(trim(pa.ApellidoPaterno), ''),
                           nullif(trim(pa.ApellidoMaterno), '')))
       from asistenciaspersonasaut ap join personasautorizadas pa on pa.CvePersonaAutorizada = ap.CvePersonaAutorizada
      where ap.CURPNino = p_curp and ap.Fecha::date = p_fecha::date and ap.MesIngreso = p_mes
        and ap.Consecutivo = p_consecutivo limit 1),
    (select trim(concat_ws(' ', nullif(trim(a.Nombre), ''), nullif(trim(a.ApellidoPaterno), ''),
                           nullif(trim(a.ApellidoMaterno), '')))
       from ninos n join asegurados a on a.NSS = n.NSS where n.CURPNino = p_curp))::varchar;
$$;

-- A day the child was present or justified.
create or replace function asi_cubierto(p_curp varchar, p_dia date)
returns boolean language sql stable as $$
  select exists (select 1 from asistencias a where a.CURPNino = p_curp and a.Fecha::date = p_dia)
      or exists (select 1 from justificaciones j where j.CURPNino = p_curp and j.Fecha::date = p_dia);
$$;

-- Consecutive absences of a child up to p_hasta: the working days after the last working day it
-- attended or was justified (or from its enrolment), up to p_hasta.
create or replace function asi_faltas_consecutivas(p_curp varchar, p_hasta date)
returns integer language sql stable as $$
  with n as (select FechaInscripcion::date as fi from ninos where CURPNino = p_curp),
  ultimo as (
    select greatest(
             (select max(a.Fecha::date) from asistencias a where a.CURPNino = p_curp and a.Fecha::date <= p_hasta),
             (select max(j.Fecha::date) from justificaciones j where j.CURPNino = p_curp and j.Fecha::date <= p_hasta),
             (select fi - 1 from n)) as d)
  select count(*)::integer
  from ultimo u, generate_series(u.d + 1, p_hasta, interval '1 day') g
  where u.d is not null and dnl_dia_laborable(g::date);
$$;

-- The working day on which a run of p_n absences up to p_hasta reached p_n (the withdrawal date of
-- the absence rule).
create or replace function asi_dia_falta_n(p_curp varchar, p_hasta date, p_n integer)
returns date language sql stable as $$
  select min(g::date) from generate_series(p_hasta - 400, p_hasta, interval '1 day') g
  where dnl_dia_laborable(g::date) and asi_faltas_consecutivas(p_curp, g::date) >= p_n;
$$;

-- Children enrolled and not withdrawn on a day (rpt_activo, 14_reportes.sql) with their room.
create or replace function asi_ninos_activos(p_dia date)
returns table (curp varchar, sala varchar, turno varchar) language sql stable as $$
  select n.CURPNino, rpt_sala(n.CURPNino, to_char(p_dia, 'YYYYMM')), rpt_turno(n.CURPNino, to_char(p_dia, 'YYYYMM'))
  from ninos n where rpt_activo(n.CURPNino, p_dia);
$$;

-- ===================== Registering =====================
-- CREATE_OIDCLAVE_ASISTENCIA: the next movement number of the child that day.
create or replace function usp_readasistenciasoidclave(p_dfecha timestamp, p_cmesingreso varchar, p_ccurpnino varchar)
returns bigint language sql stable as $$
  select coalesce(max(a.Consecutivo), 0)::bigint + 1 from asistencias a
  where a.CURPNino = p_ccurpnino and a.Fecha::date = p_dfecha::date;
$$;

create or replace function usp_createasistencias(p_iconsecutivo integer, p_dfecha timestamp, p_cmesingreso varchar,
  p_ccurpnino varchar, p_iesmanual smallint, p_chora varchar, p_icvetipopersona integer)
returns void language sql as $$
  insert into asistencias (Consecutivo, Fecha, MesIngreso, CURPNino, EsManual, Hora, CveTipoPersona, bEnviar)
  values (p_iconsecutivo, p_dfecha, p_cmesingreso, p_ccurpnino, p_iesmanual, p_chora, p_icvetipopersona::smallint, true);
$$;

create or replace function usp_createasistenciaspersonasaut(p_cmesingreso varchar, p_dfecha timestamp,
  p_iconsecutivo integer, p_ccurpnino varchar, p_ccvepersonaautorizada varchar)
returns void language sql as $$
  insert into asistenciaspersonasaut (MesIngreso, Fecha, Consecutivo, CURPNino, CvePersonaAutorizada, bEnviar)
  values (p_cmesingreso, p_dfecha, p_iconsecutivo, p_ccurpnino, p_ccvepersonaautorizada, true);
$$;

-- ===================== Reads of a child / a day =====================
-- GET_ASISTENCIA_BY_CURP_FECHA: movements of the child that day.
create or replace function usp_readasistenciascurpfecha(p_ccurpnino varchar, p_dfecha timestamp)
returns bigint language sql stable as $$
  select count(*) from asistencias a where a.CURPNino = p_ccurpnino and a.Fecha::date = p_dfecha::date;
$$;

-- GET_HORA_BY_CURP: the time of the child's last movement that day (none: no row).
create or replace function usp_readasistenciashora(p_ccurpnino varchar, p_dfecha timestamp)
returns varchar language sql stable as $$
  select a.Hora::varchar from asistencias a where a.CURPNino = p_ccurpnino and a.Fecha::date = p_dfecha::date
  order by a.Consecutivo desc limit 1;
$$;

-- GET_TOTAL_ENTRADAS_SALIDAS: every movement of the unit that day (the weekend confirmation asks
-- while there are fewer than three).
create or replace function usp_readasistenciastotalentradassalidas(p_vfecha timestamp)
returns bigint language sql stable as $$
  select count(*) from asistencias a where a.Fecha::date = p_vfecha::date;
$$;

-- GET_EXISTE_ASISTENCIA_SUPERIOR_A_JUSTIFICACION: attendances of the child after the date (a
-- justification followed by an attendance is not deleted).
create or replace function usp_readasistenciafechajustificacion(p_ccurpnino varchar, p_dfecha timestamp)
returns integer language sql stable as $$
  select count(*)::integer from asistencias a where a.CURPNino = p_ccurpnino and a.Fecha::date > p_dfecha::date;
$$;

-- GET_CVE_PERSONA_AUT_BY_LLAVE
create or replace function usp_readasistenciaspersonasautcvepersona(p_dfecha timestamp, p_ccurp varchar,
  p_iconsecutivo integer, p_cmesingreso varchar)
returns table (CvePersonaAutorizada varchar) language sql stable as $$
  select ap.CvePersonaAutorizada from asistenciaspersonasaut ap
  where ap.CURPNino = p_ccurp and ap.Fecha::date = p_dfecha::date and ap.Consecutivo = p_iconsecutivo
    and (p_cmesingreso is null or ap.MesIngreso = p_cmesingreso);
$$;

-- GET_ULTIMA_ASISTENCIA_MES: the last attendance date of the month (yyyyMM).
create or replace function usp_readultimaasistenciames(p_cmesingreso varchar)
returns table (Fecha timestamp) language sql stable as $$
  select max(a.Fecha) from asistencias a where to_char(a.Fecha, 'YYYYMM') = trim(p_cmesingreso)
  having max(a.Fecha) is not null;
$$;

-- SEARCH_ASISTENCIA_BY_LLAVES: the children of the room and shift in the month, enrolled that day,
-- with their first entry and the exit after it.
create or replace function usp_readasistenciagetbyllaves(p_cvenumerosala varchar, p_cveturno varchar,
  p_dfecha timestamp, p_cmesingreso varchar)
returns table (NombreNino varchar, CURPNino varchar, HoraEntrada varchar, SecEntrada integer,
               HoraSalida varchar, SecSalida integer)
language sql stable as $$
  select sala_nombre_nino(k.curp), k.curp, e.Hora, e.Consecutivo, s.Hora, s.Consecutivo
  from asi_ninos_activos(p_dfecha::date) k
  left join lateral (select a.Hora, a.Consecutivo from asistencias a
                      where a.CURPNino = k.curp and a.Fecha::date = p_dfecha::date
                      order by a.Consecutivo limit 1) e on true
  left join lateral (select a.Hora, a.Consecutivo from asistencias a
                      where a.CURPNino = k.curp and a.Fecha::date = p_dfecha::date and a.Consecutivo > e.Consecutivo
                      order by a.Consecutivo limit 1) s on true
  where k.sala = p_cvenumerosala and (coalesce(p_cveturno, '') = '' or k.turno = p_cveturno)
  order by 1;
$$;

-- SEARCH_ENTRADAS / SEARCH_SALIDAS: the entries (odd numbers) or exits (even numbers) of the day,
-- by room and shift, with the time as HHmm (the command puts in the colon), who passed the door
-- and how it was taken.
create or replace function asi_movimientos(p_sala varchar, p_turno varchar, p_fecha timestamp, p_par integer)
returns table (CURPNino varchar, NombreNino varchar, Hora varchar, NombrePersonaAut varchar, Asistencia varchar)
language sql stable as $$
  select a.CURPNino, sala_nombre_nino(a.CURPNino), left(replace(a.Hora, ':', ''), 4)::varchar,
         asi_persona(a.CURPNino, a.Fecha, a.MesIngreso, a.Consecutivo),
         (case when a.EsManual = 1 then 'MANUAL' else 'AUTOMATICA' end)::varchar
  from asistencias a
  where a.Fecha::date = p_fecha::date and a.Consecutivo % 2 = p_par
    and (coalesce(p_sala, '') = '' or rpt_sala(a.CURPNino, to_char(p_fecha, 'YYYYMM')) = p_sala)
    and (coalesce(p_turno, '') = '' or rpt_turno(a.CURPNino, to_char(p_fecha, 'YYYYMM')) = p_turno)
  order by a.Hora, 2;
$$;

create or replace function usp_readentradas(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
  p_ccvenumerosala varchar, p_ccveturno varchar, p_dfecha timestamp)
returns table (CURPNino varchar, NombreNino varchar, Hora varchar, NombrePersonaAut varchar, Asistencia varchar)
language sql stable as $$
  select * from asi_movimientos(p_ccvenumerosala, p_ccveturno, p_dfecha, 1);
$$;

create or replace function usp_readsalidas(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
  p_ccvenumerosala varchar, p_ccveturno varchar, p_dfecha timestamp)
returns table (CURPNino varchar, NombreNino varchar, Hora varchar, NombrePersonaAut varchar, Asistencia varchar)
language sql stable as $$
  select * from asi_movimientos(p_ccvenumerosala, p_ccveturno, p_dfecha, 0);
$$;

-- SEARCH_ASISTENCIA_POR_FECHA: the movements between two days (the time as a date-time).
create or replace function usp_readasistenciaporfecha(p_cveunidad varchar, p_dfechainicio timestamp, p_dfechafin timestamp)
returns table (NombreNino varchar, CURPNino varchar, FechaNacimiento timestamp, Fecha timestamp, Hora timestamp,
               Consecutivo integer)
language sql stable as $$
  select sala_nombre_nino(a.CURPNino), a.CURPNino, n.FechaNacimiento, a.Fecha,
         case when a.Hora ~ '^\s*\d{1,2}:\d{2}(:\d{2})?\s*$' then a.Fecha::date + trim(a.Hora)::time end,
         a.Consecutivo
  from asistencias a join ninos n on n.CURPNino = a.CURPNino
  where a.Fecha::date between p_dfechainicio::date and p_dfechafin::date
  order by a.Fecha, 1, a.Consecutivo;
$$;

-- ===================== Alarms =====================
-- Entries without the exit after them, in the month (the closing variant: the whole month; the
-- daily alarm: the days before today).
create or replace function asi_sin_salida(p_mes varchar, p_antes date)
returns table (CURPNino varchar, NombreNino varchar, CveSala varchar, DescSala varchar, Fecha timestamp)
language sql stable as $$
  select a.CURPNino, sala_nombre_nino(a.CURPNino), s.sala, ns.Descripcion, a.Fecha
  from asistencias a
  cross join lateral (select rpt_sala(a.CURPNino, to_char(a.Fecha, 'YYYYMM')) as sala) s
  left join numerossala ns on ns.CveNumeroSala = s.sala
  where to_char(a.Fecha, 'YYYYMM') = trim(p_mes) and a.Consecutivo % 2 = 1 and a.Fecha::date < p_antes
    and not exists (select 1 from asistencias x where x.CURPNino = a.CURPNino and x.Fecha::date = a.Fecha::date
                      and x.Consecutivo = a.Consecutivo + 1)
  order by a.Fecha, 2;
$$;

create or replace function usp_readasitenciassinsalidas(p_cmesingreso varchar)
returns table (CURPNino varchar, NombreNino varchar, CveSala varchar, DescSala varchar, Fecha timestamp)
language sql stable as $$
  select * from asi_sin_salida(p_cmesingreso, current_date);
$$;

create or replace function usp_readasitenciassinsalidascierre(p_cmesingreso varchar)
returns table (CURPNino varchar, NombreNino varchar, CveSala varchar, DescSala varchar, Fecha timestamp)
language sql stable as $$
  select * from asi_sin_salida(p_cmesingreso, 'infinity'::date);
$$;

-- GET_ASIST_INCOMPLETA_CURP_BAJA: the child's entries without exit in the month.
create or replace function usp_readasitenciassinsalidasbaja(p_cmesingreso varchar, p_scurp varchar)
returns integer language sql stable as $$
  select count(*)::integer from asi_sin_salida(p_cmesingreso, 'infinity'::date) x where x.CURPNino = p_scurp;
$$;

-- SEARCH_ALARMA_FALTAS: enrolled children whose consecutive absences up to yesterday are within
-- the bounds (sent as text; an empty bound is open).
create or replace function usp_readninosconfaltasconsecutivas(p_inofaltasinicial varchar, p_inofaltasfinal varchar)
returns table (CURPNino varchar, NombreNino varchar, NumFaltas integer, CveSala varchar, DescSala varchar)
language sql stable as $$
  select k.curp, sala_nombre_nino(k.curp), f.n, k.sala, ns.Descripcion
  from asi_ninos_activos(current_date) k
  cross join lateral (select asi_faltas_consecutivas(k.curp, current_date - 1) as n) f
  left join numerossala ns on ns.CveNumeroSala = k.sala
  where f.n >= coalesce(nullif(trim(p_inofaltasinicial), '')::integer, 1)
    and f.n <= coalesce(nullif(trim(p_inofaltasfinal), '')::integer, 2147483647)
  order by f.n desc, 2;
$$;

-- ===================== Food planning: attendance exists =====================
-- EXIST_ANY_ASISTENCIA(inicio, fin): the attendance rows in the range.
create or replace function usp_pca_readasistencia(p_dfechainiciociclo timestamp, p_dfechafinciclo timestamp)
returns table (CURPNino varchar, Fecha timestamp) language sql stable as $$
  select a.CURPNino, a.Fecha from asistencias a where a.Fecha between p_dfechainiciociclo and p_dfechafinciclo;
$$;

-- VERIFY_IS_GUARDERIA_NUEVA: a unit is new while it has recorded no attendance.
create or replace function usp_pca_verifyisguarderianueva()
returns table (IsGuarderiaNueva boolean) language sql stable as $$
  select not exists (select 1 from asistencias);
$$;

-- ===================== Sync =====================
create or replace function usp_readsyncasistencias()
returns table (Consecutivo integer, Fecha timestamp, MesIngreso varchar, CURPNino varchar, EsManual smallint,
               Hora varchar, CveTipoPersona smallint, bEnviar boolean)
language sql stable as $$
  select a.Consecutivo, a.Fecha, a.MesIngreso, a.CURPNino, a.EsManual, a.Hora, a.CveTipoPersona, a.bEnviar
  from asistencias a where a.bEnviar order by a.Fecha, a.CURPNino, a.Consecutivo;
$$;

-- The "envíos" reads: the rows still to send (the bitácora variant the same rows).
create or replace function usp_readsyncasistenciasenvios()
returns table (Consecutivo integer, Fecha timestamp, MesIngreso varchar, CURPNino varchar, EsManual smallint,
               Hora varchar, CveTipoPersona smallint, bEnviar boolean)
language sql stable as $$
  select * from usp_readsyncasistencias();
$$;

create or replace function usp_readsyncasistenciasbitacoraenvios()
returns table (Consecutivo integer, Fecha timestamp, MesIngreso varchar, CURPNino varchar, EsManual smallint,
               Hora varchar, CveTipoPersona smallint, bEnviar boolean)
language sql stable as $$
  select * from usp_readsyncasistencias();
$$;

create or replace function usp_updatesyncasistencias(pconsecutivo integer, pfecha timestamp, pmesingreso varchar, pcurpnino varchar)
returns void language sql as $$
  update asistencias set bEnviar = false
  where Consecutivo = pconsecutivo and Fecha = pfecha and MesIngreso = trim(pmesingreso) and CURPNino = trim(pcurpnino);
$$;

create or replace function usp_readsyncasistenciapersonaaut()
returns table (MesIngreso varchar, Fecha timestamp, CURPNino varchar, Consecutivo integer, CvePersonaAutorizada varchar)
language sql stable as $$
  select ap.MesIngreso, ap.Fecha, ap.CURPNino, ap.Consecutivo, ap.CvePersonaAutorizada
  from asistenciaspersonasaut ap where ap.bEnviar order by ap.Fecha, ap.CURPNino, ap.Consecutivo;
$$;

create or replace function usp_readsyncasistenciapersonaautenv()
returns table (MesIngreso varchar, Fecha timestamp, CURPNino varchar, Consecutivo integer, CvePersonaAutorizada varchar)
language sql stable as $$
  select * from usp_readsyncasistenciapersonaaut();
$$;

create or replace function usp_readsyncasistenciapersonaautbitacoraenvios()
returns table (MesIngreso varchar, Fecha timestamp, CURPNino varchar, Consecutivo integer, CvePersonaAutorizada varchar)
language sql stable as $$
  select * from usp_readsyncasistenciapersonaaut();
$$;

create or replace function usp_updatesyncasistenciapersonaaut(p_smesingreso varchar, p_dfecha timestamp,
  p_scurpnino varchar, p_iconsecutivo integer)
returns void language sql as $$
  update asistenciaspersonasaut set bEnviar = false
  where MesIngreso = p_smesingreso and Fecha = p_dfecha and CURPNino = p_scurpnino and Consecutivo = p_iconsecutivo;
$$;

-- ===================== Text function =====================
-- Select dbo.fCalcularDiasFaltantesParaCumplir4Anios(@p_dFechaNacimiento): days from today until
-- the child born on that day (dd/MM/yyyy, any separator) turns four.
create or replace function fcalculardiasfaltantesparacumplir4anios(p_dfechanacimiento varchar)
returns integer language sql stable as $$
  select ((to_date(regexp_replace(trim(p_dfechanacimiento), '[^0-9]', '/', 'g'), 'DD/MM/YYYY')
           + interval '4 years')::date - current_date)::integer;
$$;
