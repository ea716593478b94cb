-- Logs: the user log, the tutor-type change log, the month-close log, the unit-close log, the
-- sync history and the log of documents sent to central (statistical report 01, attendance list 02).
-- DAOs: BitacoraDao.2.cs, BitacoraCambioTipoTutorDao.cs, BitacoraCierreDao.2.cs,
-- BitacoraCierreUnidadDao.2.cs, BitacoraEnviosDao.2.cs, DataSync/BitacoraHistoricoSyncDao.2.cs.
-- Send statuses (AldeVan's EEstatusEnvio): 0 not concluded, 1 sent, 2 cancelled, 3 sent without
-- folio, 4 sent with recovered folio; 1, 3, 4 and 5 close a month.

-- ===================== User log =====================
-- CREATE_OID: the next log key.
create or replace function usp_readbitacora()
returns varchar language sql stable as $$
  select (coalesce(max(case when OIDBitacora ~ '^[0-9]+$' then OIDBitacora::numeric end), 0) + 1)::varchar
  from bitacora;
$$;

create or replace function usp_createbitacora(
  p_coidbitacora varchar, p_cnombreusuario varchar, p_ctipo varchar, p_cdescripcion varchar, p_dfecha timestamp)
returns void language sql as $$
  insert into bitacora (OIDBitacora, NombreUsuario, Tipo, Descripcion, Fecha)
  values (p_coidbitacora, p_cnombreusuario, p_ctipo, p_cdescripcion, coalesce(p_dfecha, now()));
$$;

-- ===================== Tutor-type changes =====================
create or replace function usp_createbitacoracambiotipotutor(
  p_dfechamovimiento timestamp, p_cmatriculaant varchar, "p_crazónsocialant" varchar, p_cnssant varchar,
  p_iidcattipotutorant smallint, p_cmatriculanva varchar, p_crazonsocialnva varchar, p_cnssnvo varchar,
  p_iidcattipotutornvo smallint)
returns void language sql as $$
  insert into tbl_bitacoracambiotipotutor (dFechaMovimiento, cMatriculaAnt, cRazonSocialAnt, cNSSAnt, iIdCatTipoTutorAnt,
                                           cMatriculaNva, cRazonSocialNva, cNSSNvo, iIdCatTipoTutorNvo, bEnviar)
  values (p_dfechamovimiento, p_cmatriculaant, "p_crazónsocialant", p_cnssant, p_iidcattipotutorant,
          p_cmatriculanva, p_crazonsocialnva, p_cnssnvo, p_iidcattipotutornvo, true);
$$;

create or replace function usp_readsyncbitacoracambiotipotutor()
returns table (iIdBitacoraCambioTipoTutor integer, dFechaMovimiento timestamp, cMatriculaAnt varchar,
               cRazonSocialAnt varchar, cNSSAnt varchar, iIdCatTipoTutorAnt smallint, cMatriculaNva varchar,
               cRazonSocialNva varchar, cNSSNvo varchar, iIdCatTipoTutorNvo smallint)
language sql stable as $$
  select b.iIdBitacoraCambioTipoTutor, b.dFechaMovimiento, b.cMatriculaAnt, b.cRazonSocialAnt, b.cNSSAnt,
         b.iIdCatTipoTutorAnt, b.cMatriculaNva, b.cRazonSocialNva, b.cNSSNvo, b.iIdCatTipoTutorNvo
  from tbl_bitacoracambiotipotutor b where b.bEnviar order by b.iIdBitacoraCambioTipoTutor;
$$;

create or replace function usp_updatesyncbitacoracambiotipotutor(p_iidbitacoracambiotipotutor varchar)
returns void language sql as $$
  update tbl_bitacoracambiotipotutor set bEnviar = false
   where iIdBitacoraCambioTipoTutor = trim(p_iidbitacoracambiotipotutor)::integer;
$$;

-- ===================== Month close =====================
create or replace function usp_createbitacoracierre(p_cmescierre varchar, p_bestatus boolean)
returns void language sql as $$
  insert into bitacoracierre (FechaCierre, MesCierre, Estatus, bEnviar) values (now(), p_cmescierre, p_bestatus, true);
$$;

-- GET_ESTATUS_CIERRE_MES: the status of the month's latest close.
create or replace function usp_readbitacoracierre(p_cmescierre varchar)
returns table (Estatus boolean) language sql stable as $$
  select b.Estatus from bitacoracierre b where b.MesCierre = p_cmescierre order by b.FechaCierre desc, b.ID desc limit 1;
$$;

create or replace function usp_readbitacoracierrecount()
returns bigint language sql stable as $$
  select count(*) from bitacoracierre;
$$;

create or replace function usp_readbitacoracierreexists(p_cmescierre varchar, p_bestatus boolean)
returns bigint language sql stable as $$
  select count(*) from bitacoracierre where MesCierre = p_cmescierre and Estatus = p_bestatus;
$$;

create or replace function usp_readsyncbitacoracierre()
returns table (ID integer, FechaCierre timestamp, MesCierre varchar, Estatus boolean)
language sql stable as $$
  select b.ID, b.FechaCierre, b.MesCierre, b.Estatus from bitacoracierre b where b.bEnviar order by b.ID;
$$;

create or replace function usp_readbitacoracierreunidad()
returns table (IdCierre integer, FechaInicio timestamp, FechaCierre timestamp)
language sql stable as $$
  select b.IdCierre, b.FechaInicio, b.FechaCierre from bitacoracierreunidad b order by b.FechaInicio;
$$;

-- ===================== Sync history =====================
create or replace function usp_createbitacorahistoricosync(
  p_ctransaccionorigen varchar, p_icveresultadotransaccion integer, p_cmensajetransaccion varchar,
  p_tinstrucciontransaccion text, p_iversionserver integer)
returns void language sql as $$
  insert into bitacorahistoricosync (TransaccionOrigen, CveResultadoTransaccion, MensajeTransaccion,
                                     InstruccionTransaccion, VersionServer, Fecha)
  values (p_ctransaccionorigen, p_icveresultadotransaccion, left(p_cmensajetransaccion, 4000),
          p_tinstrucciontransaccion, p_iversionserver, now());
$$;

-- ===================== Documents sent to central =====================
-- The statuses of a comma list such as '1, 3, 4, 5'.
create or replace function bitacoraenvio_estatus(p_lista varchar)
returns integer[] language sql immutable as $$
  select coalesce(array_agg(trim(x)::integer), '{}')
  from unnest(string_to_array(coalesce(p_lista, ''), ',')) x where trim(x) <> '';
$$;

create or replace function usp_createbitacoraenvio(
  p_dfecha_envio timestamp, p_cmesinfo varchar, p_ctipodocumento varchar, p_iestatus integer)
returns void language sql as $$
  insert into bitacoraenvios (Fecha_Envio, MesInfo, TipoDocumento, Estatus, bEnviar)
  values (p_dfecha_envio, p_cmesinfo, p_ctipodocumento, p_iestatus, true);
$$;

-- COUNT_ENVIO_DOC_POR_MES_ESTATUS: the month's sends of this document in the listed statuses.
create or replace function usp_readbitacoraenviocount(p_cestatus varchar, p_cmesinfo varchar, p_ctipodocumento varchar)
returns bigint language sql stable as $$
  select count(*) from bitacoraenvios
   where MesInfo = trim(p_cmesinfo) and TipoDocumento = trim(p_ctipodocumento)
     and Estatus = any (bitacoraenvio_estatus(p_cestatus));
$$;

-- UPDATE_FECHA_ENVIO: a retry of a send refreshes the date of the month's row in this status.
create or replace function usp_updatebitacoraenvioinitial(
  p_cmesinfo varchar, p_ctipodocumento varchar, p_iestatus integer, p_dfecha_envio timestamp)
returns void language sql as $$
  update bitacoraenvios set Fecha_Envio = p_dfecha_envio, bEnviar = true
   where MesInfo = trim(p_cmesinfo) and TipoDocumento = trim(p_ctipodocumento) and Estatus = p_iestatus;
$$;

-- UPDATE_DOCUMENTO_ENVIADO: the month's row of this document in status p_iEstatus takes the new
-- status p_iEstatusEnvio, the folio and the date (0 -> 1 when central gave a receipt; 3 -> 0 when
-- central did not confirm a send without folio).
create or replace function usp_updatebitacoraenviodoc(
  p_iestatus integer, p_iestatusenvio smallint, p_cfolio varchar, p_cmesinfo varchar, p_ctipodocumento varchar,
  p_dfecha_envio timestamp)
returns void language sql as $$
  update bitacoraenvios
     set Estatus = p_iestatusenvio, EstatusEnvio = p_iestatusenvio, Folio = p_cfolio,
         Fecha_Envio = coalesce(p_dfecha_envio, Fecha_Envio), bEnviar = true
   where MesInfo = trim(p_cmesinfo) and TipoDocumento = trim(p_ctipodocumento) and Estatus = p_iestatus;
$$;

-- UPDATE_ESTATUS_ENVIO: the send with this folio takes a status (0 when it is cancelled).
create or replace function usp_updatebitacoraenvioestatusbyfolio(
  p_cfolio varchar, p_ctipodocumento varchar, p_cmesinfo varchar, p_iestatus integer)
returns void language sql as $$
  update bitacoraenvios set Estatus = p_iestatus, bEnviar = true
   where Folio = p_cfolio and TipoDocumento = trim(p_ctipodocumento) and MesInfo = trim(p_cmesinfo);
$$;

-- GET_ESTATUS_MES_ENVIO: 1 when the month is closed (a document of it was sent), else 0.
create or replace function usp_readbitacoraenviomesinfo(p_cmesinfo varchar)
returns integer language sql stable as $$
  select case when exists (select 1 from bitacoraenvios
                            where MesInfo = trim(p_cmesinfo) and Estatus in (1, 3, 4, 5)) then 1 else 0 end;
$$;

-- GET_ULTIMO_MES_ENVIO: the last month sent in one of the given statuses (null when none).
create or replace function usp_readbitacoraenviosmax(
  p_iestatus integer default null, p_iestatus1 integer default null, p_iestatus2 integer default null,
  p_iestatus3 integer default null)
returns varchar language sql stable as $$
  select max(MesInfo) from bitacoraenvios
   where Estatus in (p_iestatus, p_iestatus1, p_iestatus2, p_iestatus3);
$$;

create or replace function usp_readbitacoraenviosest(p_iestatus integer)
returns table (ID_Bitacora integer, Fecha_Envio timestamp, MesInfo varchar, TipoDocumento varchar, Folio varchar)
language sql stable as $$
  select b.ID_Bitacora, b.Fecha_Envio, b.MesInfo, b.TipoDocumento, b.Folio
  from bitacoraenvios b where b.Estatus = p_iestatus order by b.MesInfo, b.TipoDocumento;
$$;

-- SEARCH_ENVIOS_MES: the months with a document sent (the history of earlier months is created
-- after the first one).
create or replace function usp_readbitacoraenvioscountmes()
returns table (Estatus integer, MesInfo varchar)
language sql stable as $$
  select max(b.Estatus), b.MesInfo from bitacoraenvios b
   where b.Estatus in (1, 3, 4, 5) group by b.MesInfo order by b.MesInfo;
$$;

-- CREATE_HISTORIAL_ENVIO: the months from the start of activities up to the one before the first
-- send count as sent without folio (status 3) for both documents.
create or replace function usp_readprocbloqueomesesanteriores(p_cmesinicioactividades varchar, p_cmesactualenvio varchar)
returns void language plpgsql as $$
declare m date; fin date;
begin
  if coalesce(p_cmesinicioactividades, '') !~ '^[0-9]{6}$' or coalesce(p_cmesactualenvio, '') !~ '^[0-9]{6}$' then
    return;
  end if;
  m := to_date(p_cmesinicioactividades, 'YYYYMM');
  fin := to_date(p_cmesactualenvio, 'YYYYMM');
  while m < fin loop
    insert into bitacoraenvios (Fecha_Envio, MesInfo, TipoDocumento, Folio, Estatus, EstatusEnvio, bEnviar)
    select now(), to_char(m, 'YYYYMM'), d.tipo, '', 3, 0, true
    from (values ('01'), ('02')) d(tipo)
    where not exists (select 1 from bitacoraenvios b where b.MesInfo = to_char(m, 'YYYYMM') and b.TipoDocumento = d.tipo);
    m := (m + interval '1 month')::date;
  end loop;
end $$;

-- SEARCH_ENVIOS: the documents sent with a receipt (acknowledgements).
create or replace function usp_readbitacoraenvios_envios()
returns table (MesInfo varchar, TipoDocumento varchar, Fecha_Envio timestamp, Folio varchar)
language sql stable as $$
  select b.MesInfo, b.TipoDocumento, b.Fecha_Envio, b.Folio from bitacoraenvios b
   where b.Estatus in (1, 4) order by b.MesInfo desc, b.TipoDocumento;
$$;

-- GET_FOLIO_ENVIO: folio and date of the month's statistical report and of its attendance list.
create or replace function usp_readbitacoraenviofolio(p_cmesinfo varchar)
returns table (Folio varchar, Fecha_Envio timestamp, FolioAsistencia varchar, FechaEnvioAsistencia timestamp)
language sql stable as $$
  select e.Folio, e.Fecha_Envio, a.Folio, a.Fecha_Envio
  from (select * from bitacoraenvios where MesInfo = trim(p_cmesinfo) and TipoDocumento = '01' and Estatus in (1, 3, 4, 5)
        order by ID_Bitacora desc limit 1) e
  left join lateral (select * from bitacoraenvios x where x.MesInfo = e.MesInfo and x.TipoDocumento = '02'
                     and x.Estatus in (1, 3, 4, 5) order by x.ID_Bitacora desc limit 1) a on true;
$$;

create or replace function usp_readsyncbitacoraenvios()
returns table (ID_Bitacora integer, Fecha_Envio timestamp, MesInfo varchar, TipoDocumento varchar, Folio varchar,
               Estatus integer, iSuspension integer)
language sql stable as $$
  select b.ID_Bitacora, b.Fecha_Envio, b.MesInfo, b.TipoDocumento, b.Folio, b.Estatus, b.Suspension
  from bitacoraenvios b where b.bEnviar order by b.ID_Bitacora;
$$;
