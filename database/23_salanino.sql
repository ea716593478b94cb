-- The children's room records (salasnino: one row per child and entry month yyyyMM; the record
-- in force for a month is the child's latest one at or before it) and the room calculations.
-- DAO: SalaNinoDao.2.cs. Helpers sala_edad_cabe, sala_por_edad, sala_actual_nino, sala_nino_mes,
-- nombre_nino are in 20_unidad.sql, sala_meses in 22_salas.sql.

-- ===================== Writes =====================
create or replace function usp_createsalanino(p_ccurpnino varchar, p_cmesingreso varchar, p_ccveturno varchar,
  p_ccvenumerosala varchar, p_ccvenumerounidad varchar, p_ccvedelegacion varchar, p_dfecharegistro timestamp)
returns void language sql as $$
  insert into salasnino (CURPNino, MesIngreso, CveTurno, CveNumeroSala, CveNumeroUnidad, CveDelegacion, FechaRegistro, bEnviar)
  values (p_ccurpnino, p_cmesingreso, p_ccveturno, p_ccvenumerosala, p_ccvenumerounidad, p_ccvedelegacion, p_dfecharegistro, true);
$$;

create or replace function usp_updatesalanino(p_dfecharegistro timestamp, p_ccurpnino varchar, p_ccveturno varchar,
  p_cmesingreso varchar, p_ccvenumerosala varchar, p_ccvenumerounidad varchar, p_ccvedelegacion varchar)
returns void language sql as $$
  update salasnino set FechaRegistro = p_dfecharegistro, CveTurno = p_ccveturno, CveNumeroSala = p_ccvenumerosala,
         CveNumeroUnidad = p_ccvenumerounidad, CveDelegacion = p_ccvedelegacion, bEnviar = true
  where CURPNino = p_ccurpnino and MesIngreso = p_cmesingreso;
$$;

-- The child's records of the months after p_cmesingreso (a withdrawal's month, yyyyMM): the child
-- stays in its withdrawal month's room.
create or replace function usp_deletesalaninocurp(p_ccurpnino varchar, p_cmesingreso varchar)
returns void language sql as $$
  delete from salasnino where CURPNino = p_ccurpnino and MesIngreso > p_cmesingreso;
$$;

-- ===================== Records of a child =====================
create or replace function usp_readsalaninocurpmes(p_ccurpnino varchar, p_cmesingreso varchar)
returns table (CURPNino varchar, CveTurno varchar, MesIngreso varchar, CveNumeroSala varchar,
               CveNumeroUnidad varchar, CveDelegacion varchar, FechaRegistro timestamp)
language sql stable as $$
  select sn.CURPNino, sn.CveTurno, sn.MesIngreso, sn.CveNumeroSala, sn.CveNumeroUnidad, sn.CveDelegacion, sn.FechaRegistro
  from salasnino sn where sn.CURPNino = p_ccurpnino and sn.MesIngreso = p_cmesingreso;
$$;

-- GET_REGISTRO_SALA_NINO: the child's latest record in the room.
create or replace function usp_readregistrosalanino(p_ccurpnino varchar, p_ccvenumerosala varchar)
returns table (CURPNino varchar, CveTurno varchar, MesIngreso varchar, CveNumeroSala varchar,
               CveNumeroUnidad varchar, CveDelegacion varchar, FechaRegistro timestamp)
language sql stable as $$
  select sn.CURPNino, sn.CveTurno, sn.MesIngreso, sn.CveNumeroSala, sn.CveNumeroUnidad, sn.CveDelegacion, sn.FechaRegistro
  from salasnino sn where sn.CURPNino = p_ccurpnino and sn.CveNumeroSala = p_ccvenumerosala
  order by sn.MesIngreso desc limit 1;
$$;

create or replace function usp_readsalasninoexistenino(p_ccurpnino varchar, p_ccveturno varchar,
                                                       p_cmesingreso varchar, p_ccvenumerosala varchar)
returns table (CURPNino varchar, CveTurno varchar, MesIngreso varchar, CveNumeroSala varchar,
               CveNumeroUnidad varchar, CveDelegacion varchar, FechaRegistro timestamp)
language sql stable as $$
  select sn.CURPNino, sn.CveTurno, sn.MesIngreso, sn.CveNumeroSala, sn.CveNumeroUnidad, sn.CveDelegacion, sn.FechaRegistro
  from salasnino sn
  where sn.CURPNino = p_ccurpnino and sn.CveTurno = p_ccveturno and sn.MesIngreso = p_cmesingreso
    and sn.CveNumeroSala = p_ccvenumerosala;
$$;

-- SEARCH_VERIFICA_CAMBIO_SALA_HUELLA: the child's room record in force this month (fingerprint
-- attendance refuses a child with none).
create or replace function usp_readcargacambiossalahuella(p_ccurp varchar)
returns table (CURPNino varchar, CveTurno varchar, MesIngreso varchar, CveNumeroSala varchar,
               CveNumeroUnidad varchar, CveDelegacion varchar, FechaRegistro timestamp)
language sql stable as $$
  select * from sala_nino_mes(p_ccurp, to_char(now(), 'YYYYMM'));
$$;

create or replace function usp_readsalanino(p_ccurpnino varchar, p_cmesingreso varchar)
returns table (CURPNino varchar) language sql stable as $$
  select sn.CURPNino from salasnino sn where sn.CURPNino = p_ccurpnino and sn.MesIngreso = p_cmesingreso;
$$;

create or replace function usp_readsalasninocountcurp(p_ccurpnino varchar)
returns bigint language sql stable as $$
  select count(*) from salasnino where CURPNino = p_ccurpnino;
$$;

-- GET_ULTIMO_MES_INSCRITO: the child's latest entry month (yyyyMM).
create or replace function usp_readsalasninomax(p_ccurpnino varchar)
returns varchar language sql stable as $$
  select max(MesIngreso)::varchar from salasnino where CURPNino = p_ccurpnino;
$$;

create or replace function usp_readnumerossalaprimersala(p_ccurpnino varchar)
returns table (CveNumeroSala varchar, Descripcion varchar) language sql stable as $$
  select sn.CveNumeroSala, n.Descripcion
  from salasnino sn left join numerossala n on n.CveNumeroSala = sn.CveNumeroSala
  where sn.CURPNino = p_ccurpnino
  order by sn.MesIngreso limit 1;
$$;

create or replace function usp_readultimasalanino(p_ccurpnino varchar)
returns table (CveNumeroSala varchar) language sql stable as $$
  select sn.CveNumeroSala from salasnino sn where sn.CURPNino = p_ccurpnino order by sn.MesIngreso desc limit 1;
$$;

-- GET_REALIZO_CAMBIO_SALA_NINO: the child has a record of the month in the unit whose room differs
-- from the one of its previous record.
create or replace function usp_readrealizocambiosala(p_ccurpnino varchar, p_cmesingreso varchar,
                                                     p_ccvenumerounidad varchar, p_ccvedelegacion varchar)
returns table (CURPNino varchar) language sql stable as $$
  select sn.CURPNino from salasnino sn
  where sn.CURPNino = p_ccurpnino and sn.MesIngreso = p_cmesingreso
    and sn.CveNumeroUnidad = p_ccvenumerounidad and sn.CveDelegacion = p_ccvedelegacion
    and exists (select 1 from salasnino a where a.CURPNino = sn.CURPNino and a.MesIngreso < sn.MesIngreso
                  and a.CveNumeroSala <> sn.CveNumeroSala
                  and a.MesIngreso = (select max(b.MesIngreso) from salasnino b
                                      where b.CURPNino = sn.CURPNino and b.MesIngreso < sn.MesIngreso));
$$;

-- GET_TURNO_SALA_BY_CURP_MESING: name, room and shift of a child of the given status in a month.
create or replace function usp_readturnosala(p_cmesingreso varchar, p_ccurpnino varchar, p_icveestatus integer)
returns table (NombreMenor varchar, CURPNino varchar, Descripcion varchar, DescripcionTurno varchar)
language sql stable as $$
  select sala_nombre_nino(n.CURPNino), n.CURPNino, ns.Descripcion, t.Descripcion
  from ninos n
  join sala_nino_mes(p_ccurpnino, p_cmesingreso) sn on true
  left join numerossala ns on ns.CveNumeroSala = sn.CveNumeroSala
  left join turno t on t.CveTurno = sn.CveTurno
  where n.CURPNino = p_ccurpnino and n.CveEstatus = p_icveestatus;
$$;

-- GET_DATOS_REPORTE_X_COMPETENCIAS: birth date, current room and the date the child entered it.
create or replace function usp_readencabezadoxcompetencias(p_ccurpnino varchar)
returns table (FechaNacimiento timestamp, Descripcion varchar, FechaIngresoSala timestamp)
language sql stable as $$
  with actual as (select sala_actual_nino(p_ccurpnino) as sala)
  select n.FechaNacimiento, ns.Descripcion,
         (select min(coalesce(sn.FechaRegistro, to_date(sn.MesIngreso, 'YYYYMM')::timestamp)) from salasnino sn
           where sn.CURPNino = n.CURPNino and sn.CveNumeroSala = a.sala
             and sn.MesIngreso > coalesce((select max(o.MesIngreso) from salasnino o
                                            where o.CURPNino = n.CURPNino and o.CveNumeroSala <> a.sala), ''))
  from ninos n cross join actual a left join numerossala ns on ns.CveNumeroSala = a.sala
  where n.CURPNino = p_ccurpnino;
$$;

-- ===================== Room calculation =====================
-- GET_CALCULA_SALA_NINO: the unit's room a child born p_dfechanacimiento fits today.
create or replace function usp_readcalculasala(p_ccvedelegacion varchar, p_ccvenumerounidad varchar, p_dfechanacimiento timestamp)
returns table (CveNumeroSala varchar, Descripcion varchar) language sql stable as $$
  select s.sala, n.Descripcion
  from (select sala_por_edad(p_dfechanacimiento, now()::timestamp, p_ccvedelegacion, p_ccvenumerounidad) as sala) s
  join numerossala n on n.CveNumeroSala = s.sala;
$$;

-- GET_CALCULA_SALA_NINO_SOLICITUD: the same at the probable enrolment date of the child's latest
-- request (today when it has none or the date is past).
create or replace function usp_readcalculasalasolicitud(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
                                                        p_dfechanacimiento timestamp, p_ccurpnino varchar)
returns table (CveNumeroSala varchar, Descripcion varchar) language sql stable as $$
  with f as (
    select greatest(coalesce((select so.FechaProbableInscripcion from solicitudes so where so.CURPNino = p_ccurpnino
                              order by so.Anio desc, so.Folio desc limit 1), now()::timestamp), now()::timestamp) as fecha)
  select s.sala, n.Descripcion
  from f cross join lateral (select sala_por_edad(p_dfechanacimiento, f.fecha, p_ccvedelegacion, p_ccvenumerounidad) as sala) s
  join numerossala n on n.CveNumeroSala = s.sala;
$$;

-- SEARCH_CALCULA_SALA_POR_NINO_FECHA: the unit's rooms the child fits at the reference date.
create or replace function usp_readcalculasalaporninofecha(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
                                                            p_cfechanacimiento timestamp, p_cfechareferencia timestamp)
returns table (CveNumeroSala varchar, Descripcion varchar) language sql stable as $$
  select s.CveNumeroSala, n.Descripcion
  from salas s join numerossala n on n.CveNumeroSala = s.CveNumeroSala
  where coalesce(s.Capacidad, 0) > 0
    and (coalesce(p_ccvedelegacion, '') = '' or s.CveDelegacion = p_ccvedelegacion)
    and (coalesce(p_ccvenumerounidad, '') = '' or s.CveNumeroUnidad = p_ccvenumerounidad)
    and sala_edad_cabe(p_cfechanacimiento, coalesce(p_cfechareferencia, now()::timestamp), s.CveNumeroSala)
  order by s.CveNumeroSala;
$$;

-- GET_CALCULA_SALA_INTEGRACION: the room the child fits at the reference date.
create or replace function usp_readcalculasalaintegracion(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
                                                          p_dfechanacimiento timestamp, p_dfechareferencia timestamp)
returns table (CveNumeroSala varchar) language sql stable as $$
  select s.sala from (select sala_por_edad(p_dfechanacimiento, coalesce(p_dfechareferencia, now()::timestamp),
                                           p_ccvedelegacion, p_ccvenumerounidad) as sala) s
  where s.sala is not null;
$$;

-- GET_SALA_BY_EDAD: the unit's room whose age range holds an age in whole months.
create or replace function usp_readsalaninoporedad(p_iedadmenor integer)
returns table (CveNumeroSala varchar) language sql stable as $$
  select s.CveNumeroSala from salas s join numerossala n on n.CveNumeroSala = s.CveNumeroSala
  where coalesce(s.Capacidad, 0) > 0
    and sala_meses(n.EdadMinima, n.UnidadEdadMinima, false) <= p_iedadmenor
    and (n.EdadMaxima is null or sala_meses(n.EdadMaxima, n.UnidadEdadMaxima, true) >= p_iedadmenor)
  order by s.CveNumeroSala limit 1;
$$;

-- GET_VALIDA_SALA: whether the unit has a room a child born on that date fits today.
create or replace function usp_readexisteensala(p_dfechanacimiento timestamp)
returns table (ExisteSala boolean) language sql stable as $$
  select sala_por_edad(p_dfechanacimiento, now()::timestamp) is not null;
$$;

-- GET_CALCULA_SALA_NINO_BAJA: the room (as a number) of the child's record in force in the month
-- of the date; 0 when it has none.
create or replace function usp_readcalculasalabaja(p_dfechabaja timestamp, p_ccurpnino varchar)
returns bigint language sql stable as $$
  select coalesce((select case when s.CveNumeroSala ~ '^[0-9]+$' then s.CveNumeroSala::bigint end
                   from sala_nino_mes(p_ccurpnino, to_char(coalesce(p_dfechabaja, now()::timestamp), 'YYYYMM')) s), 0);
$$;

-- SEARCH_CAMBIO_SALA: the room changes recorded for the month of entry (salasninocambio, applied
-- by the month's close) that leave the room or enter it; while there are any, an enrolment into
-- the room or a request's change of status waits for the close (the callers refuse on any row).
create or replace function usp_readcambiosala(p_cmesingreso varchar, p_ccvenumerosala varchar)
returns table (CveNumeroSala varchar, Descripcion varchar) language sql stable as $$
  select c.CveNumeroSalaSiguiente, n.Descripcion from salasninocambio c
  left join numerossala n on n.CveNumeroSala = c.CveNumeroSalaSiguiente
  where c.Anio || lpad(c.Mes::text, 2, '0') = p_cmesingreso
    and p_ccvenumerosala in (c.CveNumeroSala, c.CveNumeroSalaSiguiente)
  order by c.CveNumeroSalaSiguiente;
$$;

-- SEARCH_SALA_EVD: the rooms offered for the child's evaluation: the unit's rooms its age fits
-- today, and its current room.
create or replace function usp_readsalasmenorcargacombo(p_ccurpnino varchar)
returns table (CveNumeroSala varchar, Descripcion varchar) language sql stable as $$
  select s.CveNumeroSala, n.Descripcion
  from salas s join numerossala n on n.CveNumeroSala = s.CveNumeroSala
  join ninos c on c.CURPNino = p_ccurpnino
  where coalesce(s.Capacidad, 0) > 0
    and (sala_edad_cabe(c.FechaNacimiento, now()::timestamp, s.CveNumeroSala)
         or s.CveNumeroSala = sala_actual_nino(p_ccurpnino))
  order by s.CveNumeroSala;
$$;

-- ===================== Occupancy =====================
-- COUNT_CAPACIDAD_OCUPADA: the enrolled children whose record in force in the month is in the room.
create or replace function usp_readninosalida(p_cmesingreso varchar, p_ccvenumerosala varchar)
returns bigint language sql stable as $$
  select count(*) from ninos n
  where n.CveEstatus = 3
    and (select s.CveNumeroSala from sala_nino_mes(n.CURPNino, p_cmesingreso) s) = p_ccvenumerosala;
$$;

-- SEARCH_NINO_VALIDA_PREFACTURA: per room of the unit, its children of the month by gender
-- (H, then M).
create or replace function usp_readsalasninovalidaprefactura(p_ccvedelegacion varchar, p_ccvenumerounidad varchar, p_cmesingreso varchar)
returns table (CveNumeroSala varchar, GeneroA integer, GeneroB integer) language sql stable as $$
  with m as (
    select n.Genero, s.CveNumeroSala from ninos n
    cross join lateral sala_nino_mes(n.CURPNino, p_cmesingreso) s
    where n.CveEstatus in (3, 4) and s.CveDelegacion = p_ccvedelegacion and s.CveNumeroUnidad = p_ccvenumerounidad)
  select m.CveNumeroSala, count(*) filter (where upper(m.Genero) = 'H')::integer,
         count(*) filter (where upper(m.Genero) = 'M')::integer
  from m group by m.CveNumeroSala order by m.CveNumeroSala;
$$;

-- ===================== Room changes =====================
-- SEARCH_NINO_SIN_CAMBIO_SALA (month close alarm): enrolled children whose age at the end of the
-- month fits another room of the unit than the one of their record in force, with no record for
-- the next month yet, and that the close does not move itself (CREATE_EJECUTA_CAMBIOS_SALA leaves
-- the rooms 111-115 to Cambio de Sala); the date is the end of the month (dd/MM/yyyy).
create or replace function usp_readalarmacambiossalacierremes(p_cmesingreso varchar)
returns table (CURPNino varchar, NombreMenor varchar, CveNumeroSala varchar, Descripcion varchar, FechaCambioSala varchar)
language sql stable as $$
  with f as (select (to_date(p_cmesingreso, 'YYYYMM') + interval '1 month' - interval '1 day')::timestamp as fin),
  c as (
    select n.CURPNino, s.CveNumeroSala, sala_por_edad(n.FechaNacimiento, f.fin, s.CveDelegacion, s.CveNumeroUnidad) as sig, f.fin
    from ninos n cross join f cross join lateral sala_nino_mes(n.CURPNino, p_cmesingreso) s
    where n.CveEstatus = 3
      and not exists (select 1 from salasnino x where x.CURPNino = n.CURPNino
                        and x.MesIngreso = to_char(f.fin + interval '1 day', 'YYYYMM')))
  select c.CURPNino, sala_nombre_nino(c.CURPNino), c.CveNumeroSala, ns.Descripcion, to_char(c.fin, 'DD/MM/YYYY')::varchar
  from c left join numerossala ns on ns.CveNumeroSala = c.CveNumeroSala
  where c.sig is not null and c.sig <> c.CveNumeroSala and c.sig in ('111', '112', '113', '114', '115')
  order by c.CveNumeroSala, 2;
$$;

-- SEARCH_REPORTE_CAMBIO_SALA_EVD: the children whose record of the month moved them to another
-- room, with the room they left and the new one.
create or replace function usp_readsalasninocambio(p_imes integer, p_ianio integer)
returns table (CURPNino varchar, NombreMenor varchar, Descripcion varchar, DescSalaSig varchar)
language sql stable as $$
  with m as (select lpad(p_ianio::text, 4, '0') || lpad(p_imes::text, 2, '0') as mes),
  c as (
    select sn.CURPNino, sn.CveNumeroSala as nueva,
           (select a.CveNumeroSala from salasnino a where a.CURPNino = sn.CURPNino and a.MesIngreso < sn.MesIngreso
             order by a.MesIngreso desc limit 1) as anterior
    from salasnino sn cross join m where sn.MesIngreso = m.mes)
  select c.CURPNino, sala_nombre_nino(c.CURPNino), a.Descripcion, b.Descripcion
  from c left join numerossala a on a.CveNumeroSala = c.anterior left join numerossala b on b.CveNumeroSala = c.nueva
  where c.anterior is not null and c.anterior <> c.nueva
  order by 2;
$$;

-- SEARCH_MENORES_CAMBIO_SALA_PREESCOLAR: the children of the room and shift in the month with no
-- record for the next month, proposed to the room to assign (capped by the command); the second
-- proposal is the room their age fits on the month's last day; preschool (p_csalapc) children
-- are not moved on.
create or replace function usp_readsalaspropuestascambiosala(p_dultimodiames timestamp, p_ccvenumerosala varchar,
  p_ccveturno varchar, p_cmesingreso varchar, p_ccvesalaporasignar varchar, p_ccveultimasalaconcapacidad varchar,
  p_csalapc varchar, p_cmessiguiente varchar)
returns table (CURPNino varchar, NombreMenor varchar, FechaNacimiento timestamp, SalaPropuesta varchar,
               SalaPropuesta2 varchar, DescripcionTurno varchar, CveTurno varchar, CveSalaPropuesta varchar)
language sql stable as $$
  with c as (
    select n.CURPNino, n.FechaNacimiento, s.CveTurno, s.CveDelegacion, s.CveNumeroUnidad
    from ninos n cross join lateral sala_nino_mes(n.CURPNino, p_cmesingreso) s
    where n.CveEstatus = 3 and s.CveNumeroSala = p_ccvenumerosala
      and (coalesce(trim(p_ccveturno), '') = '' or s.CveTurno = p_ccveturno)
      and coalesce(p_ccvenumerosala, '') <> coalesce(p_csalapc, '')
      and not exists (select 1 from salasnino x where x.CURPNino = n.CURPNino and x.MesIngreso = p_cmessiguiente))
  select c.CURPNino, sala_nombre_nino(c.CURPNino), c.FechaNacimiento, a.Descripcion,
         b.Descripcion, t.Descripcion, c.CveTurno, p_ccvesalaporasignar
  from c
  left join numerossala a on a.CveNumeroSala = p_ccvesalaporasignar
  left join numerossala b on b.CveNumeroSala = sala_por_edad(c.FechaNacimiento, coalesce(p_dultimodiames, now()::timestamp),
                                                            c.CveDelegacion, c.CveNumeroUnidad)
  left join turno t on t.CveTurno = c.CveTurno
  order by c.FechaNacimiento;
$$;

-- ===================== Sync with central =====================
create or replace function usp_readsyncsalasnino()
returns table (CURPNino varchar, CveTurno varchar, MesIngreso varchar, CveNumeroSala varchar, CveNumeroUnidad varchar,
               CveDelegacion varchar, FechaRegistro timestamp, bEnviar boolean)
language sql stable as $$
  select sn.CURPNino, sn.CveTurno, sn.MesIngreso, sn.CveNumeroSala, sn.CveNumeroUnidad, sn.CveDelegacion,
         sn.FechaRegistro, sn.bEnviar
  from salasnino sn where sn.bEnviar is true;
$$;

create or replace function usp_updatesyncsalasnino(pcurpnino varchar, pmesingreso varchar)
returns void language sql as $$
  update salasnino set bEnviar = false where CURPNino = pcurpnino and MesIngreso = pmesingreso;
$$;
