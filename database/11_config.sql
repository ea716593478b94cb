-- Configuration: DBConfig's first configuration (rooms/shifts reset, versions), the Windows-service
-- install record, the biometric licence data, messages, processes, time-outs, trigger switch,
-- object existence checks, the director's account data and the groups.
-- DAOs: BDConfig/SalaTurnoDao.2.cs, VersionDao.2.cs, InstalacionServicioWinDao.2.cs,
-- LicenciaBiometricosDao.2.cs, MensajeDao.2.cs, ProcesoDao.2.cs, WebServices/TimeOutDao.2.cs,
-- DisableTriggerAllDao.2.cs, RecuperacionGuarderia/RCG_TablaEnviarDao.2.cs (usp_ReadObject),
-- DatosDirectoraDao.cs, GruposDao.cs.

-- ===================== DBConfig =====================
-- DELETE_SALA_TURNO: the first configuration clears the room-shift assignments, the unit's rooms and
-- the shifts before it creates them again (usp_CreateTurno, usp_CreateSala).
create or replace function usp_deletesalaturno()
returns void language plpgsql as $$
begin
  delete from salaturno;
  delete from salas;
  delete from turno;
end $$;

-- ===================== Versions of the program/database =====================
-- UPDATE_VERSION: no version is the current one any more (a new current one follows).
create or replace function usp_updateversion()
returns void language sql as $$
  update version set Actual = 0, bEnviar = true where Actual is distinct from 0;
$$;

-- INSERT_VERSION: records a version (OIDVersion is the key).
create or replace function usp_createversionoid(p_coidversion varchar, p_cdescripcion varchar, p_iactual integer)
returns void language sql as $$
  insert into version (OIDVersion, Descripcion, Fecha, Actual, bEnviar)
  values (p_coidversion, p_cdescripcion, now(), p_iactual, true);
$$;

-- UPDATEINSERT_VERSION: records the version when it is missing, else updates it; a current version
-- (Actual = 1) makes the others not current.
create or replace function usp_updateinsertsyncversion(p_coidversion varchar, p_cdescripcion varchar, p_iactual integer)
returns void language plpgsql as $$
begin
  if p_iactual = 1 then
    update version set Actual = 0, bEnviar = true
     where OIDVersion <> p_coidversion and Actual = 1;
  end if;
  insert into version (OIDVersion, Descripcion, Fecha, Actual, bEnviar)
  values (p_coidversion, p_cdescripcion, now(), p_iactual, true)
  on conflict (OIDVersion) do update
     set Descripcion = excluded.Descripcion, Actual = excluded.Actual, bEnviar = true
   where version.Descripcion is distinct from excluded.Descripcion
      or version.Actual is distinct from excluded.Actual;
end $$;

-- SEARCH_VERSION_SYNC: the versions still to be sent to central.
create or replace function usp_readsyncversion()
returns table (OIDVersion varchar, Descripcion varchar, Fecha timestamp, Actual integer)
language sql stable as $$
  select v.OIDVersion, v.Descripcion, v.Fecha, v.Actual from version v where v.bEnviar order by v.Fecha, v.OIDVersion;
$$;

create or replace function usp_updatesyncversion(p_oidversion varchar)
returns void language sql as $$
  update version set bEnviar = false where OIDVersion = p_oidversion;
$$;

create or replace function usp_readversioncount()
returns integer language sql stable as $$
  select count(*)::integer from version;
$$;

-- VERIFICA_VERSION_SYNC: return value 1 when the database holds this version, else 0.
create or replace function usp_verificasync(p_coidversion varchar)
returns table (return_value integer) language sql stable as $$
  select case when exists (select 1 from version where OIDVersion = p_coidversion) then 1 else 0 end;
$$;

-- ===================== Windows-service install record =====================
create or replace function usp_readinstalacionserviciowinultima()
returns table (Version varchar, Fecha timestamp, Estatus boolean)
language sql stable as $$
  select i.Version, i.Fecha, i.Estatus from instalacionserviciowin i order by i.Fecha desc nulls last limit 1;
$$;

-- INSERT_INSTALACION_SER_WIN: a new version of the service, not installed yet (Estatus false).
create or replace function usp_createinstalacionserviciowin(p_cversion varchar)
returns void language sql as $$
  insert into instalacionserviciowin (Version, Fecha, Estatus) values (p_cversion, now(), false);
$$;

-- UPDATE_INSTALACION_SER_WIN: the service of this version is installed (Estatus true); with no row
-- of this version the latest row takes it.
create or replace function usp_updateinstalacionserviciowin(p_cversion varchar)
returns void language plpgsql as $$
begin
  update instalacionserviciowin set Estatus = true where Version = p_cversion;
  if not found then
    update instalacionserviciowin set Version = p_cversion, Fecha = now(), Estatus = true
     where Fecha is not distinct from (select max(Fecha) from instalacionserviciowin);
  end if;
end $$;

-- ===================== Biometric licence =====================
create or replace function usp_readlicbiometricosdatos()
returns table (CveExtractor varchar, CveMatcher varchar, ActivadoExtractor boolean, ActivadoMatcher boolean)
language sql stable as $$
  select l.CveExtractor, l.CveMatcher, l.ActivadoExtractor, l.ActivadoMatcher from licbiometricos l;
$$;

-- UPDATE_LICENCIA: the unit has one licence row; it is written the first time.
create or replace function usp_updatelicbiometricos(
  p_cextractor varchar, p_cmatcher varchar, p_bactivadoextractor boolean, p_bactivadomatcher boolean)
returns void language plpgsql as $$
begin
  update licbiometricos
     set CveExtractor = p_cextractor, CveMatcher = p_cmatcher,
         ActivadoExtractor = p_bactivadoextractor, ActivadoMatcher = p_bactivadomatcher;
  if not found then
    insert into licbiometricos (CveExtractor, CveMatcher, ActivadoExtractor, ActivadoMatcher)
    values (p_cextractor, p_cmatcher, p_bactivadoextractor, p_bactivadomatcher);
  end if;
end $$;

-- ===================== Messages, processes, time-outs =====================
create or replace function usp_readtbl_mensaje()
returns table (iMensajeId integer, cDescripcion varchar)
language sql stable as $$
  select m.iMensajeId, m.cDescripcion from tbl_mensaje m order by m.iMensajeId;
$$;

-- UPDATE_FECHA_VERIFICA_SOLICITUDES: the date a process last ran.
create or replace function usp_updateproceso(p_dfecha timestamp, p_cproceso varchar)
returns void language sql as $$
  insert into procesos (Proceso, Fecha) values (p_cproceso, p_dfecha)
  on conflict (Proceso) do update set Fecha = excluded.Fecha;
$$;

create or replace function usp_readenvtimeout(p_icvetimeout smallint)
returns table (iCveTimeOut smallint, cDescripcionTimeOut varchar, iTimeOut integer)
language sql stable as $$
  select t.iCveTimeOut, t.cDescripcionTimeOut, t.iTimeOut from tbl_envtimeout t where t.iCveTimeOut = p_icvetimeout;
$$;

-- ===================== Triggers, objects =====================
-- EXECUTE_DISABLETRIGGER: switches the user triggers of every table off (true) or on (false).
create or replace function disabletriggerall("disable" boolean)
returns void language plpgsql as $$
declare t record;
begin
  for t in select c.relname from pg_class c join pg_namespace n on n.oid = c.relnamespace
            where n.nspname = 'public' and c.relkind = 'r' and c.relhastriggers loop
    execute format('alter table %I %s trigger user', t.relname, case when "disable" then 'disable' else 'enable' end);
  end loop;
end $$;

-- EXIST_TABLE / GET_EXITE_TABLA: whether a table, view or function of this name exists.
create or replace function usp_readobject(p_cname varchar)
returns boolean language sql stable as $$
  select exists (select 1 from pg_class c join pg_namespace n on n.oid = c.relnamespace
                  where n.nspname = 'public' and c.relkind in ('r', 'v', 'p')
                    and c.relname = lower(trim(both '[]' from trim(p_cname))))
      or exists (select 1 from pg_proc p join pg_namespace n on n.oid = p.pronamespace
                  where n.nspname = 'public' and p.proname = lower(trim(both '[]' from trim(p_cname))));
$$;

-- ===================== Director's central account, groups =====================
-- GET_DATOS_DIRECTORASYNC: the local user waiting for its central account.
create or replace function usp_readdatosdirectorasync()
returns table (Nombre varchar, PrimerApellido varchar, SegundoApellido varchar, Usuario varchar)
language sql stable as $$
  select u.Nombre, u.PrimerApellido, u.SegundoApellido, u.Usuario from usuarioscliente u order by u.Usuario;
$$;

create or replace function usp_eliminausuarioscliente()
returns void language sql as $$
  delete from usuarioscliente;
$$;

create or replace function usp_readsyncgrupos()
returns table (OIDGrupo varchar, Nombre varchar, RazonSocial varchar, OIDGrupoPadre varchar)
language sql stable as $$
  select g.OIDGrupo, g.Nombre, g.RazonSocial, g.OIDGrupoPadre from grupos g order by g.OIDGrupo;
$$;
