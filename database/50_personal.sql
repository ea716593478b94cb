-- The unit's staff: the record (general, academic, complementary, experience, languages), the
-- fingerprints, withdrawal and re-hire, room assignments, CURP change, attendance (by fingerprint
-- and in block), the staff reports and the sync of these tables.
-- DAOs: Personal/*.2.cs and Personal/TipoDocumentoCurricularDao.cs.
-- Staff status (iCveEstatus): 1 active, 0 withdrawn (usp_IpeDeletePersonal sets it and dFechaBaja,
-- usp_IpeUpdatePersonalBaja restores it). The detail rows carry iEstatus 1, 0 once removed (they
-- are synchronised, so a removal is kept as a row with iEstatus 0).
-- Attendance (tbl_indicadorpersonal): one row per mark of a person on a day; iConsecutivo 1 is
-- the entry, 2 the exit.

-- ===================== Helpers =====================
create or replace function ipe_nombre(p_nombre varchar, p_paterno varchar, p_materno varchar)
returns varchar language sql immutable as $$
  select trim(concat_ws(' ', nullif(trim(p_nombre), ''), nullif(trim(p_paterno), ''), nullif(trim(p_materno), '')))::varchar;
$$;

-- Today as a date-only timestamp.
create or replace function ipe_hoy()
returns timestamp language sql stable as $$ select localtimestamp::date::timestamp; $$;

-- The general data of one person (31 columns), for GET_PERSONAL_DATOS_GENERALES and
-- SEARCH_PERSONAL_HUELLA_POR_CURP.
drop type if exists ipe_datosgrales_t cascade;
create type ipe_datosgrales_t as (
  cCurp varchar, cNss varchar, cNombre varchar, cApellidoPaterno varchar, cApellidoMaterno varchar,
  cNombreCompleto varchar, cCveEstadoCivil varchar, cDescEstadoCivil varchar, cCalle varchar,
  cNumeroExterior varchar, cNumeroInterior varchar, cCodigoPostal varchar, cColonia varchar,
  iCveEntidadFederativa smallint, cDescEntidadFederativa varchar, iCveMunicipio smallint,
  cDescMunicipio varchar, cTelefono varchar, cTelefonoCelular varchar, cCorreoElectronico varchar,
  iCveEstadoContrato smallint, cDescEstadoContrato varchar, iCveEstatus smallint, iCveCategoria smallint,
  cDescCategoria varchar, cCveNumeroSala varchar, cDescSala varchar, cCveTurno varchar,
  cObservaciones varchar, dFechaAlta timestamp, dFechaBaja timestamp);

create or replace function ipe_datos_generales(p_curp varchar)
returns setof ipe_datosgrales_t
language sql stable as $$
  select p.cCurp, p.cNss, p.cNombre, p.cApellidoPaterno, p.cApellidoMaterno,
         ipe_nombre(p.cNombre, p.cApellidoPaterno, p.cApellidoMaterno), p.cCveEstadoCivil, ec.Descripcion,
         p.cCalle, p.cNumeroExterior, p.cNumeroInterior, p.cCodigoPostal, p.cColonia,
         p.iCveEntidadFederativa, ef.Descripcion, p.iCveMunicipio, m.Descripcion,
         p.cTelefono, p.cTelefonoCelular, p.cCorreoElectronico,
         p.iCveEstadoContrato, c.cDescripcion, p.iCveEstatus, p.iCveCategoria, cat.cDescCategoria,
         p.cCveNumeroSala, ns.Descripcion, p.cCveTurno, p.cObservaciones, p.dFechaAlta, p.dFechaBaja
  from tbl_personal p
  left join estadocivil ec on ec.CveEstadoCivil = p.cCveEstadoCivil
  left join entidadfederativa ef on ef.CveEntidadFederativa = p.iCveEntidadFederativa
  left join municipio m on m.CveEntidadFederativa = p.iCveEntidadFederativa and m.CveMunicipio = p.iCveMunicipio
  left join tbl_catestadocontrato c on c.iCveEstadoContrato = p.iCveEstadoContrato
  left join tbl_catcategoria cat on cat.iCveCategoria = p.iCveCategoria
  left join numerossala ns on ns.CveNumeroSala = p.cCveNumeroSala
  where p.cCurp = p_curp;
$$;

-- ===================== Catalogues =====================
create or replace function usp_ipereadcategorias()
returns table (iCveCategoria smallint, cDescCategoria varchar, iCveClasificacion smallint, cDescClasificacion varchar)
language sql stable as $$
  select c.iCveCategoria, c.cDescCategoria, c.iCveClasificacion, c.cDescClasificacion from tbl_catcategoria c order by c.iCveCategoria;
$$;

create or replace function usp_ipereadestadocontrato()
returns table (iCveEstadoContrato smallint, cDescripcion varchar) language sql stable as $$
  select c.iCveEstadoContrato, c.cDescripcion from tbl_catestadocontrato c order by c.iCveEstadoContrato;
$$;

create or replace function usp_ipereadidiomas()
returns table (iCveIdioma smallint, cDescripcion varchar) language sql stable as $$
  select c.iCveIdioma, c.cDescripcion from tbl_catidioma c order by c.iCveIdioma;
$$;

create or replace function usp_ipereadtipodoctocv()
returns table (iCveTipoDocumento smallint, cDescripcion varchar) language sql stable as $$
  select c.iCveTipoDocumento, c.cDescripcion from tbl_cattipodocumentocv c order by c.iCveTipoDocumento;
$$;

-- ===================== The staff record =====================
-- GET_EXISTECURPNSS: the reason a person cannot be registered, empty when it can. A CURP of "-"
-- (modification) checks the NSS only; an NSS of "-" (none given) checks the CURP only.
create or replace function usp_existecurpnssipe(p_cnss varchar, p_ccurp varchar)
returns varchar language sql stable as $$
  select case
    when coalesce(trim(p_ccurp), '-') <> '-' and exists (select 1 from tbl_personal p where p.cCurp = trim(p_ccurp))
      then 'La CURP ' || trim(p_ccurp) || ' ya está registrada en el personal de la guardería.'
    when coalesce(trim(p_cnss), '-') not in ('-', '') and exists (select 1 from tbl_personal p where p.cNss = trim(p_cnss))
      then 'El NSS ' || trim(p_cnss) || ' ya está registrado en el personal de la guardería.'
    else '' end::varchar;
$$;

create or replace function usp_ipecreatepersonal(
  p_ccurp varchar, p_cnss varchar, p_cnombre varchar, p_capellidopaterno varchar, p_capellidomaterno varchar,
  p_icveestadocivil varchar, p_ccalle varchar, p_cnumeroexterior varchar, p_cnumerointerior varchar,
  p_ccodigopostal varchar, p_ccolonia varchar, p_icveentidadfederativa smallint, p_icvemunicipio smallint,
  p_ctelefono varchar, p_ctelefonocelular varchar, p_ccorreoelectronico varchar, p_icveestadocontrato smallint,
  p_icvecategoria smallint, p_ccvenumerosala varchar, p_ccveturno varchar, p_cobservaciones varchar)
returns void language sql as $$
  insert into tbl_personal (cCurp, cNss, cNombre, cApellidoPaterno, cApellidoMaterno, cCveEstadoCivil, cCalle,
    cNumeroExterior, cNumeroInterior, cCodigoPostal, cColonia, iCveEntidadFederativa, iCveMunicipio, cTelefono,
    cTelefonoCelular, cCorreoElectronico, iCveEstadoContrato, iCveEstatus, iCveCategoria, cCveNumeroSala,
    cObservaciones, dFechaAlta, dFechaBaja, cCveTurno, bEnviar)
  values (p_ccurp, p_cnss, p_cnombre, p_capellidopaterno, p_capellidomaterno, p_icveestadocivil, p_ccalle,
    p_cnumeroexterior, p_cnumerointerior, p_ccodigopostal, p_ccolonia, p_icveentidadfederativa, p_icvemunicipio,
    p_ctelefono, p_ctelefonocelular, p_ccorreoelectronico, p_icveestadocontrato, 1, p_icvecategoria,
    nullif(trim(p_ccvenumerosala), ''), p_cobservaciones, ipe_hoy(), null, p_ccveturno, true);
$$;

create or replace function usp_ipeupdatepersonal(
  p_ccurp varchar, p_cnss varchar, p_cnombre varchar, p_capellidopaterno varchar, p_capellidomaterno varchar,
  p_ccveestadocivil varchar, p_ccalle varchar, p_cnumeroexterior varchar, p_cnumerointerior varchar,
  p_ccodigopostal varchar, p_ccolonia varchar, p_icveentidadfederativa smallint, p_icvemunicipio smallint,
  p_ctelefono varchar, p_ctelefonocelular varchar, p_ccorreoelectronico varchar, p_icveestadocontrato smallint,
  p_icveestatus smallint, p_icvecategoria smallint, p_ccvenumerosala varchar, p_ccveturno varchar,
  p_cobservaciones varchar)
returns void language sql as $$
  update tbl_personal set cNss = p_cnss, cNombre = p_cnombre, cApellidoPaterno = p_capellidopaterno,
    cApellidoMaterno = p_capellidomaterno, cCveEstadoCivil = p_ccveestadocivil, cCalle = p_ccalle,
    cNumeroExterior = p_cnumeroexterior, cNumeroInterior = p_cnumerointerior, cCodigoPostal = p_ccodigopostal,
    cColonia = p_ccolonia, iCveEntidadFederativa = p_icveentidadfederativa, iCveMunicipio = p_icvemunicipio,
    cTelefono = p_ctelefono, cTelefonoCelular = p_ctelefonocelular, cCorreoElectronico = p_ccorreoelectronico,
    iCveEstadoContrato = p_icveestadocontrato, iCveEstatus = coalesce(p_icveestatus, iCveEstatus),
    iCveCategoria = p_icvecategoria, cCveNumeroSala = nullif(trim(p_ccvenumerosala), ''), cCveTurno = p_ccveturno,
    cObservaciones = p_cobservaciones, bEnviar = true
  where cCurp = p_ccurp;
$$;

-- DELETE_PERSONAL: the withdrawal (the row stays, as the history and the sync need it).
create or replace function usp_ipedeletepersonal(p_ccurp varchar)
returns void language sql as $$
  update tbl_personal set iCveEstatus = 0, dFechaBaja = ipe_hoy(), bEnviar = true where cCurp = p_ccurp;
$$;

-- UPDATE_ACTIVAR_PERSONAL: the re-hire of a withdrawn person; the entry date is the new one. The
-- old room goes: the room chosen is stored by INSERT_PERSONAL_SALA, which follows ("Sin sala": none).
create or replace function usp_ipeupdatepersonalbaja(p_ccurp varchar)
returns void language sql as $$
  update tbl_personal set iCveEstatus = 1, dFechaBaja = null, dFechaAlta = ipe_hoy(), cCveNumeroSala = null, bEnviar = true where cCurp = p_ccurp;
$$;

-- UPDATE_CURP_PERSONAL: the CURP changes everywhere the person appears; a CURP already held by
-- another person is a duplicate key (error 2627).
create or replace function usp_updatecambiacurppersonal(p_ccurpvieja varchar, p_ccurpnueva varchar)
returns void language sql as $$
  update tbl_personal set cCurp = p_ccurpnueva, bEnviar = true where cCurp = p_ccurpvieja;
  update tbl_personalbaja set cCurp = p_ccurpnueva, bEnviar = true where cCurp = p_ccurpvieja;
  update tbl_personalingreso set cCurp = p_ccurpnueva, bEnviar = true where cCurp = p_ccurpvieja;
  update tbl_personalsala set cCurp = p_ccurpnueva, bEnviar = true where cCurp = p_ccurpvieja;
  update tbl_personaldatosacademicos set cCurp = p_ccurpnueva, bEnviar = true where cCurp = p_ccurpvieja;
  update tbl_personaldatoscomplementarios set cCurp = p_ccurpnueva, bEnviar = true where cCurp = p_ccurpvieja;
  update tbl_personalexperienciaprof set cCurp = p_ccurpnueva, bEnviar = true where cCurp = p_ccurpvieja;
  update tbl_personalidiomas set cCurp = p_ccurpnueva, bEnviar = true where cCurp = p_ccurpvieja;
  update tbl_indicadorpersonal set cCurp = p_ccurpnueva, bEnviar = true where cCurp = p_ccurpvieja;
  update tbl_personalhuella set cCurp = p_ccurpnueva where cCurp = p_ccurpvieja;
$$;

create or replace function usp_ipereadpersonaldatosgrales(p_ccurp varchar)
returns setof ipe_datosgrales_t language sql stable as $$ select * from ipe_datos_generales(trim(p_ccurp)); $$;

-- SEARCH_PERSONAL_HUELLA_POR_CURP: the active staff whose CURP begins with the one typed (whom a
-- fingerprint can be registered for).
create or replace function usp_ipereadpersonalhuellacurp(p_ccurp varchar)
returns setof ipe_datosgrales_t language sql stable as $$
  select d.* from tbl_personal p cross join lateral ipe_datos_generales(p.cCurp) d
  where coalesce(p.iCveEstatus, 1) = 1 and upper(p.cCurp) like upper(coalesce(trim(p_ccurp), '')) || '%'
  order by p.cApellidoPaterno, p.cApellidoMaterno, p.cNombre;
$$;

-- GET_PERSONAL_CURP: the stored row of one person (24 columns), active or withdrawn.
create or replace function usp_ipereadpersonalcurp(p_ccurp varchar)
returns table (cCurp varchar, cNss varchar, cNombre varchar, cApellidoPaterno varchar, cApellidoMaterno varchar,
               cCveEstadoCivil varchar, cCalle varchar, cNumeroExterior varchar, cNumeroInterior varchar,
               cCodigoPostal varchar, cColonia varchar, iCveEntidadFederativa smallint, iCveMunicipio smallint,
               cTelefono varchar, cTelefonoCelular varchar, cCorreoElectronico varchar, iCveEstadoContrato smallint,
               iCveEstatus smallint, iCveCategoria smallint, cCveNumeroSala varchar, cObservaciones varchar,
               dFechaAlta timestamp, dFechaBaja timestamp, cCveTurno varchar)
language sql stable as $$
  select p.cCurp, p.cNss, p.cNombre, p.cApellidoPaterno, p.cApellidoMaterno, p.cCveEstadoCivil, p.cCalle,
         p.cNumeroExterior, p.cNumeroInterior, p.cCodigoPostal, p.cColonia, p.iCveEntidadFederativa, p.iCveMunicipio,
         p.cTelefono, p.cTelefonoCelular, p.cCorreoElectronico, p.iCveEstadoContrato, p.iCveEstatus, p.iCveCategoria,
         p.cCveNumeroSala, p.cObservaciones, p.dFechaAlta, p.dFechaBaja, p.cCveTurno
  from tbl_personal p where p.cCurp = trim(p_ccurp);
$$;

-- SEARCH_PERSONAL / SEARCH_PERSONAL_BAJA: the active / the withdrawn staff.
create or replace function ipe_lista(p_estatus smallint)
returns table (cCurp varchar, cNombre varchar, cApellidoPaterno varchar, cApellidoMaterno varchar,
               cNombreCompleto varchar, cNss varchar, cObservaciones varchar)
language sql stable as $$
  select p.cCurp, p.cNombre, p.cApellidoPaterno, p.cApellidoMaterno,
         ipe_nombre(p.cNombre, p.cApellidoPaterno, p.cApellidoMaterno), p.cNss, p.cObservaciones
  from tbl_personal p where coalesce(p.iCveEstatus, 1) = p_estatus
  order by p.cApellidoPaterno, p.cApellidoMaterno, p.cNombre;
$$;

create or replace function usp_ipereadpersonalall()
returns table (cCurp varchar, cNombre varchar, cApellidoPaterno varchar, cApellidoMaterno varchar,
               cNombreCompleto varchar, cNss varchar, cObservaciones varchar)
language sql stable as $$ select * from ipe_lista(1::smallint); $$;

create or replace function usp_ipereadpersonalbaja()
returns table (cCurp varchar, cNombre varchar, cApellidoPaterno varchar, cApellidoMaterno varchar,
               cNombreCompleto varchar, cNss varchar, cObservaciones varchar)
language sql stable as $$ select * from ipe_lista(0::smallint); $$;

-- SEARCH_PERSONAL_CURP / SEARCH_PERSONAL_BAJA_CURP: the active / withdrawn staff whose surnames,
-- name and CURP begin with what was typed (an empty filter takes all).
create or replace function ipe_busca(p_estatus smallint, p_paterno varchar, p_materno varchar, p_nombre varchar, p_curp varchar)
returns table (cCurp varchar, cApellidoPaterno varchar, cApellidoMaterno varchar, cNombre varchar,
               cDescCategoria varchar, cDescSala varchar)
language sql stable as $$
  select p.cCurp, p.cApellidoPaterno, p.cApellidoMaterno, p.cNombre, cat.cDescCategoria, ns.Descripcion
  from tbl_personal p
  left join tbl_catcategoria cat on cat.iCveCategoria = p.iCveCategoria
  left join numerossala ns on ns.CveNumeroSala = p.cCveNumeroSala
  where coalesce(p.iCveEstatus, 1) = p_estatus
    and upper(coalesce(p.cApellidoPaterno, '')) like upper(coalesce(trim(p_paterno), '')) || '%'
    and upper(coalesce(p.cApellidoMaterno, '')) like upper(coalesce(trim(p_materno), '')) || '%'
    and upper(coalesce(p.cNombre, '')) like upper(coalesce(trim(p_nombre), '')) || '%'
    and upper(p.cCurp) like upper(coalesce(trim(p_curp), '')) || '%'
  order by p.cApellidoPaterno, p.cApellidoMaterno, p.cNombre;
$$;

create or replace function usp_ipereadpersonalbusca(p_capellidopaterno varchar default null, p_capellidomaterno varchar default null,
                                                    p_cnombre varchar default null, p_ccurp varchar default null)
returns table (cCurp varchar, cApellidoPaterno varchar, cApellidoMaterno varchar, cNombre varchar,
               cDescCategoria varchar, cDescSala varchar)
language sql stable as $$ select * from ipe_busca(1::smallint, p_capellidopaterno, p_capellidomaterno, p_cnombre, p_ccurp); $$;

create or replace function usp_ipereadpersonalbajabusca(p_capellidopaterno varchar default null, p_capellidomaterno varchar default null,
                                                        p_cnombre varchar default null, p_ccurp varchar default null)
returns table (cCurp varchar, cApellidoPaterno varchar, cApellidoMaterno varchar, cNombre varchar,
               cDescCategoria varchar, cDescSala varchar)
language sql stable as $$ select * from ipe_busca(0::smallint, p_capellidopaterno, p_capellidomaterno, p_cnombre, p_ccurp); $$;

-- SEARCH_PERSONAL_BY_CAT: the active staff of a category.
create or replace function usp_searchpersonalcategoria(p_icvecategoria smallint)
returns table (cCurp varchar, cApellidoPaterno varchar, cApellidoMaterno varchar, cNombre varchar, iCveCategoria smallint)
language sql stable as $$
  select p.cCurp, p.cApellidoPaterno, p.cApellidoMaterno, p.cNombre, p.iCveCategoria
  from tbl_personal p where coalesce(p.iCveEstatus, 1) = 1 and p.iCveCategoria = p_icvecategoria
  order by p.cApellidoPaterno, p.cApellidoMaterno, p.cNombre;
$$;

-- SEARCH_PERSONAL_REPORTE_BAJAS: the withdrawals recorded in a month (cMes "MM" or "M", cAnio
-- "yyyy"), with the entry that preceded each.
create or replace function usp_ipereadpersonalrptbajas(p_cmes varchar, p_canio varchar)
returns table (cNombreCompleto varchar, cDescCategoria varchar, cDescSala varchar, cCurp varchar, cNss varchar,
               cDomicilio varchar, dFechaAlta timestamp, dFechaBaja timestamp)
language sql stable as $$
  select ipe_nombre(p.cNombre, p.cApellidoPaterno, p.cApellidoMaterno), cat.cDescCategoria,
         (select ns.Descripcion from tbl_personalsala ps join numerossala ns on ns.CveNumeroSala = ps.cCveNumeroSala
           where ps.cCurp = b.cCurp and ps.dFechaInicio <= b.dFechaBaja order by ps.dFechaInicio desc, ps.iConsecutivo desc limit 1),
         p.cCurp, p.cNss,
         trim(concat_ws(' ', nullif(trim(p.cCalle), ''), nullif(trim(p.cNumeroExterior), ''), nullif(trim(p.cNumeroInterior), ''),
                        nullif(trim(p.cColonia), ''), nullif(trim(p.cCodigoPostal), '')))::varchar,
         coalesce((select max(i.dFechaIngreso) from tbl_personalingreso i where i.cCurp = b.cCurp and i.dFechaIngreso <= b.dFechaBaja),
                  p.dFechaAlta),
         b.dFechaBaja
  from tbl_personalbaja b
  join tbl_personal p on p.cCurp = b.cCurp
  left join tbl_catcategoria cat on cat.iCveCategoria = p.iCveCategoria
  where extract(month from b.dFechaBaja) = nullif(trim(p_cmes), '')::integer
    and extract(year from b.dFechaBaja) = nullif(trim(p_canio), '')::integer
  order by b.dFechaBaja, 1;
$$;

-- ===================== Withdrawal, entries, room assignments =====================
create or replace function usp_ipecreatepersonalbaja(p_ccurp varchar)
returns void language sql as $$
  insert into tbl_personalbaja (iConsecutivo, cCurp, dFechaBaja, bEnviar)
  select coalesce(max(b.iConsecutivo), 0) + 1, p_ccurp, ipe_hoy(), true from tbl_personalbaja b where b.cCurp = p_ccurp;
$$;

-- CREATE_OID: the next entry folio of the month.
create or replace function usp_ipereadpersonaloidfolio(p_cmes varchar, p_canio varchar)
returns integer language sql stable as $$
  select (coalesce(max(i.iFolio), 0) + 1)::integer from tbl_personalingreso i where i.cMes = p_cmes and i.cAnio = p_canio;
$$;

-- INSERT_PERSONAL_INGRESO: an entry (hire or re-hire) today, under the folio CREATE_OID gave.
create or replace function usp_ipecreatepersonalingreso(p_ccurp varchar, p_ifolio integer)
returns void language sql as $$
  insert into tbl_personalingreso (cMes, iFolio, cAnio, cCurp, dFechaIngreso, bEnviar)
  values (to_char(localtimestamp, 'MM'), p_ifolio, to_char(localtimestamp, 'YYYY'), p_ccurp, ipe_hoy(), true);
$$;

-- INSERT_PERSONAL_SALA: a room assignment from a date; it is the person's room from then on.
create or replace function usp_ipecreatepersonalsala(p_ccurp varchar, p_ccvenumerosala varchar, p_dfechainicio timestamp)
returns void language sql as $$
  insert into tbl_personalsala (iConsecutivo, cCurp, cCveNumeroSala, dFechaInicio, dFechaFin, bEnviar)
  select coalesce(max(s.iConsecutivo), 0) + 1, p_ccurp, p_ccvenumerosala, p_dfechainicio, null, true
  from tbl_personalsala s where s.cCurp = p_ccurp;
  update tbl_personal set cCveNumeroSala = p_ccvenumerosala where cCurp = p_ccurp;
$$;

-- UPDATE_PERSONAL_SALA: the open room assignment ends today.
create or replace function usp_ipeupdatepersonalsala(p_ccurp varchar)
returns void language sql as $$
  update tbl_personalsala set dFechaFin = ipe_hoy(), bEnviar = true where cCurp = p_ccurp and dFechaFin is null;
$$;

-- ===================== Academic data =====================
create or replace function usp_ipecreatepersonaldacadem(p_ccurp varchar, p_dperiododesde timestamp, p_dperiodohasta timestamp,
                                                        p_ccarrera varchar, p_cinstitucion varchar, p_icvetipodocumento smallint)
returns void language sql as $$
  insert into tbl_personaldatosacademicos (cCurp, dPeriodoDesde, dPeriodoHasta, cCarrera, cInstitucion, iCveTipoDocumento, iEstatus, bEnviar)
  values (p_ccurp, p_dperiododesde, p_dperiodohasta, p_ccarrera, p_cinstitucion, p_icvetipodocumento, 1, true);
$$;

create or replace function usp_ipeupdatepersonaldacadem(p_icvedatoacademico integer, p_ccurp varchar, p_dperiododesde timestamp,
                                                        p_dperiodohasta timestamp, p_ccarrera varchar, p_cinstitucion varchar,
                                                        p_icvetipodocumento smallint)
returns void language sql as $$
  update tbl_personaldatosacademicos set dPeriodoDesde = p_dperiododesde, dPeriodoHasta = p_dperiodohasta, cCarrera = p_ccarrera,
    cInstitucion = p_cinstitucion, iCveTipoDocumento = p_icvetipodocumento, bEnviar = true
  where iCveDatoAcademico = p_icvedatoacademico and cCurp = p_ccurp;
$$;

create or replace function usp_ipedeletepersonaldacadem(p_icvedatoacademico integer, p_ccurp varchar)
returns void language sql as $$
  update tbl_personaldatosacademicos set iEstatus = 0, bEnviar = true where iCveDatoAcademico = p_icvedatoacademico and cCurp = p_ccurp;
$$;

create or replace function usp_ipereadpersonaldacadem(p_icvedatoacademico smallint, p_ccurp varchar)
returns table (iCveDatoAcademico integer, cCurp varchar, dPeriodoDesde timestamp, dPeriodoHasta timestamp, cCarrera varchar,
               cInstitucion varchar, iCveTipoDocumento smallint, iEstatus smallint)
language sql stable as $$
  select a.iCveDatoAcademico, a.cCurp, a.dPeriodoDesde, a.dPeriodoHasta, a.cCarrera, a.cInstitucion, a.iCveTipoDocumento, a.iEstatus
  from tbl_personaldatosacademicos a where a.iCveDatoAcademico = p_icvedatoacademico and a.cCurp = p_ccurp and a.iEstatus = 1;
$$;

create or replace function usp_ipereadpersonaldacademall(p_ccurp varchar)
returns table (iCveDatoAcademico integer, cCurp varchar, dPeriodoDesde timestamp, dPeriodoHasta timestamp, cCarrera varchar,
               cInstitucion varchar, iCveTipoDocumento smallint, cDescDocumento varchar, iEstatus smallint)
language sql stable as $$
  select a.iCveDatoAcademico, a.cCurp, a.dPeriodoDesde, a.dPeriodoHasta, a.cCarrera, a.cInstitucion, a.iCveTipoDocumento,
         d.cDescripcion, a.iEstatus
  from tbl_personaldatosacademicos a left join tbl_cattipodocumentocv d on d.iCveTipoDocumento = a.iCveTipoDocumento
  where a.cCurp = p_ccurp and a.iEstatus = 1 order by a.dPeriodoDesde, a.iCveDatoAcademico;
$$;

-- ===================== Complementary data (courses) =====================
create or replace function usp_ipecreatepersonaldcomplem(p_ccurp varchar, p_dperiododesde timestamp, p_dperiodohasta timestamp,
                                                         p_ccurso varchar, p_clugar varchar, p_ihoras smallint, p_icvetipodocumento smallint)
returns void language sql as $$
  insert into tbl_personaldatoscomplementarios (cCurp, dPeriodoDesde, dPeriodoHasta, cCurso, cLugar, iHoras, iCveTipoDocumento, iEstatus, bEnviar)
  values (p_ccurp, p_dperiododesde, p_dperiodohasta, p_ccurso, p_clugar, p_ihoras, p_icvetipodocumento, 1, true);
$$;

create or replace function usp_ipeupdatepersonaldcomplem(p_icvedatocomplementario integer, p_ccurp varchar, p_dperiododesde timestamp,
                                                         p_dperiodohasta timestamp, p_ccurso varchar, p_clugar varchar,
                                                         p_ihoras smallint, p_icvetipodocumento smallint)
returns void language sql as $$
  update tbl_personaldatoscomplementarios set dPeriodoDesde = p_dperiododesde, dPeriodoHasta = p_dperiodohasta, cCurso = p_ccurso,
    cLugar = p_clugar, iHoras = p_ihoras, iCveTipoDocumento = p_icvetipodocumento, bEnviar = true
  where iCveDatoComplementario = p_icvedatocomplementario and cCurp = p_ccurp;
$$;

create or replace function usp_ipedeletepersonaldcomplem(p_icvedatocomplementario integer, p_ccurp varchar)
returns void language sql as $$
  update tbl_personaldatoscomplementarios set iEstatus = 0, bEnviar = true
  where iCveDatoComplementario = p_icvedatocomplementario and cCurp = p_ccurp;
$$;

create or replace function usp_ipereadpersonaldcomplem(p_icvedatocomplementario smallint, p_ccurp varchar)
returns table (iCveDatoComplementario integer, cCurp varchar, dPeriodoDesde timestamp, dPeriodoHasta timestamp, cCurso varchar,
               cLugar varchar, iHoras smallint, iCveTipoDocumento smallint, iEstatus smallint)
language sql stable as $$
  select c.iCveDatoComplementario, c.cCurp, c.dPeriodoDesde, c.dPeriodoHasta, c.cCurso, c.cLugar, c.iHoras, c.iCveTipoDocumento, c.iEstatus
  from tbl_personaldatoscomplementarios c
  where c.iCveDatoComplementario = p_icvedatocomplementario and c.cCurp = p_ccurp and c.iEstatus = 1;
$$;

create or replace function usp_ipereadpersonaldcomplemall(p_ccurp varchar)
returns table (iCveDatoComplementario integer, cCurp varchar, dPeriodoDesde timestamp, dPeriodoHasta timestamp, cCurso varchar,
               cLugar varchar, iHoras smallint, iCveTipoDocumento smallint, cDescDocumento varchar, iEstatus smallint)
language sql stable as $$
  select c.iCveDatoComplementario, c.cCurp, c.dPeriodoDesde, c.dPeriodoHasta, c.cCurso, c.cLugar, c.iHoras, c.iCveTipoDocumento,
         d.cDescripcion, c.iEstatus
  from tbl_personaldatoscomplementarios c left join tbl_cattipodocumentocv d on d.iCveTipoDocumento = c.iCveTipoDocumento
  where c.cCurp = p_ccurp and c.iEstatus = 1 order by c.dPeriodoDesde, c.iCveDatoComplementario;
$$;

-- ===================== Professional experience =====================
create or replace function usp_ipecreatepersonalexpprof(p_ccurp varchar, p_dperiododesde timestamp, p_dperiodohasta timestamp,
                                                        p_ccompania varchar, p_cpuesto varchar, p_cfunciones varchar,
                                                        p_creferencia varchar, p_ctelefono varchar)
returns void language sql as $$
  insert into tbl_personalexperienciaprof (cCurp, dPeriodoDesde, dPeriodoHasta, cCompania, cPuesto, cFunciones, cReferencia, cTelefono, iEstatus, bEnviar)
  values (p_ccurp, p_dperiododesde, p_dperiodohasta, p_ccompania, p_cpuesto, p_cfunciones, p_creferencia, p_ctelefono, 1, true);
$$;

create or replace function usp_ipeupdatepersonalexpprof(p_icveexperienciaprofesional integer, p_ccurp varchar, p_dperiododesde timestamp,
                                                        p_dperiodohasta timestamp, p_ccompania varchar, p_cpuesto varchar,
                                                        p_cfunciones varchar, p_creferencia varchar, p_ctelefono varchar,
                                                        p_iestatus smallint default null)
returns void language sql as $$
  update tbl_personalexperienciaprof set dPeriodoDesde = p_dperiododesde, dPeriodoHasta = p_dperiodohasta, cCompania = p_ccompania,
    cPuesto = p_cpuesto, cFunciones = p_cfunciones, cReferencia = p_creferencia, cTelefono = p_ctelefono,
    iEstatus = coalesce(p_iestatus, iEstatus), bEnviar = true
  where iCveExperienciaProfesional = p_icveexperienciaprofesional and cCurp = p_ccurp;
$$;

create or replace function usp_ipedeletepersonalexpprof(p_icveexperienciaprofesional integer, p_ccurp varchar)
returns void language sql as $$
  update tbl_personalexperienciaprof set iEstatus = 0, bEnviar = true
  where iCveExperienciaProfesional = p_icveexperienciaprofesional and cCurp = p_ccurp;
$$;

create or replace function ipe_expprof(p_icve integer, p_ccurp varchar)
returns table (iCveExperienciaProfesional integer, cCurp varchar, dPeriodoDesde timestamp, dPeriodoHasta timestamp, cCompania varchar,
               cPuesto varchar, cFunciones varchar, cReferencia varchar, cTelefono varchar, iEstatus smallint)
language sql stable as $$
  select e.iCveExperienciaProfesional, e.cCurp, e.dPeriodoDesde, e.dPeriodoHasta, e.cCompania, e.cPuesto, e.cFunciones,
         e.cReferencia, e.cTelefono, e.iEstatus
  from tbl_personalexperienciaprof e
  where e.cCurp = p_ccurp and e.iEstatus = 1 and (p_icve is null or e.iCveExperienciaProfesional = p_icve)
  order by e.dPeriodoDesde, e.iCveExperienciaProfesional;
$$;

create or replace function usp_ipereadpersonalexpprof(p_icveexperienciaprofesional smallint, p_ccurp varchar)
returns table (iCveExperienciaProfesional integer, cCurp varchar, dPeriodoDesde timestamp, dPeriodoHasta timestamp, cCompania varchar,
               cPuesto varchar, cFunciones varchar, cReferencia varchar, cTelefono varchar, iEstatus smallint)
language sql stable as $$ select * from ipe_expprof(coalesce(p_icveexperienciaprofesional, -1)::integer, p_ccurp); $$;

create or replace function usp_ipereadpersonalexpprofall(p_ccurp varchar)
returns table (iCveExperienciaProfesional integer, cCurp varchar, dPeriodoDesde timestamp, dPeriodoHasta timestamp, cCompania varchar,
               cPuesto varchar, cFunciones varchar, cReferencia varchar, cTelefono varchar, iEstatus smallint)
language sql stable as $$ select * from ipe_expprof(null, p_ccurp); $$;

-- ===================== Languages =====================
create or replace function usp_ipecreatepersonalidiomas(p_ccurp varchar, p_icveidioma smallint, p_ccentroestudios varchar,
                                                        p_iporchablado smallint, p_iporcescrito smallint,
                                                        p_iporccomprension smallint, p_iporclectura smallint)
returns void language sql as $$
  insert into tbl_personalidiomas (cCurp, iCveIdioma, cCentroEstudios, iPorcHablado, iPorcEscrito, iPorcComprension, iPorcLectura, iEstatus, bEnviar)
  values (p_ccurp, p_icveidioma, p_ccentroestudios, p_iporchablado, p_iporcescrito, p_iporccomprension, p_iporclectura, 1, true);
$$;

create or replace function usp_ipeupdatepersonalidiomas(p_icvepersonalidiomas integer, p_ccurp varchar, p_icveidioma smallint,
                                                        p_ccentroestudios varchar, p_iporchablado smallint, p_iporcescrito smallint,
                                                        p_iporccomprension smallint, p_iporclectura smallint)
returns void language sql as $$
  update tbl_personalidiomas set iCveIdioma = p_icveidioma, cCentroEstudios = p_ccentroestudios, iPorcHablado = p_iporchablado,
    iPorcEscrito = p_iporcescrito, iPorcComprension = p_iporccomprension, iPorcLectura = p_iporclectura, bEnviar = true
  where iCvePersonalIdiomas = p_icvepersonalidiomas and cCurp = p_ccurp;
$$;

create or replace function usp_ipedeletepersonalidiomas(p_icvepersonalidiomas integer, p_ccurp varchar)
returns void language sql as $$
  update tbl_personalidiomas set iEstatus = 0, bEnviar = true where iCvePersonalIdiomas = p_icvepersonalidiomas and cCurp = p_ccurp;
$$;

create or replace function ipe_idiomas(p_icve integer, p_ccurp varchar)
returns table (iCvePersonalIdiomas smallint, cCurp varchar, iCveIdioma smallint, cDescIdioma varchar, cCentroEstudios varchar,
               iPorcHablado smallint, iPorcEscrito smallint, iPorcComprension smallint, iPorcLectura smallint, iEstatus smallint)
language sql stable as $$
  select i.iCvePersonalIdiomas::smallint, i.cCurp, i.iCveIdioma, c.cDescripcion, i.cCentroEstudios, i.iPorcHablado, i.iPorcEscrito,
         i.iPorcComprension, i.iPorcLectura, i.iEstatus
  from tbl_personalidiomas i left join tbl_catidioma c on c.iCveIdioma = i.iCveIdioma
  where i.cCurp = p_ccurp and i.iEstatus = 1 and (p_icve is null or i.iCvePersonalIdiomas = p_icve)
  order by i.iCvePersonalIdiomas;
$$;

create or replace function usp_ipereadpersonalidiomas(p_icvepersonalidiomas smallint, p_ccurp varchar)
returns table (iCvePersonalIdiomas smallint, cCurp varchar, iCveIdioma smallint, cDescIdioma varchar, cCentroEstudios varchar,
               iPorcHablado smallint, iPorcEscrito smallint, iPorcComprension smallint, iPorcLectura smallint, iEstatus smallint)
language sql stable as $$ select * from ipe_idiomas(coalesce(p_icvepersonalidiomas, -1)::integer, p_ccurp); $$;

create or replace function usp_ipereadpersonalidiomasall(p_ccurp varchar)
returns table (iCvePersonalIdiomas smallint, cCurp varchar, iCveIdioma smallint, cDescIdioma varchar, cCentroEstudios varchar,
               iPorcHablado smallint, iPorcEscrito smallint, iPorcComprension smallint, iPorcLectura smallint, iEstatus smallint)
language sql stable as $$ select * from ipe_idiomas(null, p_ccurp); $$;

-- ===================== Fingerprints =====================
create or replace function ipe_huellas(p_ccurp varchar, p_imano integer, p_idedo integer)
returns table (cCurp varchar, iHuella bytea, dFechaRegistro timestamp, iMano smallint, iDedo smallint,
               cDescMano varchar, cDescDedo varchar, iEstatus smallint)
language sql stable as $$
  select h.cCurp, h.iHuella, h.dFechaRegistro, h.iMano::smallint, h.iDedo::smallint, m.Descripcion, d.Descripcion,
         (case when h.bEstatus then 1 else 0 end)::smallint
  from tbl_personalhuella h
  left join mano m on m.CveMano = h.iMano
  left join dedo d on d.CveDedo = h.iDedo
  where (p_ccurp is null or h.cCurp = p_ccurp) and (p_imano is null or h.iMano = p_imano) and (p_idedo is null or h.iDedo = p_idedo)
  order by h.cCurp, h.iMano, h.iDedo;
$$;

create or replace function usp_ipereadpersonalhuella(p_ccurp varchar, p_imano integer, p_idedo integer)
returns table (cCurp varchar, iHuella bytea, dFechaRegistro timestamp, iMano smallint, iDedo smallint,
               cDescMano varchar, cDescDedo varchar, iEstatus smallint)
language sql stable as $$ select * from ipe_huellas(coalesce(p_ccurp, ''), coalesce(p_imano, -1), coalesce(p_idedo, -1)); $$;

create or replace function usp_ipereadpersonalhuellaall(p_ccurp varchar)
returns table (cCurp varchar, iHuella bytea, dFechaRegistro timestamp, iMano smallint, iDedo smallint,
               cDescMano varchar, cDescDedo varchar, iEstatus smallint)
language sql stable as $$ select * from ipe_huellas(coalesce(p_ccurp, ''), null, null); $$;

-- SEARCH_PERSONAL_HUELLA_ALL_DB: the fingerprints of the active staff (what a scan is matched against).
create or replace function usp_ipereadpersonalhuellaalldb()
returns table (cCurp varchar, iHuella bytea, dFechaRegistro timestamp, iMano smallint, iDedo smallint,
               cDescMano varchar, cDescDedo varchar, iEstatus smallint)
language sql stable as $$
  select h.* from ipe_huellas(null, null, null) h
  join tbl_personal p on p.cCurp = h.cCurp where coalesce(p.iCveEstatus, 1) = 1;
$$;

create or replace function usp_ipecreatepersonalhuella(p_ccurp varchar, p_ihuella bytea, p_dfecharegistro timestamp,
                                                       p_imano integer, p_idedo integer, p_bestatus boolean)
returns void language sql as $$
  insert into tbl_personalhuella (cCurp, iMano, iDedo, iHuella, dFechaRegistro, bEstatus)
  values (p_ccurp, p_imano, p_idedo, p_ihuella, p_dfecharegistro, p_bestatus);
$$;

create or replace function usp_ipeupdatepersonalhuella(p_ccurp varchar, p_ihuella bytea, p_dfecharegistro timestamp,
                                                       p_imano integer, p_idedo integer, p_bestatus boolean)
returns void language sql as $$
  update tbl_personalhuella set iHuella = p_ihuella, dFechaRegistro = p_dfecharegistro, bEstatus = p_bestatus
  where cCurp = p_ccurp and iMano = p_imano and iDedo = p_idedo;
$$;

create or replace function usp_ipedeletepersonalhuella(p_ccurp varchar, p_imano integer, p_idedo integer)
returns void language sql as $$
  delete from tbl_personalhuella where cCurp = p_ccurp and iMano = p_imano and iDedo = p_idedo;
$$;

-- ===================== Attendance =====================
-- INSERT_INDICADOR_PERSONAL (fingerprint) / INSERT_INDICADOR_BLOQUE (captured in block): the next
-- mark of the person on that day.
create or replace function ipe_marca(p_ccurp varchar, p_dfecha timestamp, p_chora varchar, p_manual boolean)
returns void language sql as $$
  insert into tbl_indicadorpersonal (iConsecutivo, cCurp, dFecha, cHora, bEsManual, bEnviar)
  select coalesce(max(i.iConsecutivo), 0) + 1, p_ccurp, p_dfecha::date::timestamp, p_chora, p_manual, true
  from tbl_indicadorpersonal i where i.cCurp = p_ccurp and i.dFecha = p_dfecha::date::timestamp;
$$;

create or replace function usp_ipecreateindicadorper(p_ccurp varchar, p_dfecha timestamp, p_chora varchar)
returns void language sql as $$ select ipe_marca(p_ccurp, p_dfecha, p_chora, false); $$;

create or replace function usp_ipecreateindperbloque(p_ccurp varchar, p_dfecha timestamp, p_chora varchar)
returns void language sql as $$ select ipe_marca(p_ccurp, p_dfecha, p_chora, true); $$;

-- COUNT_INDICADOR_PERSONAL: the marks of a person on a day.
create or replace function usp_ipereadindicadorpercount(p_ccurp varchar, p_dfecha timestamp)
returns bigint language sql stable as $$
  select count(*) from tbl_indicadorpersonal i where i.cCurp = p_ccurp and i.dFecha = p_dfecha::date::timestamp;
$$;

-- GET_TOTAL_ENTRADAS_SALIDAS: all the marks of a day.
create or replace function usp_ipereadindicadortotales(p_dfecha timestamp)
returns bigint language sql stable as $$
  select count(*) from tbl_indicadorpersonal i where i.dFecha = p_dfecha::date::timestamp;
$$;

-- GET_HORA_BY_CURP: the hour of the person's last mark of the day (null when none).
create or replace function usp_ipereadindicadorhoracurp(p_ccurp varchar, p_dfecha timestamp)
returns varchar language sql stable as $$
  select i.cHora from tbl_indicadorpersonal i where i.cCurp = p_ccurp and i.dFecha = p_dfecha::date::timestamp
  order by i.iConsecutivo desc limit 1;
$$;

-- SEARCH_INDICADORES_BLOQUE: the active staff of a room and shift (empty: any) on a day, with
-- their entry and exit marks (consecutive 0 when missing).
create or replace function usp_ipereadindpersonalbloque(p_dfecha timestamp, p_cvenumerosala varchar default null, p_cveturno varchar default null)
returns table (cNombreCompleto varchar, cCurp varchar, cHoraEntrada varchar, iSecEntrada integer, cHoraSalida varchar, iSecSalida integer)
language sql stable as $$
  select ipe_nombre(p.cNombre, p.cApellidoPaterno, p.cApellidoMaterno), p.cCurp,
         e.cHora, coalesce(e.iConsecutivo, 0), s.cHora, coalesce(s.iConsecutivo, 0)
  from tbl_personal p
  left join tbl_indicadorpersonal e on e.cCurp = p.cCurp and e.dFecha = p_dfecha::date::timestamp and e.iConsecutivo = 1
  left join tbl_indicadorpersonal s on s.cCurp = p.cCurp and s.dFecha = p_dfecha::date::timestamp and s.iConsecutivo = 2
  where coalesce(p.iCveEstatus, 1) = 1
    and (coalesce(trim(p_cvenumerosala), '') = '' or p.cCveNumeroSala = trim(p_cvenumerosala))
    and (coalesce(trim(p_cveturno), '') = '' or p.cCveTurno = trim(p_cveturno))
  order by p.cApellidoPaterno, p.cApellidoMaterno, p.cNombre;
$$;

-- The staff days of a month (yyyyMM): each person employed in the month and each day of it, with
-- 'A' (attended: a mark that day, also on a non-working day), 'F' (absent: a working day on which
-- the person was employed, not in the future, with no mark) or '0' (none of these).
create or replace function ipe_dias_mes(p_aniomes varchar)
returns table (cCurp varchar, dDia timestamp, cTipoAsistencia varchar)
language sql stable as $$
  with dias as (
    select d::date as dia
    from generate_series(to_date(p_aniomes || '01', 'YYYYMMDD'),
                         (to_date(p_aniomes || '01', 'YYYYMMDD') + interval '1 month' - interval '1 day')::date,
                         interval '1 day') d)
  select p.cCurp, dias.dia::timestamp,
         (case when exists (select 1 from tbl_indicadorpersonal i where i.cCurp = p.cCurp and i.dFecha = dias.dia::timestamp) then 'A'
               when not dnl_dia_laborable(dias.dia)
                 or dias.dia > current_date
                 or dias.dia < coalesce((select min(g.dFechaIngreso) from tbl_personalingreso g where g.cCurp = p.cCurp), p.dFechaAlta)::date
                 or (p.dFechaBaja is not null and dias.dia > p.dFechaBaja::date) then '0'
               else 'F' end)::varchar
  from tbl_personal p cross join dias
  where coalesce(p.dFechaAlta, '-infinity') < to_date(p_aniomes || '01', 'YYYYMMDD') + interval '1 month'
    and (p.dFechaBaja is null or p.dFechaBaja >= to_date(p_aniomes || '01', 'YYYYMMDD'));
$$;

-- SEARCH_PERSONAL_REPORTE_INDPER: the attendance of the month by shift, category and room (one room
-- or all), as the codes frmReportesPersonal reads: '1' attended, '2' absent, '0' none.
create or replace function usp_ipereadpersrptasistencias(p_caniomes varchar, p_ccvenumerosala varchar default null)
returns table (cCveTurno varchar, cDescTurno varchar, iCveCategoria smallint, cDescCategoria varchar, cCveNumeroSala varchar,
               cDescSala varchar, cCurp varchar, cNombreCompleto varchar, dDia timestamp, cTipoAsistencia varchar)
language sql stable as $$
  select p.cCveTurno, t.Descripcion, p.iCveCategoria, cat.cDescCategoria, p.cCveNumeroSala, ns.Descripcion, p.cCurp,
         ipe_nombre(p.cNombre, p.cApellidoPaterno, p.cApellidoMaterno), d.dDia,
         (case d.cTipoAsistencia when 'A' then '1' when 'F' then '2' else '0' end)::varchar
  from ipe_dias_mes(trim(p_caniomes)) d
  join tbl_personal p on p.cCurp = d.cCurp
  left join turno t on t.CveTurno = p.cCveTurno
  left join tbl_catcategoria cat on cat.iCveCategoria = p.iCveCategoria
  left join numerossala ns on ns.CveNumeroSala = p.cCveNumeroSala
  where coalesce(trim(p_ccvenumerosala), '') = '' or p.cCveNumeroSala = trim(p_ccvenumerosala)
  order by p.cCveTurno, p.iCveCategoria, p.cCveNumeroSala, 8, d.dDia;
$$;

-- SEARCH_PERSONAL_ENVIO_INDPER: the month's attendance as it is sent to central: per person and
-- day, the person's data and the entry and exit marks.
create or replace function usp_ipereadpersrptenvioasistencias(p_cmesinfo varchar)
returns table (iCveCategoria smallint, cCveNumeroSala varchar, cNombreCompleto varchar, dDia timestamp, cTipoAsistencia varchar,
               cCveTurno varchar, cCurp varchar, cNss varchar, cNombre varchar, cApellidoPaterno varchar, cApellidoMaterno varchar,
               cCveEstadoCivil varchar, cCalle varchar, cNumeroExterior varchar, cNumeroInterior varchar, cCodigoPostal varchar,
               cColonia varchar, iCveEntidadFederativa smallint, iCveMunicipio smallint, cTelefono varchar, cTelefonoCelular varchar,
               cCorreoElectronico varchar, iCveEstadoContrato smallint, iCveEstatus smallint, cCveNumeroSalaDia varchar,
               cObservaciones varchar, iConsecutivoEntrada integer, cHoraEntrada varchar, iConsecutivoSalida integer, cHoraSalida varchar)
language sql stable as $$
  select p.iCveCategoria, p.cCveNumeroSala, ipe_nombre(p.cNombre, p.cApellidoPaterno, p.cApellidoMaterno), d.dDia, d.cTipoAsistencia,
         p.cCveTurno, p.cCurp, p.cNss, p.cNombre, p.cApellidoPaterno, p.cApellidoMaterno, p.cCveEstadoCivil, p.cCalle,
         p.cNumeroExterior, p.cNumeroInterior, p.cCodigoPostal, p.cColonia, p.iCveEntidadFederativa, p.iCveMunicipio,
         p.cTelefono, p.cTelefonoCelular, p.cCorreoElectronico, p.iCveEstadoContrato, p.iCveEstatus,
         (select ps.cCveNumeroSala from tbl_personalsala ps where ps.cCurp = p.cCurp and ps.dFechaInicio <= d.dDia
            and (ps.dFechaFin is null or ps.dFechaFin >= d.dDia) order by ps.dFechaInicio desc, ps.iConsecutivo desc limit 1),
         p.cObservaciones, e.iConsecutivo, e.cHora, s.iConsecutivo, s.cHora
  from ipe_dias_mes(trim(p_cmesinfo)) d
  join tbl_personal p on p.cCurp = d.cCurp
  left join tbl_indicadorpersonal e on e.cCurp = p.cCurp and e.dFecha = d.dDia and e.iConsecutivo = 1
  left join tbl_indicadorpersonal s on s.cCurp = p.cCurp and s.dFecha = d.dDia and s.iConsecutivo = 2
  where d.cTipoAsistencia <> '0'
  order by p.cCurp, d.dDia;
$$;

-- COUNT_INDICADOR_PERSONAL_CONTRATADO: the days of the month (yyyyMM; null: this month) on which
-- staff of the room (null: any) attended.
create or replace function usp_ipereadpersasistenciacount(p_caniomes varchar default null, p_ccvenumerosala varchar default null)
returns bigint language sql stable as $$
  select count(distinct i.dFecha) from tbl_indicadorpersonal i join tbl_personal p on p.cCurp = i.cCurp
  where to_char(i.dFecha, 'YYYYMM') = coalesce(nullif(trim(p_caniomes), ''), to_char(localtimestamp, 'YYYYMM'))
    and (coalesce(trim(p_ccvenumerosala), '') = '' or p.cCveNumeroSala = trim(p_ccvenumerosala));
$$;

-- SEARCH_PERSONAL_RPT_INDPERCONT: per room of the shift and staff category of its plan, the
-- theoretical staff (tbl_plantillateorica, for the room's capacity) against the active staff
-- assigned, the places not covered, this month's attendances and absences (working days up to
-- today), the indicator (attendances over attendances plus absences, a fraction) and the month's
-- entries and withdrawals.
create or replace function usp_ipereadpersrptindcontratad(p_ccveturno varchar default null)
returns table (cCveNumeroSala varchar, cDescSala varchar, iCveCategoria smallint, cDescCategoria varchar, iCapacidad integer,
               iNinosInscritos integer, iPlantillaTeorica integer, iPlantillaContratada integer, iPlazasNoCubiertas integer,
               iTotalAsistencias integer, iTotalFaltas integer, nIndicador numeric, iTotalAltas integer, iTotalBajas integer)
language sql stable as $$
  with r as (
    select st.CveNumeroSala, st.Descripcion, st.Capacidad, st.CveTurno, pt.iCveCategoria, c.cDescCategoria,
           sala_inscritos_turno(st.CveNumeroSala, st.CveTurno) as inscritos, pt.iNinosPorPersona
    from sala_turnos() st
    join tbl_plantillateorica pt on pt.cCveTipoSala = st.CveTipoSala
    left join tbl_catcategoria c on c.iCveCategoria = pt.iCveCategoria
    where coalesce(trim(p_ccveturno), '') = '' or st.CveTurno = trim(p_ccveturno)),
  d as (
    select r.*, sala_plantilla_teorica(r.Capacidad, r.iNinosPorPersona) as teorica,
      (select count(*) from tbl_personal p where coalesce(p.iCveEstatus, 1) = 1 and p.cCveNumeroSala = r.CveNumeroSala
         and p.iCveCategoria = r.iCveCategoria and (p.cCveTurno is null or p.cCveTurno = r.CveTurno))::integer as contratada,
      (select count(*) from ipe_dias_mes(to_char(localtimestamp, 'YYYYMM')) m join tbl_personal p on p.cCurp = m.cCurp
        where m.cTipoAsistencia = 'A' and p.cCveNumeroSala = r.CveNumeroSala and p.iCveCategoria = r.iCveCategoria
          and (p.cCveTurno is null or p.cCveTurno = r.CveTurno))::integer as asistencias,
      (select count(*) from ipe_dias_mes(to_char(localtimestamp, 'YYYYMM')) m join tbl_personal p on p.cCurp = m.cCurp
        where m.cTipoAsistencia = 'F' and p.cCveNumeroSala = r.CveNumeroSala and p.iCveCategoria = r.iCveCategoria
          and (p.cCveTurno is null or p.cCveTurno = r.CveTurno))::integer as faltas,
      (select count(*) from tbl_personalingreso g join tbl_personal p on p.cCurp = g.cCurp
        where g.cAnio = to_char(localtimestamp, 'YYYY') and g.cMes = to_char(localtimestamp, 'MM')
          and p.cCveNumeroSala = r.CveNumeroSala and p.iCveCategoria = r.iCveCategoria
          and (p.cCveTurno is null or p.cCveTurno = r.CveTurno))::integer as altas,
      (select count(*) from tbl_personalbaja b join tbl_personal p on p.cCurp = b.cCurp
        where to_char(b.dFechaBaja, 'YYYYMM') = to_char(localtimestamp, 'YYYYMM') and p.iCveCategoria = r.iCveCategoria
          and (p.cCveTurno is null or p.cCveTurno = r.CveTurno)
          and exists (select 1 from tbl_personalsala ps where ps.cCurp = b.cCurp and ps.cCveNumeroSala = r.CveNumeroSala
                        and ps.dFechaFin = b.dFechaBaja))::integer as bajas
    from r)
  select d.CveNumeroSala, d.Descripcion, d.iCveCategoria, d.cDescCategoria, d.Capacidad, d.inscritos, d.teorica, d.contratada,
         greatest(d.teorica - d.contratada, 0), d.asistencias, d.faltas,
         case when d.asistencias + d.faltas > 0 then round(d.asistencias::numeric / (d.asistencias + d.faltas), 4) else 0 end,
         d.altas, d.bajas
  from d order by d.CveNumeroSala, d.iCveCategoria;
$$;

-- ===================== Sync with central =====================
create or replace function usp_readsyncpersonal()
returns table (cCurp varchar, cNss varchar, cNombre varchar, cApellidoPaterno varchar, cApellidoMaterno varchar,
               cCveEstadoCivil varchar, cCalle varchar, cNumeroExterior varchar, cNumeroInterior varchar, cCodigoPostal varchar,
               cColonia varchar, iCveEntidadFederativa smallint, iCveMunicipio smallint, cTelefono varchar, cTelefonoCelular varchar,
               cCorreoElectronico varchar, iCveEstadoContrato smallint, iCveEstatus smallint, iCveCategoria smallint,
               cCveNumeroSala varchar, cObservaciones varchar, cCveTurno varchar, bEnviar boolean)
language sql stable as $$
  select p.cCurp, p.cNss, p.cNombre, p.cApellidoPaterno, p.cApellidoMaterno, p.cCveEstadoCivil, p.cCalle, p.cNumeroExterior,
         p.cNumeroInterior, p.cCodigoPostal, p.cColonia, p.iCveEntidadFederativa, p.iCveMunicipio, p.cTelefono,
         p.cTelefonoCelular, p.cCorreoElectronico, p.iCveEstadoContrato, p.iCveEstatus, p.iCveCategoria, p.cCveNumeroSala,
         p.cObservaciones, p.cCveTurno, p.bEnviar
  from tbl_personal p where p.bEnviar;
$$;

create or replace function usp_updatesyncpersonal(pccurp varchar)
returns void language sql as $$ update tbl_personal set bEnviar = false where cCurp = pccurp; $$;

create or replace function usp_readsyncpersonalbaja()
returns table (iConsecutivo integer, cCurp varchar, dFechaBaja timestamp, bEnviar boolean) language sql stable as $$
  select b.iConsecutivo, b.cCurp, b.dFechaBaja, b.bEnviar from tbl_personalbaja b where b.bEnviar;
$$;

create or replace function usp_updatesyncpersonalbaja(piconsecutivo integer, pccurp varchar, pdfechabaja timestamp default null)
returns void language sql as $$
  update tbl_personalbaja set bEnviar = false where iConsecutivo = piconsecutivo and cCurp = pccurp;
$$;

create or replace function usp_readsyncpersonalingreso()
returns table (cMes varchar, iFolio smallint, cAnio varchar, cCurp varchar, dFechaIngreso timestamp, bEnviar boolean)
language sql stable as $$
  select i.cMes, i.iFolio, i.cAnio, i.cCurp, i.dFechaIngreso, i.bEnviar from tbl_personalingreso i where i.bEnviar;
$$;

create or replace function usp_updatesyncpersonalingreso(pcmes varchar, pifolio smallint, pcanio varchar)
returns void language sql as $$
  update tbl_personalingreso set bEnviar = false where cMes = pcmes and iFolio = pifolio and cAnio = pcanio;
$$;

create or replace function usp_readsyncpersonalsala()
returns table (iConsecutivo integer, cCurp varchar, cCveNumeroSala varchar, dFechaInicio timestamp, dFechaFin timestamp, bEnviar boolean)
language sql stable as $$
  select s.iConsecutivo, s.cCurp, s.cCveNumeroSala, s.dFechaInicio, s.dFechaFin, s.bEnviar from tbl_personalsala s where s.bEnviar;
$$;

create or replace function usp_updatesyncpersonalsala(piconsecutivo integer, pccurp varchar, pdfechainicio timestamp default null)
returns void language sql as $$
  update tbl_personalsala set bEnviar = false where iConsecutivo = piconsecutivo and cCurp = pccurp;
$$;

create or replace function usp_readsyncpersonaldatosacademicos()
returns table (iCveDatoAcademico integer, cCurp varchar, dPeriodoDesde timestamp, dPeriodoHasta timestamp, cCarrera varchar,
               cInstitucion varchar, iCveTipoDocumento smallint, iEstatus smallint)
language sql stable as $$
  select a.iCveDatoAcademico, a.cCurp, a.dPeriodoDesde, a.dPeriodoHasta, a.cCarrera, a.cInstitucion, a.iCveTipoDocumento, a.iEstatus
  from tbl_personaldatosacademicos a where a.bEnviar;
$$;

create or replace function usp_readsyncpersonaldatoscomplementa()
returns table (iCveDatoComplementario integer, cCurp varchar, dPeriodoDesde timestamp, dPeriodoHasta timestamp, cCurso varchar,
               cLugar varchar, iHoras smallint, iCveTipoDocumento smallint, iEstatus smallint)
language sql stable as $$
  select c.iCveDatoComplementario, c.cCurp, c.dPeriodoDesde, c.dPeriodoHasta, c.cCurso, c.cLugar, c.iHoras, c.iCveTipoDocumento, c.iEstatus
  from tbl_personaldatoscomplementarios c where c.bEnviar;
$$;

create or replace function usp_readsyncpersonalexperienciaprof()
returns table (iCveExperienciaProfesional integer, cCurp varchar, dPeriodoDesde timestamp, dPeriodoHasta timestamp, cCompania varchar,
               cPuesto varchar, cFunciones varchar, cReferencia varchar, cTelefono varchar, iEstatus smallint)
language sql stable as $$
  select e.iCveExperienciaProfesional, e.cCurp, e.dPeriodoDesde, e.dPeriodoHasta, e.cCompania, e.cPuesto, e.cFunciones,
         e.cReferencia, e.cTelefono, e.iEstatus
  from tbl_personalexperienciaprof e where e.bEnviar;
$$;

-- ObtenerPersonalIdiomasSync reads eight columns (no spoken level).
create or replace function usp_readsyncpersonalidiomas()
returns table (iCvePersonalIdiomas integer, cCurp varchar, iCveIdioma smallint, cCentroEstudios varchar, iPorcEscrito smallint,
               iPorcComprension smallint, iPorcLectura smallint, iEstatus smallint)
language sql stable as $$
  select i.iCvePersonalIdiomas, i.cCurp, i.iCveIdioma, i.cCentroEstudios, i.iPorcEscrito, i.iPorcComprension, i.iPorcLectura, i.iEstatus
  from tbl_personalidiomas i where i.bEnviar;
$$;

-- SEARCH_INDICADOR_SYNC: the marks still to send; ..._ENV: every mark (a full resend);
-- ..._BITACORAENVIOS: the marks of the months already registered as sent (bitacoraenvios).
create or replace function usp_readsyncindicadorpersonal()
returns table (iConsecutivo integer, cCurp varchar, dFecha timestamp, cHora varchar, bEnviar boolean, bEsManual boolean)
language sql stable as $$
  select i.iConsecutivo, i.cCurp, i.dFecha, i.cHora, i.bEnviar, coalesce(i.bEsManual, false)
  from tbl_indicadorpersonal i where i.bEnviar order by i.dFecha, i.cCurp, i.iConsecutivo;
$$;

create or replace function usp_readsyncindicadorpersonalenv()
returns table (iConsecutivo integer, cCurp varchar, dFecha timestamp, cHora varchar, bEnviar boolean, bEsManual boolean)
language sql stable as $$
  select i.iConsecutivo, i.cCurp, i.dFecha, i.cHora, i.bEnviar, coalesce(i.bEsManual, false)
  from tbl_indicadorpersonal i order by i.dFecha, i.cCurp, i.iConsecutivo;
$$;

create or replace function usp_readsyncindicadorpersonalbitacoraenvios()
returns table (iConsecutivo integer, cCurp varchar, dFecha timestamp, cHora varchar, bEnviar boolean, bEsManual boolean)
language sql stable as $$
  select i.iConsecutivo, i.cCurp, i.dFecha, i.cHora, i.bEnviar, coalesce(i.bEsManual, false)
  from tbl_indicadorpersonal i
  where exists (select 1 from bitacoraenvios b where b.MesInfo = to_char(i.dFecha, 'YYYYMM'))
  order by i.dFecha, i.cCurp, i.iConsecutivo;
$$;

create or replace function usp_updatesyncindicadorpersonal(piconsecutivo integer, pccurp varchar, pdfecha timestamp)
returns void language sql as $$
  update tbl_indicadorpersonal set bEnviar = false where iConsecutivo = piconsecutivo and cCurp = pccurp and dFecha = pdfecha::date::timestamp;
$$;
