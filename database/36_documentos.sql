-- Documents a child's file must hold and those delivered (documentosnino), and disabilities
-- (catalogue, the child's, and the monthly report by room and sex).
-- DAOs: DocumentoDao.2.cs, DocumentosNinoDao.2.cs, DiscapacidadDao.2.cs, DiscapacidadNinoDao.2.cs.
-- The DataSet reads (DS_*) are joined by the commands into a group table and an item table related
-- by the group key (frmDocumentosEntregados shows a document group's first column, frmDiscapacidades
-- a disability group's second). A document marked Discapacidad is asked only of a disability
-- request. A child's disability is open while it has no end date; taking it away closes it.

-- ===================== Documents =====================
-- The documents asked of the child (by the disability flag) and not yet delivered.
create or replace function ins_documentos_pendientes(p_curp varchar, p_bdiscapacidad boolean)
returns table (CveDocumento varchar, CveGrupoDocumento varchar, Descripcion varchar) language sql stable as $$
  select d.CveDocumento, d.CveGrupoDocumento, d.Descripcion from documento d
  where (coalesce(d.Discapacidad, false) = false or coalesce(p_bdiscapacidad, false))
    and not exists (select 1 from documentosnino x where x.CURPNino = p_curp and x.CveGrupoDocumento = d.CveGrupoDocumento
                    and x.CveDocumento = d.CveDocumento)
  order by d.CveGrupoDocumento, d.CveDocumento;
$$;

create or replace function usp_readdocumentocurp(p_ccurpnino varchar, p_bdiscapacidad boolean default false)
returns table (CveDocumento varchar, CveGrupoDocumento varchar, Descripcion varchar) language sql stable as $$
  select * from ins_documentos_pendientes(p_ccurpnino, p_bdiscapacidad);
$$;

create or replace function usp_readgrupodocumentodocumento(p_ccurpnino varchar, p_bdiscapacidad boolean default false)
returns table (Descripcion varchar, CveGrupoDocumento varchar) language sql stable as $$
  select g.Descripcion, g.CveGrupoDocumento from grupodocumento g
  where exists (select 1 from ins_documentos_pendientes(p_ccurpnino, p_bdiscapacidad) p
                where p.CveGrupoDocumento = g.CveGrupoDocumento)
  order by g.CveGrupoDocumento;
$$;

-- The documents the child delivered, and their groups.
create or replace function usp_readdocumentoninodocumento(p_ccurpnino varchar)
returns table (CveDocumento varchar, CveGrupoDocumento varchar, Descripcion varchar) language sql stable as $$
  select x.CveDocumento, x.CveGrupoDocumento, d.Descripcion from documentosnino x
  left join documento d on d.CveGrupoDocumento = x.CveGrupoDocumento and d.CveDocumento = x.CveDocumento
  where x.CURPNino = p_ccurpnino order by x.CveGrupoDocumento, x.CveDocumento;
$$;

create or replace function usp_readgrupodocumentocurp(p_curpnino varchar)
returns table (Descripcion varchar, CveGrupoDocumento varchar) language sql stable as $$
  select g.Descripcion, g.CveGrupoDocumento from grupodocumento g
  where exists (select 1 from documentosnino x where x.CURPNino = p_curpnino and x.CveGrupoDocumento = g.CveGrupoDocumento)
  order by g.CveGrupoDocumento;
$$;

create or replace function usp_createdocumentonino(p_ccvedocumento varchar, p_ccvegrupodocumento varchar, p_ccurpnino varchar)
returns void language sql as $$
  insert into documentosnino (CveDocumento, CveGrupoDocumento, CURPNino, bEnviar)
  values (p_ccvedocumento, p_ccvegrupodocumento, p_ccurpnino, true);
$$;

create or replace function usp_deletedocumentonino(p_ccvedocumento varchar, p_ccvegrupodocumento varchar, p_ccurpnino varchar)
returns void language sql as $$
  delete from documentosnino
  where CveDocumento = p_ccvedocumento and CveGrupoDocumento = p_ccvegrupodocumento and CURPNino = p_ccurpnino;
$$;

-- GET_EXISTE_DOCUMENTO_NINO: 1 when the child delivered the document, else 0.
create or replace function usp_readdocumentoninocount(p_ccvedocumento varchar, p_ccvegrupodocumento varchar,
  p_ccurpnino varchar)
returns integer language sql stable as $$
  select count(*)::integer from documentosnino
  where CveDocumento = p_ccvedocumento and CveGrupoDocumento = p_ccvegrupodocumento and CURPNino = p_ccurpnino;
$$;

create or replace function usp_readsyncdocumentosnino()
returns table (CveDocumento varchar, CveGrupoDocumento varchar, CURPNino varchar) language sql stable as $$
  select x.CveDocumento, x.CveGrupoDocumento, x.CURPNino from documentosnino x where x.bEnviar is true;
$$;

-- ===================== Disabilities =====================
-- The child's open disabilities, and their groups.
create or replace function usp_readdiscapacidadesninocurp(p_curpnino varchar)
returns table (CveDiscapacidad varchar, CveGrupoDiscapacidad varchar, Descripcion varchar) language sql stable as $$
  select distinct x.CveDiscapacidad, x.CveGrupoDiscapacidad, d.Descripcion from discapacidadesnino x
  left join discapacidad d on d.CveGrupoDiscapacidad = x.CveGrupoDiscapacidad and d.CveDiscapacidad = x.CveDiscapacidad
  where x.CURPNino = p_curpnino and x.FechaFinDiscapacidad is null
  order by x.CveGrupoDiscapacidad, x.CveDiscapacidad;
$$;

create or replace function usp_readgrupodiscapacidadcurpnino(p_ccurpnino varchar)
returns table (CveGrupoDiscapacidad varchar, Descripcion varchar) language sql stable as $$
  select g.CveGrupoDiscapacidad, g.Descripcion from grupodiscapacidad g
  where exists (select 1 from discapacidadesnino x where x.CURPNino = p_ccurpnino
                and x.CveGrupoDiscapacidad = g.CveGrupoDiscapacidad and x.FechaFinDiscapacidad is null)
  order by g.CveGrupoDiscapacidad;
$$;

-- The catalogue's disabilities the child does not have open, and their groups.
create or replace function ins_discapacidades_disponibles(p_curp varchar)
returns table (CveDiscapacidad varchar, CveGrupoDiscapacidad varchar, Descripcion varchar) language sql stable as $$
  select d.CveDiscapacidad, d.CveGrupoDiscapacidad, d.Descripcion from discapacidad d
  where not exists (select 1 from discapacidadesnino x where x.CURPNino = p_curp
                    and x.CveGrupoDiscapacidad = d.CveGrupoDiscapacidad and x.CveDiscapacidad = d.CveDiscapacidad
                    and x.FechaFinDiscapacidad is null)
  order by d.CveGrupoDiscapacidad, d.CveDiscapacidad;
$$;

create or replace function usp_readnotcurp(p_ccurpnino varchar)
returns table (CveDiscapacidad varchar, CveGrupoDiscapacidad varchar, Descripcion varchar) language sql stable as $$
  select * from ins_discapacidades_disponibles(p_ccurpnino);
$$;

create or replace function usp_readgrupodiscapacidadnotbycurp(p_ccurpnino varchar)
returns table (CveGrupoDiscapacidad varchar, Descripcion varchar) language sql stable as $$
  select g.CveGrupoDiscapacidad, g.Descripcion from grupodiscapacidad g
  where exists (select 1 from ins_discapacidades_disponibles(p_ccurpnino) p where p.CveGrupoDiscapacidad = g.CveGrupoDiscapacidad)
  order by g.CveGrupoDiscapacidad;
$$;

-- INSERT_DISCAPACIDAD_NINO: the child's disability opens today, as its next record.
create or replace function usp_creatediscapacidadesninoinserta(p_cvediscapacidad varchar, p_cvegrupodiscapacidad varchar,
  p_curpnino varchar)
returns void language sql as $$
  insert into discapacidadesnino (CveDiscapacidad, CveGrupoDiscapacidad, CURPNino, Consecutivo, FechaInicioDiscapacidad,
                                  FechaFinDiscapacidad, bEnviar)
  select p_cvediscapacidad, p_cvegrupodiscapacidad, p_curpnino, coalesce(max(x.Consecutivo), 0) + 1,
         now()::timestamp(0), null, true
  from discapacidadesnino x
  where x.CURPNino = p_curpnino and x.CveGrupoDiscapacidad = p_cvegrupodiscapacidad
    and x.CveDiscapacidad = p_cvediscapacidad;
$$;

-- UPDATE_DISCAPACIDAD_NINO: the child's open disability closes today.
create or replace function usp_updatediscapacidadninoactualiza(p_cvediscapacidad varchar, p_cvegrupodiscapacidad varchar,
  p_curpnino varchar)
returns void language sql as $$
  update discapacidadesnino set FechaFinDiscapacidad = now()::timestamp(0), bEnviar = true
  where CURPNino = p_curpnino and CveGrupoDiscapacidad = p_cvegrupodiscapacidad and CveDiscapacidad = p_cvediscapacidad
    and FechaFinDiscapacidad is null;
$$;

create or replace function usp_readsyncdiscapacidadesnino()
returns table (CveDiscapacidad varchar, CveGrupoDiscapacidad varchar, CURPNino varchar, Consecutivo smallint,
               FechaInicioDiscapacidad timestamp, FechaFinDiscapacidad timestamp)
language sql stable as $$
  select x.CveDiscapacidad, x.CveGrupoDiscapacidad, x.CURPNino, x.Consecutivo::smallint, x.FechaInicioDiscapacidad,
         x.FechaFinDiscapacidad
  from discapacidadesnino x where x.bEnviar is true;
$$;

create or replace function usp_updatesyncdiscapacidadesnino(p_cvediscapacidad varchar, p_cvegrupodiscapacidad varchar,
  p_curpnino varchar, p_iconsecutivo integer)
returns void language sql as $$
  update discapacidadesnino set bEnviar = false
  where trim(CveDiscapacidad) = trim(p_cvediscapacidad) and trim(CveGrupoDiscapacidad) = trim(p_cvegrupodiscapacidad)
    and trim(CURPNino) = trim(p_curpnino) and Consecutivo = p_iconsecutivo;
$$;

-- SEARCH_REPORTE_DISCAPACIDAD_NINO: per disability, the enrolled children who had it at the end of
-- the previous month and of the month, by room (the room's short name: LA, LB ... PC) and sex
-- (M girls, H boys).
create or replace function usp_readninodiscapacidad(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
  p_cmesconsulta varchar)
returns table (CveGrupoDiscapacidad varchar, GrupoDiscapacidad varchar, CveDiscapacidad varchar, Discapacidad varchar,
  AnteriorNinasLA integer,
  AnteriorNinosLA integer,
  AnteriorNinasLB integer,
  AnteriorNinosLB integer,
  AnteriorNinasLC integer,
  AnteriorNinosLC integer,
  AnteriorNinasMA integer,
  AnteriorNinosMA integer,
  AnteriorNinasMB1 integer,
  AnteriorNinosMB1 integer,
  AnteriorNinasMB2 integer,
  AnteriorNinosMB2 integer,
  AnteriorNinasMC1 integer,
  AnteriorNinosMC1 integer,
  AnteriorNinasMC2 integer,
  AnteriorNinosMC2 integer,
  AnteriorNinasPA integer,
  AnteriorNinosPA integer,
  AnteriorNinasPB integer,
  AnteriorNinosPB integer,
  AnteriorNinasPC integer,
  AnteriorNinosPC integer,
  ActualNinasLA integer,
  ActualNinosLA integer,
  ActualNinasLB integer,
  ActualNinosLB integer,
  ActualNinasLC integer,
  ActualNinosLC integer,
  ActualNinasMA integer,
  ActualNinosMA integer,
  ActualNinasMB1 integer,
  ActualNinosMB1 integer,
  ActualNinasMB2 integer,
  ActualNinosMB2 integer,
  ActualNinasMC1 integer,
  ActualNinosMC1 integer,
  ActualNinasMC2 integer,
  ActualNinosMC2 integer,
  ActualNinasPA integer,
  ActualNinosPA integer,
  ActualNinasPB integer,
  ActualNinosPB integer,
  ActualNinasPC integer,
  ActualNinosPC integer)
language sql stable as $$
  with m as (select p_cmesconsulta as act, rpt_mes_mas(p_cmesconsulta, -1) as ant),
  x as (
    select per.per, dn.CURPNino as curp, dn.CveGrupoDiscapacidad, dn.CveDiscapacidad, n.Genero as genero,
           upper(replace(coalesce(ns.DescripcionCorta, ''), ' ', '')) as sala
    from m cross join lateral (values ('ant', m.ant), ('act', m.act)) per(per, mes)
    join discapacidadesnino dn on dn.FechaInicioDiscapacidad::date <= rpt_mes_fin(per.mes)
                              and (dn.FechaFinDiscapacidad is null or dn.FechaFinDiscapacidad::date > rpt_mes_fin(per.mes))
    join ninos n on n.CURPNino = dn.CURPNino
    left join numerossala ns on ns.CveNumeroSala = rpt_sala(dn.CURPNino, per.mes)
    where rpt_activo(dn.CURPNino, rpt_mes_fin(per.mes)))
  select d.CveGrupoDiscapacidad, g.Descripcion, d.CveDiscapacidad, d.Descripcion,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'LA' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'LA' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'LB' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'LB' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'LC' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'LC' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'MA' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'MA' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'MB1' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'MB1' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'MB2' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'MB2' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'MC1' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'MC1' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'MC2' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'MC2' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'PA' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'PA' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'PB' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'PB' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'PC' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'ant' and x.sala = 'PC' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'LA' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'LA' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'LB' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'LB' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'LC' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'LC' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'MA' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'MA' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'MB1' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'MB1' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'MB2' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'MB2' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'MC1' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'MC1' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'MC2' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'MC2' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'PA' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'PA' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'PB' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'PB' and x.genero = 'H')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'PC' and x.genero = 'M')::integer,
         count(distinct x.curp) filter (where x.per = 'act' and x.sala = 'PC' and x.genero = 'H')::integer
  from discapacidad d
  left join grupodiscapacidad g on g.CveGrupoDiscapacidad = d.CveGrupoDiscapacidad
  left join x on x.CveGrupoDiscapacidad = d.CveGrupoDiscapacidad and x.CveDiscapacidad = d.CveDiscapacidad
  group by d.CveGrupoDiscapacidad, g.Descripcion, d.CveDiscapacidad, d.Descripcion
  order by d.CveGrupoDiscapacidad, d.CveDiscapacidad;
$$;
