-- Absence justifications: one row per child and day (justificaciones, key MesIngreso, CURPNino,
-- Fecha). DAO: JustificacionDao.2.cs (the withdrawal checks that count them are in 44_bajas.sql).

create or replace function usp_createjustificacion(p_ccurpnino varchar, p_dfecha timestamp, p_cmesingreso varchar,
  p_cobservaciones varchar)
returns void language sql as $$
  insert into justificaciones (MesIngreso, CURPNino, Fecha, Observaciones, bEnviar)
  values (p_cmesingreso, p_ccurpnino, p_dfecha, p_cobservaciones, true);
$$;

create or replace function usp_updatejustificacion(p_ccurpnino varchar, p_dfecha timestamp, p_cmesingreso varchar,
  p_cobservaciones varchar)
returns void language sql as $$
  update justificaciones set Observaciones = p_cobservaciones, bEnviar = true
  where CURPNino = p_ccurpnino and Fecha::date = p_dfecha::date and MesIngreso = p_cmesingreso;
$$;

create or replace function usp_deletejustificacion(p_ccurpnino varchar, p_dfecha timestamp, p_cmesingreso varchar)
returns void language sql as $$
  delete from justificaciones
  where CURPNino = p_ccurpnino and Fecha::date = p_dfecha::date and MesIngreso = p_cmesingreso;
$$;

-- GET_JUSTIFICACION_BY_CURP_FECHA: the child's justifications of that day.
create or replace function usp_readjustificacioncurpfecha(p_ccurpnino varchar, p_dfecha timestamp)
returns bigint language sql stable as $$
  select count(*) from justificaciones j where j.CURPNino = p_ccurpnino and j.Fecha::date = p_dfecha::date;
$$;

-- SEARCH_JUSTIFICACION_BY_SALA: the justifications of the day of the children in the room and
-- shift that month.
create or replace function usp_readjustificacionsala(p_cveturno varchar, p_cvenumerosala varchar, p_dfecha timestamp)
returns table (CURPNino varchar, MesIngreso varchar, Fecha timestamp, Observaciones varchar,
               ApellidoPaterno varchar, ApellidoMaterno varchar, Nombre varchar)
language sql stable as $$
  select j.CURPNino, j.MesIngreso, j.Fecha, j.Observaciones, n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre
  from justificaciones j join ninos n on n.CURPNino = j.CURPNino
  where j.Fecha::date = p_dfecha::date
    and rpt_sala(j.CURPNino, to_char(p_dfecha, 'YYYYMM')) = p_cvenumerosala
    and (coalesce(p_cveturno, '') = '' or rpt_turno(j.CURPNino, to_char(p_dfecha, 'YYYYMM')) = p_cveturno)
  order by n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre;
$$;

-- ===================== Sync =====================
create or replace function usp_readsyncjustificaciones()
returns table (MesIngreso varchar, CURPNino varchar, Fecha timestamp, Observaciones varchar)
language sql stable as $$
  select j.MesIngreso, j.CURPNino, j.Fecha, j.Observaciones from justificaciones j where j.bEnviar
  order by j.Fecha, j.CURPNino;
$$;

create or replace function usp_updatesyncjustificaciones(p_cmesingreso varchar, p_ccurpnino varchar, p_dfecha timestamp)
returns void language sql as $$
  update justificaciones set bEnviar = false
  where MesIngreso = p_cmesingreso and CURPNino = p_ccurpnino and Fecha = p_dfecha;
$$;
