-- The unit's rooms (salas) and the room catalogue (numerossala): capacities, availability,
-- projections and the staff plan per room.
-- DAOs: SalaDao.2.cs, NumeroSalaDao.2.cs. Room "111" is preschool, "112" to "115" the special
-- rooms (Constants.salasPreescolaresYEspeciales). A child's room is the one whose age range fits
-- (sala_edad_cabe, 20_unidad.sql); a child's current room is its last month's record in salasnino.

-- An age limit of the catalogue in months; an upper limit in years takes the whole last year.
create or replace function sala_meses(p_edad smallint, p_unidad varchar, p_maxima boolean)
returns integer language sql immutable as $$
  select case upper(left(coalesce(trim(p_unidad), 'M'), 1))
           when 'A' then coalesce(p_edad, 0) * 12 + case when p_maxima then 11 else 0 end
           when 'D' then coalesce(p_edad, 0) / 30
           else coalesce(p_edad, 0) end;
$$;

-- ===================== Sala: capacity =====================
create or replace function usp_createsala(p_ccvenumerosala varchar, p_ccvenumerounidad varchar,
                                          p_ccvedelegacion varchar, p_icapacidad integer)
returns void language sql as $$
  insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad, DispAutorizada,
                     Inscritos, CambiosMas, CambiosMenos, BecadosSEP, SolTramite, DispSugerida, UltimaActualizacion)
  values (p_ccvenumerosala, p_ccvenumerounidad, p_ccvedelegacion, p_icapacidad, 0, 0, 0, 0, 0, 0, 0, now());
$$;

create or replace function usp_updatesala(p_ccvenumerosala varchar, p_ccvenumerounidad varchar,
                                          p_ccvedelegacion varchar, p_icapacidad integer)
returns void language sql as $$
  update salas set Capacidad = p_icapacidad, UltimaActualizacion = now()
  where CveNumeroSala = p_ccvenumerosala and CveNumeroUnidad = p_ccvenumerounidad and CveDelegacion = p_ccvedelegacion;
$$;

-- SEARCH_SALA: the rooms of the unit with their stored counters, description and diet regimen.
create or replace function usp_readsala(p_ccvenumerounidad varchar, p_ccvedelegacion varchar)
returns table (CveNumeroSala varchar, CveNumeroUnidad varchar, CveDelegacion varchar, Capacidad integer,
               DispAutorizada integer, Inscritos smallint, CambiosMas smallint, CambiosMenos smallint,
               BecadosSEP smallint, SolTramite smallint, DispSugerida smallint, UltimaActualizacion timestamp,
               Descripcion varchar, CveRegimen varchar)
language sql stable as $$
  select s.CveNumeroSala, s.CveNumeroUnidad, s.CveDelegacion, s.Capacidad, s.DispAutorizada, s.Inscritos,
         s.CambiosMas, s.CambiosMenos, s.BecadosSEP, s.SolTramite, s.DispSugerida, s.UltimaActualizacion,
         n.Descripcion, n.CveRegimen
  from salas s left join numerossala n on n.CveNumeroSala = s.CveNumeroSala
  where s.CveNumeroUnidad = p_ccvenumerounidad and s.CveDelegacion = p_ccvedelegacion
  order by s.CveNumeroSala;
$$;

create or replace function usp_readsalascapxsala(p_ccvenumerosala varchar, p_ccvenumerounidad varchar, p_ccvedelegacion varchar)
returns table (Capacidad integer) language sql stable as $$
  select s.Capacidad from salas s
  where s.CveNumeroSala = p_ccvenumerosala and s.CveNumeroUnidad = p_ccvenumerounidad and s.CveDelegacion = p_ccvedelegacion;
$$;

create or replace function usp_readsalaexiste(p_ccvenumerosala varchar, p_ccvenumerounidad varchar, p_ccvedelegacion varchar)
returns bigint language sql stable as $$
  select count(*) from salas s
  where s.CveNumeroSala = p_ccvenumerosala and s.CveNumeroUnidad = p_ccvenumerounidad
    and s.CveDelegacion = p_ccvedelegacion and coalesce(s.Capacidad, 0) > 0;
$$;

-- COUNT_MAX_SALA: the highest room key of the unit (111 when it has preschool).
create or replace function usp_readsalamax()
returns bigint language sql stable as $$
  select coalesce(max(s.CveNumeroSala::bigint), 0) from salas s where s.CveNumeroSala ~ '^[0-9]+$';
$$;

-- COUNT_MAX_SALA_CAP: the highest room key that has a capacity.
create or replace function usp_readsalaregcap()
returns bigint language sql stable as $$
  select coalesce(max(s.CveNumeroSala::bigint), 0) from salas s
  where s.CveNumeroSala ~ '^[0-9]+$' and coalesce(s.Capacidad, 0) > 0;
$$;

-- COUNT_MAX_EDAD: the oldest age, in months, the unit's rooms take (the enrolment limit).
create or replace function usp_readsalanumerosalamaxedad()
returns bigint language sql stable as $$
  select coalesce(max(sala_meses(n.EdadMaxima, n.UnidadEdadMaxima, true)), 0)::bigint
  from salas s join numerossala n on n.CveNumeroSala = s.CveNumeroSala
  where coalesce(s.Capacidad, 0) > 0;
$$;

create or replace function usp_readsalasexistepreescolar()
returns bigint language sql stable as $$
  select count(*) from salas s where s.CveNumeroSala = '111' and coalesce(s.Capacidad, 0) > 0;
$$;

create or replace function usp_readsalapreescolar(p_ccvenumerounidad varchar, p_ccvedelegacion varchar)
returns table (CveNumeroSala varchar, CveNumeroUnidad varchar, CveDelegacion varchar, Capacidad integer, Descripcion varchar)
language sql stable as $$
  select s.CveNumeroSala, s.CveNumeroUnidad, s.CveDelegacion, s.Capacidad, n.Descripcion
  from salas s left join numerossala n on n.CveNumeroSala = s.CveNumeroSala
  where s.CveNumeroUnidad = p_ccvenumerounidad and s.CveDelegacion = p_ccvedelegacion
    and n.CveTipoSala = 'PRE' and coalesce(s.Capacidad, 0) > 0
  order by s.CveNumeroSala;
$$;

-- SEARCH_SALA_MENOR (EvD combos): the rooms of the unit that have a capacity.
create or replace function usp_readsalasmenorcargadatos()
returns table (CveNumeroSala varchar, Descripcion varchar) language sql stable as $$
  select s.CveNumeroSala, n.Descripcion from salas s left join numerossala n on n.CveNumeroSala = s.CveNumeroSala
  where coalesce(s.Capacidad, 0) > 0 order by s.CveNumeroSala;
$$;

-- ===================== Sala: availability =====================
-- Live counters of a room: enrolled children in it, changes proposed into and out of it for the
-- current month (salasninocambio), enrolled children of scholarship tutors, requests in process
-- whose child fits the room, and the suggested availability the form computes from them.
create or replace function sala_contadores(p_cvenumerosala varchar)
returns table (Inscritos integer, CambiosMas integer, CambiosMenos integer, BecadosSEP integer, SolTramite integer)
language sql stable as $$
  with actual as (
    select n.CURPNino, n.NSS, sala_actual_nino(n.CURPNino) as sala from ninos n where n.CveEstatus = 3),
  cambio as (
    select c.* from salasninocambio c
    where c.Anio = to_char(now(), 'YYYY') and c.Mes = extract(month from now())::smallint)
  select (select count(*) from actual a where a.sala = p_cvenumerosala)::integer,
         (select count(*) from cambio c where c.CveNumeroSalaSiguiente = p_cvenumerosala and c.CveNumeroSala <> p_cvenumerosala)::integer,
         (select count(*) from cambio c where c.CveNumeroSala = p_cvenumerosala and c.CveNumeroSalaSiguiente <> p_cvenumerosala)::integer,
         (select count(*) from actual a join asegurados s on s.NSS = a.NSS
           where a.sala = p_cvenumerosala and s.bBecario is true)::integer,
         (select count(*) from solicitudes so join ninos n on n.CURPNino = so.CURPNino
           where so.CveEstatus = 2
             and sala_por_edad(n.FechaNacimiento, coalesce(so.FechaProbableInscripcion, now()::timestamp)) = p_cvenumerosala)::integer;
$$;

-- SEARCH_AUTORIZA_DISPONIBILIDAD_LUGARES_SALAS (frmAutorizaDisponibilidadLugares): every room of
-- the unit with a capacity, its live counters and the authorised availability stored for it.
-- The integration counters are kept nowhere and read 0.
create or replace function usp_readautorizadisponibilidadlugares()
returns table (CveNumeroSala varchar, Descripcion varchar, Capacidad integer, Inscritos smallint,
               CambiosMas smallint, CambiosMenos smallint, IntegracionesMas smallint, IntegracionesMenos smallint,
               BecadosSEP smallint, SolTramite smallint, DispSugerida smallint, DispAutorizada integer)
language sql stable as $$
  select s.CveNumeroSala, trim(n.Descripcion)::varchar, s.Capacidad, c.Inscritos::smallint, c.CambiosMas::smallint,
         c.CambiosMenos::smallint, 0::smallint, 0::smallint, c.BecadosSEP::smallint, c.SolTramite::smallint,
         (coalesce(s.Capacidad, 0) - c.Inscritos - c.BecadosSEP - c.SolTramite - (c.CambiosMas - c.CambiosMenos))::smallint,
         coalesce(s.DispAutorizada, 0)
  from salas s
  left join numerossala n on n.CveNumeroSala = s.CveNumeroSala
  cross join lateral sala_contadores(s.CveNumeroSala) c
  where coalesce(s.Capacidad, 0) > 0
  order by s.CveNumeroSala;
$$;

create or replace function usp_updatesalasdisponibilidadlugar(
  p_cvenumerosala varchar, p_cvenumerounidad varchar, p_cvedelegacion varchar, p_iinscritos smallint,
  p_icambiosmas smallint, p_icambiosmenos smallint, p_ibecadossep smallint, p_isoltramite smallint,
  p_idispsugerida smallint, p_idispautorizada integer)
returns void language sql as $$
  update salas set Inscritos = p_iinscritos, CambiosMas = p_icambiosmas, CambiosMenos = p_icambiosmenos,
         BecadosSEP = p_ibecadossep, SolTramite = p_isoltramite, DispSugerida = p_idispsugerida,
         DispAutorizada = p_idispautorizada, UltimaActualizacion = now()
  where CveNumeroSala = trim(p_cvenumerosala) and CveNumeroUnidad = trim(p_cvenumerounidad)
    and CveDelegacion = trim(p_cvedelegacion);
$$;

-- UPDATE_SALA_DISP_AUTORIZADA: an accepted request takes one of the room's authorised places.
create or replace function usp_updatesalasdispautorizada(p_cvenumerosala varchar, p_cvenumerounidad varchar, p_cvedelegacion varchar)
returns void language sql as $$
  update salas set DispAutorizada = greatest(coalesce(DispAutorizada, 0) - 1, 0), UltimaActualizacion = now()
  where CveNumeroSala = trim(p_cvenumerosala) and CveNumeroUnidad = trim(p_cvenumerounidad)
    and CveDelegacion = trim(p_cvedelegacion);
$$;

create or replace function usp_disponibilidadautorizada(p_ccvenumerosala varchar)
returns table (DispAutorizada integer) language sql stable as $$
  select coalesce(s.DispAutorizada, 0) from salas s where s.CveNumeroSala = p_ccvenumerosala;
$$;

-- SEARCH_SALASDISPONIBILIDAD: records the month's (yyyyMM) capacity, occupied and free places of
-- every room (enrolled children whose record in force in the month is in the room) and returns them.
create or replace function usp_createdisponibilidadsalas(p_caniomesactual varchar)
returns table (CveNumeroSala varchar, Capacidad integer, Ocupados integer, Disponibles integer, MesInfo varchar)
language plpgsql as $$
begin
  delete from disponibilidadsalas d where d.MesInfo = p_caniomesactual;
  insert into disponibilidadsalas (MesInfo, CveNumeroSala, Capacidad, Ocupados, Disponibles)
  select p_caniomesactual, s.CveNumeroSala, coalesce(s.Capacidad, 0), o.n, coalesce(s.Capacidad, 0) - o.n
  from salas s
  cross join lateral (select count(*)::integer as n from ninos c
                      where c.CveEstatus = 3
                        and (select m.CveNumeroSala from sala_nino_mes(c.CURPNino, p_caniomesactual) m) = s.CveNumeroSala) o;
  return query
    select d.CveNumeroSala, d.Capacidad, d.Ocupados, d.Disponibles, d.MesInfo
    from disponibilidadsalas d where d.MesInfo = p_caniomesactual order by d.CveNumeroSala;
end $$;

-- DISPONIBILIDAD_POR_SALA: the room's free places now: its capacity less the enrolled children
-- whose current room it is.
create or replace function usp_readdisponibilidadxsala(p_ccvenumerosala varchar)
returns table (CveNumeroSala varchar, Disponibles integer) language sql stable as $$
  select s.CveNumeroSala,
         (coalesce(s.Capacidad, 0) - (select count(*) from ninos n
                                       where n.CveEstatus = 3 and sala_actual_nino(n.CURPNino) = s.CveNumeroSala))::integer
  from salas s where s.CveNumeroSala = p_ccvenumerosala;
$$;

-- ===================== Sala: projection =====================
-- SEARCH_PROYECCION_SALA (projection of one or three rooms): the enrolled children of the unit
-- (of the shift, when one is given) with the room their age fits at the projection date, then
-- the current room they come from (Sig, the "Sala Viene" column).
create or replace function usp_readproyeccion(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
                                              p_ccveturno varchar, p_dfechaproyeccion timestamp)
returns table (CURPNino varchar, NombreMenor varchar, FechaNacimiento timestamp, CveEstatus smallint,
               CveNumeroSala varchar, Descripcion varchar, CveNumeroSalaSig varchar, DescSalaSig varchar,
               CveTurno varchar, DescripcionTurno varchar)
language sql stable as $$
  with ult as (
    select distinct on (sn.CURPNino) sn.CURPNino, sn.CveNumeroSala, sn.CveTurno
    from salasnino sn
    where (coalesce(p_ccvedelegacion, '') = '' or sn.CveDelegacion = p_ccvedelegacion)
      and (coalesce(p_ccvenumerounidad, '') = '' or sn.CveNumeroUnidad = p_ccvenumerounidad)
    order by sn.CURPNino, sn.MesIngreso desc, sn.FechaRegistro desc nulls last),
  p as (
    select n.CURPNino, sala_nombre_nino(n.CURPNino) as nombre, n.FechaNacimiento, n.CveEstatus, u.CveNumeroSala, u.CveTurno,
           coalesce(sala_por_edad(n.FechaNacimiento, coalesce(p_dfechaproyeccion, now()::timestamp),
                                  p_ccvedelegacion, p_ccvenumerounidad), u.CveNumeroSala) as sig
    from ninos n join ult u on u.CURPNino = n.CURPNino
    where n.CveEstatus = 3 and (coalesce(trim(p_ccveturno), '') = '' or u.CveTurno = p_ccveturno))
  select p.CURPNino, p.nombre, p.FechaNacimiento, p.CveEstatus, p.sig, b.Descripcion, p.CveNumeroSala,
         a.Descripcion, p.CveTurno, t.Descripcion
  from p
  left join numerossala a on a.CveNumeroSala = p.CveNumeroSala
  left join numerossala b on b.CveNumeroSala = p.sig
  left join turno t on t.CveTurno = p.CveTurno
  order by p.sig, p.nombre;
$$;

-- ===================== Sala: staff plan =====================
-- The theoretical staff of a room for a category: one person per iNinosPorPersona children of
-- the room's type (tbl_plantillateorica), rounded up.
create or replace function sala_plantilla_teorica(p_ninos integer, p_ninosporpersona integer)
returns integer language sql immutable as $$
  select case when coalesce(p_ninosporpersona, 0) > 0 then ceil(coalesce(p_ninos, 0)::numeric / p_ninosporpersona)::integer else 0 end;
$$;

-- Rooms of the unit with the shifts they run in (salaturno; a room without shifts runs in all).
create or replace function sala_turnos()
returns table (CveNumeroSala varchar, CveTipoSala varchar, Descripcion varchar, Capacidad integer,
               DispAutorizada integer, CveTurno varchar, DescTurno varchar)
language sql stable as $$
  select s.CveNumeroSala, n.CveTipoSala, n.Descripcion, s.Capacidad, s.DispAutorizada, t.CveTurno, t.Descripcion
  from salas s
  left join numerossala n on n.CveNumeroSala = s.CveNumeroSala
  join turno t on exists (select 1 from salaturno st where st.CveNumeroSala = s.CveNumeroSala and st.CveTurno = t.CveTurno)
               or not exists (select 1 from salaturno st where st.CveNumeroSala = s.CveNumeroSala)
  where coalesce(s.Capacidad, 0) > 0;
$$;

-- Enrolled children whose current record is in the room and shift.
create or replace function sala_inscritos_turno(p_cvenumerosala varchar, p_cveturno varchar)
returns integer language sql stable as $$
  select count(*)::integer from ninos n
  join lateral (select sn.CveNumeroSala, sn.CveTurno from salasnino sn where sn.CURPNino = n.CURPNino
                order by sn.MesIngreso desc, sn.FechaRegistro desc nulls last limit 1) u on true
  where n.CveEstatus = 3 and u.CveNumeroSala = p_cvenumerosala and u.CveTurno = p_cveturno;
$$;

-- SEARCH_PERS_TEORICO_REAL_SALA: per room and shift, the theoretical staff (for the capacity, or
-- for the enrolled children when over-enrolment is on) against the active staff assigned to it;
-- the indicator is children per assigned person; iComodin counts the shift's active staff
-- without a room.
create or replace function usp_ipereadpersteoricarealsala(p_sobreinsc boolean default false)
returns table (CveNumeroSala varchar, Descripcion varchar, CveTurno varchar, DescTurno varchar, Capacidad integer,
               DispAutorizada integer, NinosInscritos integer, PlantillaTeorica integer, PlantillaContratada integer,
               DiferenciaPlantilla varchar, Indicador numeric, Comodin integer)
language sql stable as $$
  with r as (
    select st.*, sala_inscritos_turno(st.CveNumeroSala, st.CveTurno) as inscritos,
           (select count(*) from tbl_personal p where p.dFechaBaja is null and p.cCveNumeroSala = st.CveNumeroSala
              and (p.cCveTurno is null or p.cCveTurno = st.CveTurno))::integer as contratada,
           (select count(*) from tbl_personal p where p.dFechaBaja is null and coalesce(trim(p.cCveNumeroSala), '') = ''
              and (p.cCveTurno is null or p.cCveTurno = st.CveTurno))::integer as comodin
    from sala_turnos() st),
  t as (
    select r.*, (select coalesce(sum(sala_plantilla_teorica(case when p_sobreinsc then r.inscritos else r.Capacidad end,
                                                             pt.iNinosPorPersona)), 0)::integer
                 from tbl_plantillateorica pt where pt.cCveTipoSala = r.CveTipoSala) as teorica
    from r)
  select t.CveNumeroSala, t.Descripcion, t.CveTurno, t.DescTurno, t.Capacidad, coalesce(t.DispAutorizada, 0),
         t.inscritos, t.teorica, t.contratada, (t.contratada - t.teorica)::varchar,
         case when t.contratada > 0 then round(t.inscritos::numeric / t.contratada, 2) else 0 end, t.comodin
  from t order by t.CveTurno, t.CveNumeroSala;
$$;

-- SEARCH_PERS_TEORICO_REAL_CAT: the same per staff category and shift.
create or replace function usp_ipereadpersteoricarealcat()
returns table (CveCategoria smallint, DescCategoria varchar, CveTurno varchar, DescTurno varchar, Capacidad integer,
               NinosInscritos integer, PlantillaTeorica integer, PlantillaContratada integer,
               DiferenciaPlantilla varchar, Indicador numeric)
language sql stable as $$
  with r as (
    select c.iCveCategoria, c.cDescCategoria, st.CveTurno, st.DescTurno,
           sum(st.Capacidad)::integer as capacidad,
           sum(sala_inscritos_turno(st.CveNumeroSala, st.CveTurno))::integer as inscritos,
           sum(sala_plantilla_teorica(st.Capacidad, pt.iNinosPorPersona))::integer as teorica
    from tbl_catcategoria c
    join tbl_plantillateorica pt on pt.iCveCategoria = c.iCveCategoria
    join sala_turnos() st on st.CveTipoSala = pt.cCveTipoSala
    group by c.iCveCategoria, c.cDescCategoria, st.CveTurno, st.DescTurno),
  t as (
    select r.*, (select count(*) from tbl_personal p where p.dFechaBaja is null and p.iCveCategoria = r.iCveCategoria
                   and (p.cCveTurno is null or p.cCveTurno = r.CveTurno))::integer as contratada
    from r)
  select t.iCveCategoria, t.cDescCategoria, t.CveTurno, t.DescTurno, t.capacidad, t.inscritos, t.teorica, t.contratada,
         (t.contratada - t.teorica)::varchar,
         case when t.contratada > 0 then round(t.inscritos::numeric / t.contratada, 2) else 0 end
  from t order by t.CveTurno, t.iCveCategoria;
$$;

-- ===================== NumeroSala: the room catalogue =====================
create or replace function usp_readnumerosaladesc(p_ccvenumerosala varchar)
returns table (CveNumeroSala varchar, Descripcion varchar) language sql stable as $$
  select n.CveNumeroSala, n.Descripcion from numerossala n where n.CveNumeroSala = p_ccvenumerosala;
$$;

create or replace function usp_readnumerosala(p_ccvenumerosala varchar)
returns table (Descripcion varchar) language sql stable as $$
  select n.Descripcion from numerossala n where n.CveNumeroSala = p_ccvenumerosala;
$$;

create or replace function usp_readnumerossalacve(p_cdescripcion varchar)
returns table (CveNumeroSala varchar) language sql stable as $$
  select n.CveNumeroSala from numerossala n where upper(trim(n.Descripcion)) = upper(trim(p_cdescripcion));
$$;

create or replace function usp_readedadminimasala(p_ccvenumerosala varchar)
returns table (EdadMinima smallint) language sql stable as $$
  select n.EdadMinima from numerossala n where n.CveNumeroSala = p_ccvenumerosala;
$$;

-- SEARCH_DATOS_REPORTE_CTRL_NUTRICION: the unit's rooms with their catalogue data.
create or replace function usp_readsalanumerossala(p_ccvenumerounidad varchar, p_ccvedelegacion varchar)
returns table (CveNumeroSalaS varchar, CveNumeroUnidad varchar, CveDelegacion varchar, Capacidad integer,
               Descripcion varchar, CveNumeroSala varchar, DescripcionCorta varchar, EdadMinima integer,
               UnidadEdadMinima varchar, EdadMaxima integer, UnidadEdadMaxima varchar, CveRegimen varchar)
language sql stable as $$
  select s.CveNumeroSala, s.CveNumeroUnidad, s.CveDelegacion, s.Capacidad, n.Descripcion, n.CveNumeroSala,
         n.DescripcionCorta, n.EdadMinima::integer, n.UnidadEdadMinima, n.EdadMaxima::integer, n.UnidadEdadMaxima, n.CveRegimen
  from salas s join numerossala n on n.CveNumeroSala = s.CveNumeroSala
  where s.CveNumeroUnidad = p_ccvenumerounidad and s.CveDelegacion = p_ccvedelegacion
  order by s.CveNumeroSala;
$$;

-- GET_MIN_MAX_SALA: the first room of the catalogue (p_iprimersala) or the last one.
create or replace function usp_readminmaxnumerossala(p_iprimersala boolean)
returns table (Descripcion varchar, CveNumeroSala varchar, DescripcionCorta varchar, EdadMinima integer,
               UnidadEdadMinima varchar, EdadMaxima integer, UnidadEdadMaxima varchar, CveRegimen varchar)
language sql stable as $$
  select n.Descripcion, n.CveNumeroSala, n.DescripcionCorta, n.EdadMinima::integer, n.UnidadEdadMinima,
         n.EdadMaxima::integer, n.UnidadEdadMaxima, n.CveRegimen
  from numerossala n
  where n.CveNumeroSala = (select case when p_iprimersala then min(m.CveNumeroSala) else max(m.CveNumeroSala) end
                           from numerossala m);
$$;

-- UPDATE_NUMERO_SALA_EDAD_MINIMA: the minimum age of the first room of the catalogue (the one
-- that starts the enrolment age; CtrlPobConsultaSalasComboCmd lowers it and sets it back).
create or replace function usp_updatenumerossalaedadminima(p_iedadminima smallint)
returns void language sql as $$
  update numerossala set EdadMinima = p_iedadminima
  where CveNumeroSala = (select min(CveNumeroSala) from numerossala);
$$;

-- SEARCH_DATOS_CBO_PREESCOLAR: the unit's rooms whose age range, in months, holds p_imeses.
create or replace function usp_readsalacmbcambiosala(p_imeses smallint)
returns table (CveNumeroSala varchar, Descripcion varchar) language sql stable as $$
  select n.CveNumeroSala, n.Descripcion
  from salas s join numerossala n on n.CveNumeroSala = s.CveNumeroSala
  where coalesce(s.Capacidad, 0) > 0
    and sala_meses(n.EdadMinima, n.UnidadEdadMinima, false) <= p_imeses
    and (n.EdadMaxima is null or sala_meses(n.EdadMaxima, n.UnidadEdadMaxima, true) >= p_imeses)
  order by n.CveNumeroSala;
$$;
