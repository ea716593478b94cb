-- Authorised persons (who may collect a child besides the tutor) and their link to each child
-- with the relationship (ninosresponsable).
-- DAOs: PersonaAutorizadaDao.2.cs, NinoResponsableDao.2.cs. A person's key is a number kept as
-- text: ExpActInsPersonaAutorizadaCmd takes the highest key plus one.

create or replace function ins_nombre_persona(p_cve varchar)
returns varchar language sql stable as $$
  select trim(concat_ws(' ', nullif(trim(p.Nombre), ''), nullif(trim(p.ApellidoPaterno), ''),
                        nullif(trim(p.ApellidoMaterno), '')))::varchar
  from personasautorizadas p where p.CvePersonaAutorizada = p_cve;
$$;

-- ===================== Writes =====================
create or replace function usp_createpersonasautorizadas(p_ccvepersonaautorizada varchar, p_ccurp varchar,
  p_capellidopaterno varchar, p_capellidomaterno varchar, p_cnombre varchar, p_ccalle varchar, p_cnumeroexterior varchar,
  p_cnumerointerior varchar, p_ccolonia varchar, p_ccodigopostal varchar, p_ctelefonocasa varchar,
  p_ctelefonotrabajo varchar, p_cextension varchar, p_icveentidadfederativa smallint, p_icvemunicipio smallint,
  p_pfoto bytea default null)
returns void language sql as $$
  insert into personasautorizadas (CvePersonaAutorizada, CURP, ApellidoPaterno, ApellidoMaterno, Nombre, Calle,
    NumeroExterior, NumeroInterior, Colonia, CodigoPostal, TelefonoCasa, TelefonoTrabajo, Extension,
    CveEntidadFederativa, CveMunicipio, Foto, bEnviar)
  values (p_ccvepersonaautorizada, p_ccurp, p_capellidopaterno, p_capellidomaterno, p_cnombre, p_ccalle, p_cnumeroexterior,
    p_cnumerointerior, p_ccolonia, p_ccodigopostal, p_ctelefonocasa, p_ctelefonotrabajo, p_cextension,
    p_icveentidadfederativa, p_icvemunicipio, p_pfoto, true);
$$;

create or replace function usp_updatepersonasautorizadas(p_ccvepersonaautorizada varchar, p_pfoto bytea default null,
  p_icveentidadfederativa smallint default null, p_icvemunicipio smallint default null,
  p_capellidopaterno varchar default null, p_capellidomaterno varchar default null, p_cnombre varchar default null,
  p_ccalle varchar default null, p_cnumeroexterior varchar default null, p_cnumerointerior varchar default null,
  p_ccolonia varchar default null, p_ccurp varchar default null, p_ccodigopostal varchar default null,
  p_ctelefonocasa varchar default null, p_ctelefonotrabajo varchar default null, p_cextension varchar default null)
returns void language sql as $$
  update personasautorizadas set Foto = coalesce(p_pfoto, Foto),
    CveEntidadFederativa = coalesce(p_icveentidadfederativa, CveEntidadFederativa),
    CveMunicipio = coalesce(p_icvemunicipio, CveMunicipio), ApellidoPaterno = coalesce(p_capellidopaterno, ApellidoPaterno),
    ApellidoMaterno = coalesce(p_capellidomaterno, ApellidoMaterno), Nombre = coalesce(p_cnombre, Nombre),
    Calle = coalesce(p_ccalle, Calle), NumeroExterior = coalesce(p_cnumeroexterior, NumeroExterior),
    NumeroInterior = coalesce(p_cnumerointerior, NumeroInterior), Colonia = coalesce(p_ccolonia, Colonia),
    CURP = coalesce(p_ccurp, CURP), CodigoPostal = coalesce(p_ccodigopostal, CodigoPostal),
    TelefonoCasa = coalesce(p_ctelefonocasa, TelefonoCasa), TelefonoTrabajo = coalesce(p_ctelefonotrabajo, TelefonoTrabajo),
    Extension = coalesce(p_cextension, Extension), bEnviar = true
  where CvePersonaAutorizada = p_ccvepersonaautorizada;
$$;

-- DELETE_PERSONA_AUTORIZADA: the person and its links to children.
create or replace function usp_deletepersonasautorizadas(p_ccvepersonaautorizada varchar)
returns void language sql as $$
  delete from ninosresponsable where CvePersonaAutorizada = p_ccvepersonaautorizada;
  delete from personasautorizadas where CvePersonaAutorizada = p_ccvepersonaautorizada;
$$;

-- UPDATE_DELETE_PERSONA_AUTORIZADA: the person no longer collects the child: its credentials for
-- the child are withdrawn (status 8) and its link to the child goes.
create or replace function usp_deletecredencialesninosresponsable(p_ccvepersonaautorizada varchar, p_ccurpnino varchar)
returns void language sql as $$
  update credenciales c set CveEstatus = 8, PuedeImprimirse = false, bEnviar = true
  where c.CURPNino = p_ccurpnino
    and exists (select 1 from credencialresponsable r where r.CURPNino = c.CURPNino and r.Folio = c.Folio
                and r.CvePersonaAutorizada = p_ccvepersonaautorizada);
  delete from ninosresponsable where CURPNino = p_ccurpnino and CvePersonaAutorizada = p_ccvepersonaautorizada;
$$;

-- CREATE_OIDCLAVE_PERSONA_AUTORIZADA: the highest numeric key held (0 when none).
create or replace function usp_readpersonasautorizadasconsecutivo()
returns bigint language sql stable as $$
  select coalesce(max(p.CvePersonaAutorizada::bigint), 0) from personasautorizadas p
  where p.CvePersonaAutorizada ~ '^[0-9]{1,18}$';
$$;

-- COUNT_EXISTS_PERSONA_AUTORIZADA: persons registered with the CURP.
create or replace function usp_readpersonaautorizadacurp(p_ccurp varchar)
returns integer language sql stable as $$
  select count(*)::integer from personasautorizadas p where upper(trim(p.CURP)) = upper(trim(p_ccurp));
$$;

-- ===================== Reads =====================
create or replace function usp_readpersonaautorizadabycvepersona(p_ccvepersonaautorizada varchar)
returns table (CvePersonaAutorizada varchar, ApellidoPaterno varchar, ApellidoMaterno varchar, Nombre varchar,
  Calle varchar, NumeroExterior varchar, NumeroInterior varchar, Colonia varchar, CodigoPostal varchar,
  TelefonoCasa varchar, TelefonoTrabajo varchar, Extension varchar, CveEntidadFederativa smallint,
  CveMunicipio smallint, CURP varchar, Foto bytea)
language sql stable as $$
  select p.CvePersonaAutorizada, p.ApellidoPaterno, p.ApellidoMaterno, p.Nombre, p.Calle, p.NumeroExterior,
         p.NumeroInterior, p.Colonia, p.CodigoPostal, p.TelefonoCasa, p.TelefonoTrabajo, p.Extension,
         p.CveEntidadFederativa, p.CveMunicipio, p.CURP, p.Foto
  from personasautorizadas p where p.CvePersonaAutorizada = p_ccvepersonaautorizada;
$$;

-- SEARCH_PERSONA_AUTORIZADA: persons by names who do not yet collect the child.
create or replace function usp_readpersonasautorizadasget(p_capellidopaterno varchar default null,
  p_capellidomaterno varchar default null, p_cnombre varchar default null, p_ccurpnino varchar default null)
returns table (CvePersonaAutorizada varchar, ApellidoPaterno varchar, ApellidoMaterno varchar, Nombre varchar, CURP varchar)
language sql stable as $$
  select p.CvePersonaAutorizada, p.ApellidoPaterno, p.ApellidoMaterno, p.Nombre, p.CURP
  from personasautorizadas p
  where (coalesce(p_capellidopaterno, '') = '' or p.ApellidoPaterno ilike '%' || trim(p_capellidopaterno) || '%')
    and (coalesce(p_capellidomaterno, '') = '' or p.ApellidoMaterno ilike '%' || trim(p_capellidomaterno) || '%')
    and (coalesce(p_cnombre, '') = '' or p.Nombre ilike '%' || trim(p_cnombre) || '%')
    and not exists (select 1 from ninosresponsable r where r.CvePersonaAutorizada = p.CvePersonaAutorizada
                    and r.CURPNino = p_ccurpnino)
  order by p.ApellidoPaterno, p.ApellidoMaterno, p.Nombre;
$$;

-- SEARCH_PERSONA_AUTORIZADA_CARGA_COMBO: every person.
create or replace function usp_readpersonasautorizadasmenor()
returns table (CvePersonaAutorizada varchar, Nombre varchar) language sql stable as $$
  select p.CvePersonaAutorizada, ins_nombre_persona(p.CvePersonaAutorizada) from personasautorizadas p
  order by p.ApellidoPaterno, p.ApellidoMaterno, p.Nombre;
$$;

-- SEARCH_PERSONA_AUTORIZADA_BY_CURP: the child's persons with address and relationship.
create or replace function usp_readpersonasautorizadascvepersona(p_ccurpnino varchar)
returns table (CvePersonaAutorizada varchar, Nombre varchar, Domicilio varchar, Parentesco varchar, CveParentesco varchar)
language sql stable as $$
  select p.CvePersonaAutorizada, ins_nombre_persona(p.CvePersonaAutorizada),
         trim(concat_ws(' ', p.Calle, p.NumeroExterior, nullif(trim(p.NumeroInterior), ''), p.Colonia, p.CodigoPostal))::varchar,
         pa.Descripcion, r.CveParentesco
  from ninosresponsable r
  join personasautorizadas p on p.CvePersonaAutorizada = r.CvePersonaAutorizada
  left join parentesco pa on pa.CveParentesco = r.CveParentesco
  where r.CURPNino = p_ccurpnino order by p.ApellidoPaterno, p.ApellidoMaterno, p.Nombre;
$$;

-- SEARCH_AUTORIZADOS_BY_CURP: the child's persons.
create or replace function usp_readpersonasautorizadascurpnino(p_ccurpnino varchar)
returns table (CvePersonaAutorizada varchar, Nombre varchar) language sql stable as $$
  select r.CvePersonaAutorizada, ins_nombre_persona(r.CvePersonaAutorizada) from ninosresponsable r
  join personasautorizadas p on p.CvePersonaAutorizada = r.CvePersonaAutorizada
  where r.CURPNino = p_ccurpnino order by p.ApellidoPaterno, p.ApellidoMaterno, p.Nombre;
$$;

-- SEARCH_PERSONA_AUTORIZADA_BY_CURP_HUELLA: the person a fingerprint's CURP belongs to, with the
-- tutor of the first child it collects.
create or replace function usp_readpersonaautorizadahuella(p_ccurp varchar)
returns table (CURP varchar, Nombre varchar, CvePersonaAutorizada varchar, NombreAseg varchar, Foto bytea)
language sql stable as $$
  select p.CURP, ins_nombre_persona(p.CvePersonaAutorizada), p.CvePersonaAutorizada,
         (select ins_nombre_asegurado(n.NSS) from ninosresponsable r join ninos n on n.CURPNino = r.CURPNino
          where r.CvePersonaAutorizada = p.CvePersonaAutorizada order by (n.CveEstatus = 3) desc, n.CURPNino limit 1),
         p.Foto
  from personasautorizadas p where p.CURP = p_ccurp;
$$;

-- ===================== Sync =====================
create or replace function usp_readsyncpersonasautorizadas()
returns table (CURP varchar, ApellidoPaterno varchar, ApellidoMaterno varchar, CvePersonaAutorizada varchar,
  Nombre varchar, Calle varchar, NumeroExterior varchar, NumeroInterior varchar, Colonia varchar, CodigoPostal varchar,
  TelefonoCasa varchar, TelefonoTrabajo varchar, Extension varchar, CveEntidadFederativa smallint, CveMunicipio smallint,
  Foto bytea)
language sql stable as $$
  select p.CURP, p.ApellidoPaterno, p.ApellidoMaterno, p.CvePersonaAutorizada, p.Nombre, p.Calle, p.NumeroExterior,
         p.NumeroInterior, p.Colonia, p.CodigoPostal, p.TelefonoCasa, p.TelefonoTrabajo, p.Extension,
         p.CveEntidadFederativa, p.CveMunicipio, p.Foto
  from personasautorizadas p where p.bEnviar is true;
$$;

create or replace function usp_updatesyncpersonasautorizadas(p_cvepersonaautorizada varchar)
returns void language sql as $$
  update personasautorizadas set bEnviar = false where CvePersonaAutorizada = p_cvepersonaautorizada;
$$;

-- ===================== Child - person links =====================
create or replace function usp_createninosresponsable(p_ccurpnino varchar, p_cvepersonaautorizada varchar,
  p_cveparentesco varchar)
returns void language sql as $$
  insert into ninosresponsable (CURPNino, CvePersonaAutorizada, CveParentesco, bEnviar)
  values (p_ccurpnino, p_cvepersonaautorizada, p_cveparentesco, true);
$$;

create or replace function usp_updateninosresponsable(p_ccurpnino varchar, p_ccvepersonaautorizada varchar,
  p_ccveparentesco varchar)
returns void language sql as $$
  update ninosresponsable set CveParentesco = p_ccveparentesco, bEnviar = true
  where CURPNino = p_ccurpnino and CvePersonaAutorizada = p_ccvepersonaautorizada;
$$;

create or replace function usp_readsyncninosresponsable()
returns table (CURPNino varchar, CvePersonaAutorizada varchar, CveParentesco varchar) language sql stable as $$
  select r.CURPNino, r.CvePersonaAutorizada, r.CveParentesco from ninosresponsable r where r.bEnviar is true;
$$;

create or replace function usp_updatesyncninosresponsable(p_curpnino varchar, p_cvepersonaautorizada varchar)
returns void language sql as $$
  update ninosresponsable set bEnviar = false
  where CURPNino = p_curpnino and CvePersonaAutorizada = p_cvepersonaautorizada;
$$;
