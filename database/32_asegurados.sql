-- Insured persons (the children's tutors), their employer and their SINDO data: write them,
-- look a tutor up by NSS, change a tutor's NSS, the SINDO alarms and the tutor lists.
-- DAOs: AseguradoDao.2.cs (with conCambiaNSS), AseguradoSINDODao.2.cs, EmpresaAseguradoDao.2.cs.
-- usp_ReadVigencias (also read by AseguradoDao) is in 25_vigencias.sql. Updates keep a column
-- whose parameter comes null: the commands send DTOs started null with only the fields they
-- change (status, tutor type, the SINDO flags).

-- ===================== Asegurados: writes =====================
create or replace function usp_createasegurados(p_pfoto bytea, p_icveestatus smallint, p_icvemovimiento smallint,
  p_icvemunicipio smallint, p_icveentidadfederativa smallint, p_iestatussindo integer, p_dfechabajasindo timestamp,
  p_dfechaultimaverificacion timestamp, p_lpuededarbaja boolean, p_lverificarderecho boolean, p_ladaptacion boolean,
  p_ccalle varchar, p_cnumeroexterior varchar, p_cnumerointerior varchar, p_ccolonia varchar, p_ctelefono varchar,
  p_capellidopaterno varchar, p_cnss varchar, p_capellidomaterno varchar, p_cnombre varchar, p_ccodigopostal varchar,
  p_ccurp varchar, p_ccvedelegacion varchar, p_cgenero varchar, p_cadscripcion varchar, p_ccorreoelectronico varchar,
  p_ccveestadocivil varchar, p_ccveunidadmedica varchar, p_ccveparentesco varchar, p_iidcattipotutor smallint default null)
returns void language sql as $$
  insert into asegurados (NSS, ApellidoPaterno, ApellidoMaterno, Nombre, Calle, NumeroExterior, NumeroInterior, Colonia,
    CodigoPostal, CURP, Telefono, Genero, FechaBajaSINDO, PuedeDarBaja, Adscripcion, CorreoElectronico, CveEstadoCivil,
    CveUnidadMedica, CveParentesco, CveDelegacion, CveEstatus, CveMovimiento, CveMunicipio, CveEntidadFederativa,
    VerificarDerecho, Adaptacion, EstatusSINDO, FechaUltimaVerificacion, Foto, iIdCatTipoTutor, bEnviar)
  values (p_cnss, p_capellidopaterno, p_capellidomaterno, p_cnombre, p_ccalle, p_cnumeroexterior, p_cnumerointerior,
    p_ccolonia, p_ccodigopostal, p_ccurp, p_ctelefono, p_cgenero, p_dfechabajasindo, p_lpuededarbaja, p_cadscripcion,
    p_ccorreoelectronico, p_ccveestadocivil, p_ccveunidadmedica, p_ccveparentesco, p_ccvedelegacion, p_icveestatus,
    p_icvemovimiento, p_icvemunicipio, p_icveentidadfederativa, p_lverificarderecho, p_ladaptacion, p_iestatussindo,
    p_dfechaultimaverificacion, p_pfoto, coalesce(p_iidcattipotutor, 1), true);
$$;

create or replace function usp_updateasegurados(p_cnss varchar, p_pfoto bytea default null,
  p_icveestatus smallint default null, p_icvemovimiento smallint default null, p_icvemunicipio smallint default null,
  p_icveentidadfederativa smallint default null, p_iestatussindo integer default null,
  p_dfechabajasindo timestamp default null, p_dfechaultimaverificacion timestamp default null,
  p_lpuededarbaja boolean default null, p_lverificarderecho boolean default null, p_ladaptacion boolean default null,
  p_ccalle varchar default null, p_cnumeroexterior varchar default null, p_cnumerointerior varchar default null,
  p_ccolonia varchar default null, p_ctelefono varchar default null, p_capellidopaterno varchar default null,
  p_capellidomaterno varchar default null, p_cnombre varchar default null, p_ccodigopostal varchar default null,
  p_ccurp varchar default null, p_ccvedelegacion varchar default null, p_cgenero varchar default null,
  p_cadscripcion varchar default null, p_ccorreoelectronico varchar default null, p_ccveestadocivil varchar default null,
  p_ccveunidadmedica varchar default null, p_ccveparentesco varchar default null, p_iidcattipotutor smallint default null)
returns void language sql as $$
  update asegurados set
    Foto = coalesce(p_pfoto, Foto), CveEstatus = coalesce(p_icveestatus, CveEstatus),
    CveMovimiento = coalesce(p_icvemovimiento, CveMovimiento), CveMunicipio = coalesce(p_icvemunicipio, CveMunicipio),
    CveEntidadFederativa = coalesce(p_icveentidadfederativa, CveEntidadFederativa),
    EstatusSINDO = coalesce(p_iestatussindo, EstatusSINDO), FechaBajaSINDO = coalesce(p_dfechabajasindo, FechaBajaSINDO),
    FechaUltimaVerificacion = coalesce(p_dfechaultimaverificacion, FechaUltimaVerificacion),
    PuedeDarBaja = coalesce(p_lpuededarbaja, PuedeDarBaja), VerificarDerecho = coalesce(p_lverificarderecho, VerificarDerecho),
    Adaptacion = coalesce(p_ladaptacion, Adaptacion), Calle = coalesce(p_ccalle, Calle),
    NumeroExterior = coalesce(p_cnumeroexterior, NumeroExterior), NumeroInterior = coalesce(p_cnumerointerior, NumeroInterior),
    Colonia = coalesce(p_ccolonia, Colonia), Telefono = coalesce(p_ctelefono, Telefono),
    ApellidoPaterno = coalesce(p_capellidopaterno, ApellidoPaterno), ApellidoMaterno = coalesce(p_capellidomaterno, ApellidoMaterno),
    Nombre = coalesce(p_cnombre, Nombre), CodigoPostal = coalesce(p_ccodigopostal, CodigoPostal), CURP = coalesce(p_ccurp, CURP),
    CveDelegacion = coalesce(p_ccvedelegacion, CveDelegacion), Genero = coalesce(p_cgenero, Genero),
    Adscripcion = coalesce(p_cadscripcion, Adscripcion), CorreoElectronico = coalesce(p_ccorreoelectronico, CorreoElectronico),
    CveEstadoCivil = coalesce(p_ccveestadocivil, CveEstadoCivil), CveUnidadMedica = coalesce(p_ccveunidadmedica, CveUnidadMedica),
    CveParentesco = coalesce(p_ccveparentesco, CveParentesco), iIdCatTipoTutor = coalesce(p_iidcattipotutor, iIdCatTipoTutor),
    bEnviar = true
  where NSS = p_cnss;
$$;

create or replace function usp_updateaseguradoestatus(p_icveestatus smallint, p_cnss varchar)
returns void language sql as $$
  update asegurados set CveEstatus = p_icveestatus, bEnviar = true where NSS = p_cnss;
$$;

-- UPDATE_ASEGURADO_FECHA_SINDO: the tutor's rights were verified today.
create or replace function usp_updateaseguradosfechasindo(p_cnss varchar)
returns void language sql as $$
  update asegurados set FechaUltimaVerificacion = now()::timestamp(0), bEnviar = true where NSS = p_cnss;
$$;

create or replace function usp_deleteasegurados(p_cnss varchar)
returns void language sql as $$
  delete from asegurados where NSS = p_cnss;
$$;

-- A tutor's NSS changes everywhere it keys the tutor (insured person, employer, SINDO data,
-- children). The answer is the count of insured rows changed (0 when the old NSS is unknown);
-- a new NSS already held is a duplicate key.
create or replace function ins_cambia_nss(p_anterior varchar, p_nueva varchar)
returns integer language plpgsql as $$
declare n integer;
begin
  update asegurados set NSS = p_nueva, bEnviar = true where NSS = p_anterior;
  get diagnostics n = row_count;
  if n > 0 then
    update empresaasegurado set NSS = p_nueva, bEnviar = true where NSS = p_anterior;
    update aseguradossindo set NSS = p_nueva where NSS = p_anterior;
    update ninos set NSS = p_nueva, bEnviar = true where NSS = p_anterior;
  end if;
  return n;
end $$;

-- UPDATE_NSS_ASEGURADO (the file's change of NSS).
create or replace function usp_readcambianss(p_cnssanterior varchar, p_cnssnueva varchar)
returns void language sql as $$
  select ins_cambia_nss(p_cnssanterior, p_cnssnueva);
$$;

-- CAMBIAR_NSS (the tutor-type change): the rows changed are the answer the command tests.
create or replace function concambianss(nssanterior varchar, nssnueva varchar)
returns table (rows_affected integer) language sql as $$
  select ins_cambia_nss(nssanterior, nssnueva);
$$;

-- ===================== Asegurados: reads =====================
create or replace function usp_readasegurados(p_cnss varchar)
returns table (ApellidoPaterno varchar, NSS varchar, ApellidoMaterno varchar, Nombre varchar, Calle varchar,
  NumeroExterior varchar, NumeroInterior varchar, Colonia varchar, CodigoPostal varchar, CURP varchar, Telefono varchar,
  Genero varchar, FechaBajaSINDO timestamp, PuedeDarBaja boolean, Adscripcion varchar, CorreoElectronico varchar,
  CveEstadoCivil varchar, CveUnidadMedica varchar, CveParentesco varchar, CveDelegacion varchar, CveEstatus smallint,
  CveMovimiento smallint, CveMunicipio smallint, CveEntidadFederativa smallint, VerificarDerecho boolean,
  Adaptacion boolean, FechaUltimaVerificacion timestamp, EstatusSINDO integer, Foto bytea, iIdCatTipoTutor smallint)
language sql stable as $$
  select a.ApellidoPaterno, a.NSS, a.ApellidoMaterno, a.Nombre, a.Calle, a.NumeroExterior, a.NumeroInterior, a.Colonia,
         a.CodigoPostal, a.CURP, a.Telefono, a.Genero, a.FechaBajaSINDO, a.PuedeDarBaja, a.Adscripcion,
         a.CorreoElectronico, a.CveEstadoCivil, a.CveUnidadMedica, a.CveParentesco, a.CveDelegacion, a.CveEstatus,
         a.CveMovimiento, a.CveMunicipio, a.CveEntidadFederativa, a.VerificarDerecho, a.Adaptacion,
         a.FechaUltimaVerificacion, a.EstatusSINDO, a.Foto, a.iIdCatTipoTutor
  from asegurados a where a.NSS = p_cnss;
$$;

-- SEARCH_ASEGURADOS_ESTATUS_SOLICITUD: the tutors of children with a request in the status.
create or replace function usp_readaseguradosestatussolicitud(p_icveestatus integer)
returns table (NSS varchar, ApellidoPaterno varchar, ApellidoMaterno varchar, Nombre varchar, Calle varchar,
  NumeroExterior varchar, NumeroInterior varchar, Colonia varchar, CodigoPostal varchar, CURP varchar, Telefono varchar,
  Genero varchar, FechaBajaSINDO timestamp, PuedeDarBaja boolean, Adscripcion varchar, CorreoElectronico varchar,
  CveEstadoCivil varchar, CveUnidadMedica varchar, CveParentesco varchar, CveDelegacion varchar, CveEstatus smallint,
  CveMovimiento smallint, CveMunicipio smallint, CveEntidadFederativa smallint, VerificarDerecho boolean, Adaptacion boolean)
language sql stable as $$
  select a.NSS, a.ApellidoPaterno, a.ApellidoMaterno, a.Nombre, a.Calle, a.NumeroExterior, a.NumeroInterior, a.Colonia,
         a.CodigoPostal, a.CURP, a.Telefono, a.Genero, a.FechaBajaSINDO, a.PuedeDarBaja, a.Adscripcion,
         a.CorreoElectronico, a.CveEstadoCivil, a.CveUnidadMedica, a.CveParentesco, a.CveDelegacion, a.CveEstatus,
         a.CveMovimiento, a.CveMunicipio, a.CveEntidadFederativa, a.VerificarDerecho, a.Adaptacion
  from asegurados a
  where exists (select 1 from ninos n join solicitudes s on s.CURPNino = n.CURPNino
                where n.NSS = a.NSS and s.CveEstatus = p_icveestatus)
  order by a.ApellidoPaterno, a.ApellidoMaterno, a.Nombre;
$$;

-- The tutor lists (SEARCH_ASEGURADOS by name or NSS, SEARCH_ASEGURADOS_NSS by NSS and names).
create or replace function ins_lista_asegurados(p_nss varchar, p_nombre varchar, p_paterno varchar, p_materno varchar)
returns table (NSS varchar, CURP varchar, ApellidoPaterno varchar, ApellidoMaterno varchar, Nombre varchar,
  Telefono varchar, Domicilio varchar, CodigoPostal varchar, CveMunicipio smallint, DescMunicipio varchar,
  CveEntidadFederativa smallint, DescEntidadFederativa varchar)
language sql stable as $$
  select a.NSS, a.CURP, a.ApellidoPaterno, a.ApellidoMaterno, a.Nombre, a.Telefono,
         trim(concat_ws(' ', a.Calle, a.NumeroExterior, nullif(trim(a.NumeroInterior), ''), a.Colonia))::varchar,
         a.CodigoPostal, a.CveMunicipio, m.Descripcion, a.CveEntidadFederativa, e.Descripcion
  from asegurados a
  left join municipio m on m.CveEntidadFederativa = a.CveEntidadFederativa and m.CveMunicipio = a.CveMunicipio
  left join entidadfederativa e on e.CveEntidadFederativa = a.CveEntidadFederativa
  where (coalesce(p_nss, '') = '' or a.NSS like trim(p_nss) || '%')
    and (coalesce(p_nombre, '') = '' or a.Nombre ilike '%' || trim(p_nombre) || '%'
         or trim(concat_ws(' ', a.Nombre, a.ApellidoPaterno, a.ApellidoMaterno)) ilike '%' || trim(p_nombre) || '%')
    and (coalesce(p_paterno, '') = '' or a.ApellidoPaterno ilike '%' || trim(p_paterno) || '%')
    and (coalesce(p_materno, '') = '' or a.ApellidoMaterno ilike '%' || trim(p_materno) || '%')
  order by a.ApellidoPaterno, a.ApellidoMaterno, a.Nombre;
$$;

create or replace function usp_readaseguradosobtieneasegurados(p_cnombre varchar default null, p_cnss varchar default null)
returns table (NSS varchar, CURP varchar, ApellidoPaterno varchar, ApellidoMaterno varchar, Nombre varchar,
  Telefono varchar, Domicilio varchar, CodigoPostal varchar, CveMunicipio smallint, DescMunicipio varchar,
  CveEntidadFederativa smallint, DescEntidadFederativa varchar)
language sql stable as $$
  select * from ins_lista_asegurados(p_cnss, p_cnombre, null, null);
$$;

create or replace function usp_readobtieneasegurados(p_cnss varchar default null, p_capellidopaterno varchar default null,
  p_capellidomaterno varchar default null, p_cnombre varchar default null)
returns table (NSS varchar, ApellidoPaterno varchar, ApellidoMaterno varchar, Nombre varchar, Telefono varchar,
  Domicilio varchar, CodigoPostal varchar, CveMunicipio smallint, DescMunicipio varchar,
  CveEntidadFederativa smallint, DescEntidadFederativa varchar)
language sql stable as $$
  select l.NSS, l.ApellidoPaterno, l.ApellidoMaterno, l.Nombre, l.Telefono, l.Domicilio, l.CodigoPostal,
         l.CveMunicipio, l.DescMunicipio, l.CveEntidadFederativa, l.DescEntidadFederativa
  from ins_lista_asegurados(p_cnss, p_cnombre, p_capellidopaterno, p_capellidomaterno) l;
$$;

-- GET_ASEGURADO_BY_CURP_HUELLA: the tutor a fingerprint's CURP belongs to.
create or replace function usp_readaseguradohuella(p_ccurp varchar)
returns table (CURP varchar, Nombre varchar, NSS varchar, Foto bytea) language sql stable as $$
  select a.CURP, ins_nombre_asegurado(a.NSS), a.NSS, a.Foto from asegurados a where a.CURP = p_ccurp;
$$;

-- SEARCH_ASEGURADOS_REPORTE_MADRE_DRARONO: the DRARONO mothers (tutor type beyond 1, Genero M)
-- with enrolled children, with their employer.
create or replace function usp_readdatosreportemadresdrarono()
returns table (ApellidoPaterno varchar, ApellidoMaterno varchar, Nombre varchar, Adscripcion varchar, NSS varchar,
               RegistroPatronal varchar, Matricula varchar)
language sql stable as $$
  select a.ApellidoPaterno, a.ApellidoMaterno, a.Nombre, a.Adscripcion, a.NSS, e.RegistroPatronal, e.Matricula
  from asegurados a left join empresaasegurado e on e.NSS = a.NSS
  where coalesce(a.iIdCatTipoTutor, 1) <> 1 and a.Genero = 'M'
    and exists (select 1 from ninos n where n.NSS = a.NSS and n.CveEstatus = 3)
  order by a.ApellidoPaterno, a.ApellidoMaterno, a.Nombre;
$$;

-- Who collects the enrolled children: the tutor (ASE) and the authorised persons (AUT).
create or replace function usp_readrecogenninoase()
returns table (CURP1 varchar, CURP2 varchar, NombrePA varchar, CURPNino varchar, NombreNino varchar)
language sql stable as $$
  select a.CURP, a.NSS, ins_nombre_asegurado(a.NSS), n.CURPNino, sala_nombre_nino(n.CURPNino)
  from ninos n join asegurados a on a.NSS = n.NSS
  where n.CveEstatus = 3 order by n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre;
$$;

create or replace function usp_readrecogenninoaut()
returns table (CURP1 varchar, CURP2 varchar, NombrePA varchar, CURPNino varchar, NombreNino varchar)
language sql stable as $$
  select p.CURP, p.CvePersonaAutorizada,
         trim(concat_ws(' ', nullif(trim(p.Nombre), ''), nullif(trim(p.ApellidoPaterno), ''),
                        nullif(trim(p.ApellidoMaterno), '')))::varchar,
         n.CURPNino, sala_nombre_nino(n.CURPNino)
  from ninos n
  join ninosresponsable r on r.CURPNino = n.CURPNino
  join personasautorizadas p on p.CvePersonaAutorizada = r.CvePersonaAutorizada
  where n.CveEstatus = 3 order by n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre, p.ApellidoPaterno;
$$;

-- SEARCH_ALARMA_BAJA_SINDO: tutors withdrawn in SINDO with enrolled children; the service runs to
-- the end of the half-month period of the withdrawal (the 15th or the month's end).
create or replace function usp_readaseguradofechabaja()
returns table (NSS varchar, CURP varchar, Nombre varchar, FechaBajaSINDO timestamp, UltimoDiaServicio varchar,
               DiasRestantes integer, FechaUltimaVerificacion timestamp)
language sql stable as $$
  select a.NSS, a.CURP, ins_nombre_asegurado(a.NSS), a.FechaBajaSINDO, to_char(x.ultimo, 'DD/MM/YYYY')::varchar,
         (x.ultimo - now()::date)::integer, a.FechaUltimaVerificacion
  from asegurados a
  cross join lateral (select case when extract(day from a.FechaBajaSINDO) <= 15
                                  then (date_trunc('month', a.FechaBajaSINDO) + interval '14 days')::date
                                  else (date_trunc('month', a.FechaBajaSINDO) + interval '1 month' - interval '1 day')::date
                             end as ultimo) x
  where a.FechaBajaSINDO is not null
    and exists (select 1 from ninos n where n.NSS = a.NSS and n.CveEstatus = 3)
  order by x.ultimo, a.NSS;
$$;

-- SEARCH_ALARMA_VIGENCIAS: tutors of enrolled children whose rights were not verified in the last
-- month.
create or replace function usp_readalarmavigencia()
returns table (FechaUltimaVerificacion timestamp, NSS varchar, CURP varchar, Nombre varchar)
language sql stable as $$
  select a.FechaUltimaVerificacion, a.NSS, a.CURP, ins_nombre_asegurado(a.NSS)
  from asegurados a
  where exists (select 1 from ninos n where n.NSS = a.NSS and n.CveEstatus = 3)
    and (a.FechaUltimaVerificacion is null or a.FechaUltimaVerificacion < now() - interval '1 month')
  order by a.FechaUltimaVerificacion nulls first, a.NSS;
$$;

-- SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA: the tutor's enrolled children with their record of the
-- month, for the rights check.
create or replace function usp_readaseguradosverificarvigencia(p_cnss varchar, p_cmesingreso varchar)
returns table (CveEstatus smallint, MesIngreso varchar, NSS varchar, Nombre varchar, NombreNino varchar,
  CveTurnoNino varchar, CurpNino varchar, CURP varchar, CveNumeroSalaNino varchar, FechaBajaSINDO timestamp,
  iIdCatTipoTutor smallint, Matricula varchar)
language sql stable as $$
  select n.CveEstatus, s.MesIngreso, a.NSS, ins_nombre_asegurado(a.NSS), sala_nombre_nino(n.CURPNino), s.CveTurno,
         n.CURPNino, a.CURP, s.CveNumeroSala, a.FechaBajaSINDO, a.iIdCatTipoTutor, coalesce(e.Matricula, '')
  from ninos n
  join asegurados a on a.NSS = n.NSS
  left join empresaasegurado e on e.NSS = n.NSS
  cross join lateral sala_nino_mes(n.CURPNino, coalesce(nullif(trim(p_cmesingreso), ''), to_char(now(), 'YYYYMM'))) s
  where n.NSS = p_cnss and n.CveEstatus = 3;
$$;

-- ===================== Sync =====================
create or replace function usp_readsyncasegurados()
returns table (ApellidoPaterno varchar, NSS varchar, ApellidoMaterno varchar, Nombre varchar, Calle varchar,
  NumeroExterior varchar, NumeroInterior varchar, Colonia varchar, CodigoPostal varchar, CURP varchar, Telefono varchar,
  Genero varchar, FechaBajaSINDO timestamp, PuedeDarBaja boolean, Adscripcion varchar, CorreoElectronico varchar,
  CveEstadoCivil varchar, CveUnidadMedica varchar, CveParentesco varchar, CveDelegacion varchar, CveEstatus smallint,
  CveMovimiento smallint, CveMunicipio smallint, CveEntidadFederativa smallint, bEnviar boolean,
  iIdCatTipoTutor smallint, Foto bytea)
language sql stable as $$
  select a.ApellidoPaterno, a.NSS, a.ApellidoMaterno, a.Nombre, a.Calle, a.NumeroExterior, a.NumeroInterior, a.Colonia,
         a.CodigoPostal, a.CURP, a.Telefono, a.Genero, a.FechaBajaSINDO, a.PuedeDarBaja, a.Adscripcion,
         a.CorreoElectronico, a.CveEstadoCivil, a.CveUnidadMedica, a.CveParentesco, a.CveDelegacion, a.CveEstatus,
         a.CveMovimiento, a.CveMunicipio, a.CveEntidadFederativa, a.bEnviar, a.iIdCatTipoTutor, a.Foto
  from asegurados a where a.bEnviar is true;
$$;

create or replace function usp_updatesyncasegurados(pnss varchar)
returns void language sql as $$
  update asegurados set bEnviar = false where NSS = pnss;
$$;

-- ===================== SINDO data =====================
create or replace function usp_createaseguradossindo(p_cnss varchar, p_cdelegacionsindo varchar,
  p_cregistropatronalsindo varchar, p_cnombreaseguradosindo varchar)
returns void language sql as $$
  insert into aseguradossindo (NSS, DelegacionSINDO, RegistroPatronalSINDO, NombreAseguradoSINDO, FechaRegistro)
  values (p_cnss, p_cdelegacionsindo, p_cregistropatronalsindo, p_cnombreaseguradosindo, now()::timestamp(0));
$$;

create or replace function usp_updateaseguradossindo(p_cnombreaseguradosindo varchar, p_cnss varchar,
  p_cdelegacionsindo varchar, p_cregistropatronalsindo varchar)
returns void language sql as $$
  update aseguradossindo set NombreAseguradoSINDO = p_cnombreaseguradosindo, DelegacionSINDO = p_cdelegacionsindo,
         RegistroPatronalSINDO = p_cregistropatronalsindo, FechaRegistro = now()::timestamp(0)
  where NSS = p_cnss;
$$;

create or replace function usp_readaseguradosindocount(p_cnss varchar)
returns integer language sql stable as $$
  select count(*)::integer from aseguradossindo where NSS = p_cnss;
$$;

-- ===================== Employer of the insured person =====================
create or replace function usp_createempresaasegurado(p_cnss varchar, p_cregistropatronal varchar, p_cpuesto varchar,
  p_crazonsocial varchar, p_ccalle varchar, p_cnumeroexterior varchar, p_cnumerointerior varchar, p_ccolonia varchar,
  p_ccodigopostal varchar, p_chorariotrabajoinicio varchar, p_chorariotrabajofin varchar, p_ctelefono varchar,
  p_cexts varchar, p_cmatricula varchar, p_ccvemodalidad varchar, p_icvemunicipio smallint,
  p_icveentidadfederativa smallint, p_chorarioobservaciones varchar default null)
returns void language sql as $$
  insert into empresaasegurado (NSS, RegistroPatronal, Puesto, RazonSocial, Calle, NumeroExterior, NumeroInterior,
    Colonia, CodigoPostal, HorarioTrabajoInicio, HorarioTrabajoFin, Telefono, Exts, Matricula, CveModalidad,
    CveMunicipio, CveEntidadFederativa, HorarioObservaciones, bEnviar)
  values (p_cnss, p_cregistropatronal, p_cpuesto, p_crazonsocial, p_ccalle, p_cnumeroexterior, p_cnumerointerior,
    p_ccolonia, p_ccodigopostal, p_chorariotrabajoinicio, p_chorariotrabajofin, p_ctelefono, p_cexts, p_cmatricula,
    p_ccvemodalidad, p_icvemunicipio, p_icveentidadfederativa, p_chorarioobservaciones, true);
$$;

create or replace function usp_updateempresaasegurado(p_cnss varchar, p_icvemunicipio smallint default null,
  p_icveentidadfederativa smallint default null, p_crazonsocial varchar default null, p_ccalle varchar default null,
  p_cnumeroexterior varchar default null, p_cnumerointerior varchar default null, p_ccolonia varchar default null,
  p_ctelefono varchar default null, p_chorarioobservaciones varchar default null, p_cregistropatronal varchar default null,
  p_cpuesto varchar default null, p_ccodigopostal varchar default null, p_chorariotrabajoinicio varchar default null,
  p_chorariotrabajofin varchar default null, p_cexts varchar default null, p_cmatricula varchar default null,
  p_ccvemodalidad varchar default null)
returns void language sql as $$
  update empresaasegurado set
    CveMunicipio = coalesce(p_icvemunicipio, CveMunicipio),
    CveEntidadFederativa = coalesce(p_icveentidadfederativa, CveEntidadFederativa),
    RazonSocial = coalesce(p_crazonsocial, RazonSocial), Calle = coalesce(p_ccalle, Calle),
    NumeroExterior = coalesce(p_cnumeroexterior, NumeroExterior), NumeroInterior = coalesce(p_cnumerointerior, NumeroInterior),
    Colonia = coalesce(p_ccolonia, Colonia), Telefono = coalesce(p_ctelefono, Telefono),
    HorarioObservaciones = coalesce(p_chorarioobservaciones, HorarioObservaciones),
    RegistroPatronal = coalesce(p_cregistropatronal, RegistroPatronal), Puesto = coalesce(p_cpuesto, Puesto),
    CodigoPostal = coalesce(p_ccodigopostal, CodigoPostal),
    HorarioTrabajoInicio = coalesce(p_chorariotrabajoinicio, HorarioTrabajoInicio),
    HorarioTrabajoFin = coalesce(p_chorariotrabajofin, HorarioTrabajoFin), Exts = coalesce(p_cexts, Exts),
    Matricula = coalesce(p_cmatricula, Matricula), CveModalidad = coalesce(p_ccvemodalidad, CveModalidad),
    bEnviar = true
  where NSS = p_cnss;
$$;

create or replace function usp_deleteempresaasegurado(p_cnss varchar)
returns void language sql as $$
  delete from empresaasegurado where NSS = p_cnss;
$$;

create or replace function usp_readempresaaseguradonss(p_cnss varchar)
returns table (NSS varchar, RegistroPatronal varchar, Puesto varchar, RazonSocial varchar, Calle varchar,
  NumeroExterior varchar, NumeroInterior varchar, Colonia varchar, CodigoPostal varchar, HorarioTrabajoInicio varchar,
  HorarioTrabajoFin varchar, Telefono varchar, Exts varchar, Matricula varchar, CveModalidad varchar,
  CveMunicipio smallint, CveEntidadFederativa smallint, HorarioObservaciones varchar)
language sql stable as $$
  select e.NSS, e.RegistroPatronal, e.Puesto, e.RazonSocial, e.Calle, e.NumeroExterior, e.NumeroInterior, e.Colonia,
         e.CodigoPostal, e.HorarioTrabajoInicio, e.HorarioTrabajoFin, e.Telefono, e.Exts, e.Matricula, e.CveModalidad,
         e.CveMunicipio, e.CveEntidadFederativa, e.HorarioObservaciones
  from empresaasegurado e where e.NSS = p_cnss;
$$;

-- GET_NSS_BY_MATRICULA: the NSS of the staff number (a scholarship tutor looked up by it).
create or replace function usp_readempresaaseguradobymatricula(p_cmatricula varchar)
returns table (NSS varchar) language sql stable as $$
  select e.NSS from empresaasegurado e where trim(e.Matricula) = trim(p_cmatricula);
$$;

-- GET_NSS_BY_MATRICULA_CAMBIO_TIPO_TUTOR: the same among tutors with an enrolled child.
create or replace function usp_readempresaaseguradocambiotipotutor(p_cmatricula varchar)
returns table (NSS varchar) language sql stable as $$
  select e.NSS from empresaasegurado e
  where trim(e.Matricula) = trim(p_cmatricula)
    and exists (select 1 from ninos n where n.NSS = e.NSS and n.CveEstatus = 3);
$$;

create or replace function usp_readsyncempresaasegurado()
returns table (NSS varchar, RegistroPatronal varchar, Puesto varchar, RazonSocial varchar, Calle varchar,
  NumeroExterior varchar, NumeroInterior varchar, Colonia varchar, CodigoPostal varchar, HorarioTrabajoInicio varchar,
  HorarioTrabajoFin varchar, Telefono varchar, Exts varchar, Matricula varchar, CveModalidad varchar,
  CveMunicipio smallint, CveEntidadFederativa smallint, HorarioObservaciones varchar, bEnviar boolean)
language sql stable as $$
  select e.NSS, e.RegistroPatronal, e.Puesto, e.RazonSocial, e.Calle, e.NumeroExterior, e.NumeroInterior, e.Colonia,
         e.CodigoPostal, e.HorarioTrabajoInicio, e.HorarioTrabajoFin, e.Telefono, e.Exts, e.Matricula, e.CveModalidad,
         e.CveMunicipio, e.CveEntidadFederativa, e.HorarioObservaciones, e.bEnviar
  from empresaasegurado e where e.bEnviar is true;
$$;

create or replace function usp_updatesyncempresaasegurado(pnss varchar)
returns void language sql as $$
  update empresaasegurado set bEnviar = false where NSS = pnss;
$$;
