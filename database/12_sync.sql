-- Sync with central: data versions (server and unit), per-table counts, the resend of everything,
-- the history recovery and the recovery of a unit's data (RCG).
-- DAOs: DataSync/DataVersionServerDao.cs, DataSync/DataVersionUnidadDao.cs, DataVersionDao.2.cs,
-- DataSync/ConteoTablasDao.cs, DataSync/ControlHistoricoDao.2.cs, DataSync/ReinicioEnviosInformacionDao.cs,
-- RecuperacionGuarderia/DataVersionUnidadDao.2.cs, RCG_BitacoraDao.2.cs, RCG_TablaEnviarDao.2.cs.

-- The synchronised tables: those carrying the bEnviar (to-send) flag.
create or replace function sync_tablas()
returns table (tabla varchar) language sql stable as $$
  select c.table_name::varchar from information_schema.columns c
   where c.table_schema = 'public' and c.column_name = 'benviar'
   order by c.table_name;
$$;

-- ===================== Data version received from central =====================
create or replace function usp_createversion(p_iversion integer)
returns void language sql as $$
  insert into dataversionserver (Version, Fecha) values (p_iversion, now())
  on conflict (Version) do update set Fecha = excluded.Fecha;
$$;

-- GET_VERSION_SERVER: the last data version received (no row before the first one).
create or replace function usp_readversion()
returns table (Version integer) language sql stable as $$
  select max(d.Version) from dataversionserver d having count(*) > 0;
$$;

-- ===================== The program's data versions (DataVersion) =====================
-- INSERT_DATA_VERSION / INSERT_VERSION: a data version applied to this database and its command.
create or replace function usp_createdataversion(p_ccomando text, p_nversion numeric)
returns void language sql as $$
  insert into dataversion (Version, Comando, Fecha) values (p_nversion, p_ccomando, now());
$$;

-- SEARCH_OBTEN_VERSION_COUNT: the records of this data version.
create or replace function usp_readdataversionu(p_cversion varchar)
returns table (Version varchar, Fecha timestamp, Comando text)
language sql stable as $$
  select d.Version::varchar, d.Fecha, d.Comando from dataversion d
   where d.Version = trim(p_cversion)::numeric order by d.IdDataVersion;
$$;

-- ===================== Unit changes waiting for central (DataVersionUnidad) =====================
-- SEARCH_VERSION_UNIDAD (Fill): the first p_iRegis changes not yet sent.
create or replace function usp_readdataversionunidad(p_iregis integer default null)
returns table (IdDataVersionUnidad integer, Version varchar, Fecha timestamp, Comando text, Parametros varchar)
language sql stable as $$
  select d.IdDataVersionUnidad, d.Version, d.Fecha, d.Comando, d.Parametros
  from dataversionunidad d
  where not coalesce(d.Ejecutado, false) and d.Version is distinct from 'RELOAD'
  order by d.IdDataVersionUnidad
  limit p_iregis;
$$;

-- UPDATE_CLIENTESERVERSYNC: the changes from ini to fin were taken by central.
create or replace function usp_updatedataversionunidad(p_iversionini integer, p_iversionfin integer, p_cparametros varchar default null)
returns void language sql as $$
  update dataversionunidad set Ejecutado = true, Parametros = coalesce(p_cparametros, Parametros)
   where IdDataVersionUnidad between p_iversionini and p_iversionfin;
$$;

-- GET_DETECTA_PROCESO_RELOAD: rows flagging a full reload (Version 'RELOAD').
create or replace function usp_readdataversionunidadcta()
returns integer language sql stable as $$
  select count(*)::integer from dataversionunidad where Version = 'RELOAD';
$$;

-- DELETE_REGISTRO_BANDERA_RELOAD: the reload flag is taken.
create or replace function usp_deletedataversionunidad()
returns void language sql as $$
  delete from dataversionunidad where Version = 'RELOAD';
$$;

-- COUNT_NUMERO_REGISTROS: all the changes still to be sent (progress total of a reload).
create or replace function usp_readdataversionunidadserver()
returns bigint language sql stable as $$
  select count(*) from dataversionunidad where not coalesce(Ejecutado, false) and Version is distinct from 'RELOAD';
$$;

-- INSERT_DATAVERSIONUNIDAD (recovery of a unit): a change to send.
create or replace function usp_createdataversionunidad(p_ccomando text)
returns void language sql as $$
  insert into dataversionunidad (Version, Fecha, Comando, Ejecutado) values (null, now(), p_ccomando, false);
$$;

-- UPDATE_DATAVERSONUNIDAD (recovery of a unit): every change is sent again.
create or replace function usp_updatedataversionunidadrecuperaguarderia()
returns void language sql as $$
  update dataversionunidad set Ejecutado = false where Ejecutado and Version is distinct from 'RELOAD';
$$;

-- ===================== Per-table counts =====================
-- READ_TABLAS_CONTEO: each synchronised table with its rows here, the rows central reported and
-- whether its migration is complete; p_Estatus 0 lists only the tables not yet complete.
create or replace function usp_readcounttablassync(p_estatus integer default 1)
returns table (cTabla varchar, iNumRegistrosCliente integer, iNumRegistrosCentral integer, bMigradaCompleta boolean)
language plpgsql stable as $$
declare t record; n integer;
begin
  for t in select s.tabla from sync_tablas() s loop
    execute format('select count(*)::integer from %I', t.tabla) into n;
    cTabla := t.tabla; iNumRegistrosCliente := n;
    select ts.iNumRegistrosCentral, coalesce(ts.bMigradaCompleta, false) into iNumRegistrosCentral, bMigradaCompleta
      from tablassync ts where lower(ts.cTabla) = t.tabla;
    if not found then iNumRegistrosCentral := 0; bMigradaCompleta := false; end if;
    if coalesce(p_estatus, 1) <> 0 or not bMigradaCompleta then
      return next;
    end if;
  end loop;
end $$;

-- READ_TABLAS_CONTEO_ENV: stores central's answer for a table.
create or replace function ups_updatetablassync(
  p_stabla varchar, p_inumregistroscliente integer, p_inumregistroscentral integer, p_bmigradacompleta boolean)
returns void language sql as $$
  insert into tablassync (cTabla, iNumRegistrosCliente, iNumRegistrosCentral, bMigradaCompleta)
  values (lower(p_stabla), p_inumregistroscliente, p_inumregistroscentral, p_bmigradacompleta)
  on conflict (cTabla) do update
     set iNumRegistrosCliente = excluded.iNumRegistrosCliente, iNumRegistrosCentral = excluded.iNumRegistrosCentral,
         bMigradaCompleta = excluded.bMigradaCompleta;
$$;

-- UPDATE_REINICIO_ENVIOS: every row of every synchronised table is to be sent again.
create or replace function usp_updateallsync()
returns void language plpgsql as $$
declare t record;
begin
  for t in select s.tabla from sync_tablas() s loop
    execute format('update %I set bEnviar = true where bEnviar is distinct from true', t.tabla);
  end loop;
end $$;

-- ===================== History recovery =====================
-- GET_CUARTETO_CONTROL_HISTORICO: the control row; Cuarteto 1 = recovery still open (no
-- recovery recorded yet), 0 = done.
create or replace function usp_readcontrolhistorico()
returns table (Cuarteto integer) language sql stable as $$
  select coalesce((select c.Cuarteto from controlhistorico c order by c.Fecha desc limit 1), 1);
$$;

-- SEARCH_RECUPERA_HISTORICO: flags every synchronised row to be sent again and closes the recovery;
-- a row per table that could not be flagged (none when it succeeds).
create or replace function usp_readrecuperahistorico()
returns table (Mensaje varchar) language plpgsql as $$
declare t record;
begin
  for t in select s.tabla from sync_tablas() s loop
    begin
      execute format('update %I set bEnviar = true where bEnviar is distinct from true', t.tabla);
    exception when others then
      Mensaje := t.tabla || ': ' || sqlerrm;
      return next;
    end;
  end loop;
  insert into controlhistorico (Cuarteto, NombreTabla, Fecha) values (0, null, now());
end $$;

-- ===================== Recovery of a unit's data (RCG) =====================
-- INSERT_BITACORA: central's recovery request; every synchronised table is to be sent for it.
create or replace function usp_recuperacionguarderia(
  p_uidsolicitud uuid, p_cestado varchar, p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
  p_ccveesquema varchar, p_ccvelocalidad varchar)
returns void language sql as $$
  insert into rcg_tablasenviar (uIdSolicitud, cTabla, cEstado, bEnviada, cCveDelegacion, cCveNumeroUnidad,
                                cCveEsquema, cCveLocalidad, dFecha)
  select p_uidsolicitud, s.tabla, p_cestado, false, p_ccvedelegacion, p_ccvenumerounidad, p_ccveesquema,
         p_ccvelocalidad, now()
  from sync_tablas() s
  on conflict (uIdSolicitud, cTabla) do update
     set cEstado = excluded.cEstado, cCveDelegacion = excluded.cCveDelegacion,
         cCveNumeroUnidad = excluded.cCveNumeroUnidad, cCveEsquema = excluded.cCveEsquema,
         cCveLocalidad = excluded.cCveLocalidad;
$$;

-- COUNT_SOLICITUD / GET_IDSOLICITUD: the tables still to send for recovery.
create or replace function usp_readrcg_tablasenviar()
returns bigint language sql stable as $$
  select count(*) from rcg_tablasenviar where not bEnviada;
$$;

-- GET_IDPROCESO: the recovery request still being sent.
create or replace function usp_readrcg_tablasenviarversolicitudes()
returns varchar language sql stable as $$
  select uIdSolicitud::varchar from rcg_tablasenviar where not bEnviada order by dFecha, cTabla limit 1;
$$;

-- SEARCH_TABLA_ENVIAR: the tables still to send for that request.
create or replace function usp_readrcg_tablasenviarproceso()
returns table (cTabla varchar) language sql stable as $$
  select r.cTabla from rcg_tablasenviar r
   where not r.bEnviada
     and r.uIdSolicitud = (select x.uIdSolicitud from rcg_tablasenviar x where not x.bEnviada order by x.dFecha, x.cTabla limit 1)
   order by r.cTabla;
$$;

-- UPDATE_RCGTABLAENVIARPROCESO: a table of the request was sent.
create or replace function usp_updatercg_tablasenviar(p_uidsolicitud varchar, p_ctabla varchar)
returns void language sql as $$
  update rcg_tablasenviar set bEnviada = true
   where uIdSolicitud::text = lower(trim(p_uidsolicitud)) and lower(cTabla) = lower(trim(p_ctabla));
$$;

-- GET_ALL_TABLE (Fill): the given columns (comma list, all when empty) of a table.
create or replace function usp_readprocesartabla(p_ctabla varchar, p_ccampos varchar default null)
returns setof refcursor language plpgsql as $$
declare cols text; c refcursor;
begin
  if coalesce(trim(p_ccampos), '') in ('', '*') then
    cols := '*';
  else
    select string_agg(quote_ident(lower(trim(both ' []' from x))), ', ') into cols
      from unnest(string_to_array(p_ccampos, ',')) x;
  end if;
  open c for execute format('select %s from %I', cols, lower(trim(both ' []' from p_ctabla)));
  return next c;
end $$;
