-- Credentials (the cards the tutor and the authorised persons show at the door): issue, cancel,
-- print and list them, and the card's link to the authorised person it names.
-- DAOs: CredencialDao.2.cs, CredencialResponsableDao.2.cs. A credential is keyed by the child's
-- CURP and a folio per child; person type 1 is the tutor (the insured person), 2 an authorised
-- person (credencialresponsable names which). Status 8 is a withdrawn card (Constants.ECredencial).

-- ===================== Writes =====================
-- CREATE_OIDCLAVE_CREDENCIAL: the child's next folio.
create or replace function usp_readcredencialid(p_ccurpnino varchar)
returns integer language sql stable as $$
  select (coalesce(max(c.Folio), 0) + 1)::integer from credenciales c where c.CURPNino = p_ccurpnino;
$$;

create or replace function usp_createcredencial(p_ccurpnino varchar, p_ifolio smallint, p_cpuedeimprimirse boolean,
  p_ccveestatus integer, p_ccvetipopersona integer, p_inumerocredencial integer default null, p_pfoto bytea default null)
returns void language sql as $$
  insert into credenciales (CURPNino, Folio, FechaEmision, PuedeImprimirse, CveEstatus, CveTipoPersona, NumeroCredencial,
                            Foto, bEnviar)
  values (p_ccurpnino, p_ifolio, now()::timestamp(0), p_cpuedeimprimirse, p_ccveestatus, p_ccvetipopersona,
          p_inumerocredencial, p_pfoto, true);
$$;

create or replace function usp_updatecredencial(p_ccurpnino varchar, p_ifolio smallint, p_pfoto bytea default null,
  p_icveestatus integer default null, p_icvetipopersona integer default null, p_inumerocredencial integer default null,
  p_dfechaemision timestamp default null, p_lpuedeimprimirse boolean default null)
returns void language sql as $$
  update credenciales set Foto = coalesce(p_pfoto, Foto), CveEstatus = coalesce(p_icveestatus, CveEstatus),
         CveTipoPersona = coalesce(p_icvetipopersona, CveTipoPersona),
         NumeroCredencial = coalesce(p_inumerocredencial, NumeroCredencial),
         FechaEmision = coalesce(p_dfechaemision, FechaEmision),
         PuedeImprimirse = coalesce(p_lpuedeimprimirse, PuedeImprimirse), bEnviar = true
  where CURPNino = p_ccurpnino and Folio = p_ifolio;
$$;

-- UPDATE_ESTATUS_CREDENCIAL: every card of the child takes the status (withdrawn, 8, when none is
-- given: the start-up's withdrawals send a DTO started null).
create or replace function usp_updatecredencialestatus(p_ccurpnino varchar, p_icveestatus integer default null)
returns void language sql as $$
  update credenciales set CveEstatus = coalesce(p_icveestatus, 8), bEnviar = true where CURPNino = p_ccurpnino;
$$;

create or replace function usp_updatecredencialestatusespecifica(p_ccurpnino varchar, p_icveestatus integer, p_ifolio integer)
returns void language sql as $$
  update credenciales set CveEstatus = p_icveestatus, bEnviar = true where CURPNino = p_ccurpnino and Folio = p_ifolio;
$$;

create or replace function usp_createcredencialresponsable(p_ifolio integer, p_ccurpnino varchar,
  p_ccvepersonaautorizada varchar)
returns void language sql as $$
  insert into credencialresponsable (Folio, CURPNino, CvePersonaAutorizada, bEnviar)
  values (p_ifolio, p_ccurpnino, p_ccvepersonaautorizada, true);
$$;

-- ===================== Reads =====================
create or replace function usp_readcredencialall(p_ccurpnino varchar, p_ifolio smallint)
returns table (CURPNino varchar, Folio smallint, FechaEmision timestamp, PuedeImprimirse boolean, CveEstatus smallint,
  CveTipoPersona smallint, NumeroCredencial integer, Foto bytea)
language sql stable as $$
  select c.CURPNino, c.Folio, c.FechaEmision, c.PuedeImprimirse, c.CveEstatus, c.CveTipoPersona, c.NumeroCredencial, c.Foto
  from credenciales c where c.CURPNino = p_ccurpnino and c.Folio = p_ifolio;
$$;

create or replace function usp_readcredencialesnino(p_ccurpnino varchar)
returns table (CURPNino varchar, Folio smallint, FechaEmision timestamp, PuedeImprimirse boolean, CveEstatus smallint,
  CveTipoPersona smallint, NumeroCredencial integer, Foto bytea)
language sql stable as $$
  select c.CURPNino, c.Folio, c.FechaEmision, c.PuedeImprimirse, c.CveEstatus, c.CveTipoPersona, c.NumeroCredencial, c.Foto
  from credenciales c where c.CURPNino = p_ccurpnino order by c.Folio;
$$;

-- GET_FOLIO_CREDENCIAL_HD: the child's card in force (not withdrawn) of that person type, latest.
create or replace function usp_readcredencialeshuella(p_ccurp varchar, p_ctipopersona smallint)
returns table (CURPNino varchar, Folio smallint, FechaEmision timestamp, PuedeImprimirse boolean, CveEstatus smallint,
  CveTipoPersona smallint, NumeroCredencial smallint, Foto bytea)
language sql stable as $$
  select c.CURPNino, c.Folio, c.FechaEmision, c.PuedeImprimirse, c.CveEstatus, c.CveTipoPersona,
         c.NumeroCredencial::smallint, c.Foto
  from credenciales c
  where c.CURPNino = p_ccurp and c.CveTipoPersona = p_ctipopersona and coalesce(c.CveEstatus, 0) <> 8
  order by c.Folio desc limit 1;
$$;

create or replace function usp_readcredencialfolio(p_ifolio smallint, p_ccurpnino varchar)
returns table (Folio smallint, CURPNino varchar, FechaEmision timestamp, PuedeImprimirse boolean, CveEstatus smallint,
  CveTipoPersona smallint, CvePersonaAutorizada varchar)
language sql stable as $$
  select c.Folio, c.CURPNino, c.FechaEmision, c.PuedeImprimirse, c.CveEstatus, c.CveTipoPersona,
         (select r.CvePersonaAutorizada from credencialresponsable r where r.CURPNino = c.CURPNino and r.Folio = c.Folio
          limit 1)
  from credenciales c where c.CURPNino = p_ccurpnino and c.Folio = p_ifolio;
$$;

-- GET_CLAVE_PERSONA_AUTORIZADA: the person a card names.
create or replace function usp_readcredencialescvepersona(p_ccurpnino varchar, p_ifolio smallint)
returns table (CvePersonaAutorizada varchar) language sql stable as $$
  select r.CvePersonaAutorizada from credencialresponsable r where r.CURPNino = p_ccurpnino and r.Folio = p_ifolio;
$$;

-- The holder of a card: the child's tutor (type 1) or the authorised person given.
create or replace function ins_titular(p_tipo integer, p_curpnino varchar, p_nss varchar, p_cvepersona varchar)
returns table (ApellidoPaterno varchar, ApellidoMaterno varchar, Nombre varchar, CURP varchar, Foto bytea)
language sql stable as $$
  select a.ApellidoPaterno, a.ApellidoMaterno, a.Nombre, a.CURP, a.Foto from asegurados a
  where coalesce(p_tipo, 1) = 1
    and a.NSS = coalesce(nullif(trim(p_nss), ''), (select n.NSS from ninos n where n.CURPNino = p_curpnino))
  union all
  select p.ApellidoPaterno, p.ApellidoMaterno, p.Nombre, p.CURP, p.Foto from personasautorizadas p
  where p_tipo = 2 and p.CvePersonaAutorizada = p_cvepersona;
$$;

-- GET_CREDENCIAL_DATO: what a card prints: the holder, the unit and its director, the child.
create or replace function usp_readcredencialdato(p_ccvetipopersona integer, p_ccurpnino varchar,
  p_ccvenumerounidad varchar default null, p_ccvedelegacion varchar default null, p_cnss varchar default null,
  p_ccvepersonaautorizada varchar default null)
returns table (ApellidoPaternoAsegurado varchar, ApellidoMaternoAsegurado varchar, NombreAsegurado varchar,
  CURPAsegurado varchar, CveEsquema varchar, NombreGuarderia varchar, NombreDirectora varchar, NombreNino varchar)
language sql stable as $$
  select t.ApellidoPaterno, t.ApellidoMaterno, t.Nombre, t.CURP, u.CveEsquema, u.Nombre, u.Directora,
         sala_nombre_nino(p_ccurpnino)
  from ins_titular(p_ccvetipopersona, p_ccurpnino, p_cnss, p_ccvepersonaautorizada) t
  left join lateral (select * from unidad x
                     where (coalesce(p_ccvenumerounidad, '') = '' or x.CveNumeroUnidad = p_ccvenumerounidad)
                       and (coalesce(p_ccvedelegacion, '') = '' or x.CveDelegacion = p_ccvedelegacion) limit 1) u on true;
$$;

-- GET_FOTO_CREDENCIAL: the same for a card by its folio, with the card's photo (else the holder's).
create or replace function usp_readcredencialnino(p_ccurpnino varchar, p_ifolio smallint,
  p_ccvenumerounidad varchar default null, p_ccvedelegacion varchar default null, p_icvetipopersona integer default null)
returns table (ApellidoPaternoAsegurado varchar, ApellidoMaternoAsegurado varchar, NombreAsegurado varchar,
  CURPAsegurado varchar, Foto bytea, CveEsquema varchar, NombreGuarderia varchar, NombreDirectora varchar,
  NombreNino varchar)
language sql stable as $$
  select t.ApellidoPaterno, t.ApellidoMaterno, t.Nombre, t.CURP, coalesce(c.Foto, t.Foto), u.CveEsquema, u.Nombre,
         u.Directora, sala_nombre_nino(c.CURPNino)
  from credenciales c
  cross join lateral ins_titular(coalesce(p_icvetipopersona, c.CveTipoPersona), c.CURPNino, null,
    (select r.CvePersonaAutorizada from credencialresponsable r where r.CURPNino = c.CURPNino and r.Folio = c.Folio limit 1)) t
  left join lateral (select * from unidad x
                     where (coalesce(p_ccvenumerounidad, '') = '' or x.CveNumeroUnidad = p_ccvenumerounidad)
                       and (coalesce(p_ccvedelegacion, '') = '' or x.CveDelegacion = p_ccvedelegacion) limit 1) u on true
  where c.CURPNino = p_ccurpnino and c.Folio = p_ifolio;
$$;

-- SEARCH_PERSONAS_BY_CURP: the child's tutor and authorised persons, each with its latest card
-- (folio null where it has none).
create or replace function usp_readcredencialpersona(p_ccurpnino varchar)
returns table (NombreAsegurado varchar, Parentesco varchar, DescEstatus varchar, Folio smallint, CveEstatus smallint,
  CveTipoPersona smallint, NSSCvePersonaAutorizada varchar, NSS varchar, CvePersonaAutorizada varchar, CURPNino varchar)
language sql stable as $$
  select ins_nombre_asegurado(n.NSS), pa.Descripcion, es.Descripcion, c.Folio, c.CveEstatus, 1::smallint, n.NSS, n.NSS,
         null::varchar, n.CURPNino
  from ninos n
  left join asegurados a on a.NSS = n.NSS
  left join parentesco pa on pa.CveParentesco = a.CveParentesco
  left join lateral (select * from credenciales x where x.CURPNino = n.CURPNino and x.CveTipoPersona = 1
                     order by x.Folio desc limit 1) c on true
  left join estatus es on es.CveEstatus = c.CveEstatus
  where n.CURPNino = p_ccurpnino
  union all
  select ins_nombre_persona(r.CvePersonaAutorizada), pa.Descripcion, es.Descripcion, c.Folio, c.CveEstatus, 2::smallint,
         r.CvePersonaAutorizada, n.NSS, r.CvePersonaAutorizada, r.CURPNino
  from ninosresponsable r
  join ninos n on n.CURPNino = r.CURPNino
  left join parentesco pa on pa.CveParentesco = r.CveParentesco
  left join lateral (select x.* from credenciales x join credencialresponsable y on y.CURPNino = x.CURPNino
                     and y.Folio = x.Folio and y.CvePersonaAutorizada = r.CvePersonaAutorizada
                     where x.CURPNino = r.CURPNino order by x.Folio desc limit 1) c on true
  left join estatus es on es.CveEstatus = c.CveEstatus
  where r.CURPNino = p_ccurpnino;
$$;

-- GET_NINO_ASEGURADO_BY_CURP: the child's tutor as holder of the tutor's card (its name twice:
-- insured person and responsible) and relationship.
create or replace function usp_readninoasegurado(p_ccurpnino varchar)
returns table (NombreAsegurado varchar, NombreResponsable varchar, Parentesco varchar) language sql stable as $$
  select ins_nombre_asegurado(n.NSS), ins_nombre_asegurado(n.NSS), pa.Descripcion
  from ninos n join asegurados a on a.NSS = n.NSS
  left join parentesco pa on pa.CveParentesco = a.CveParentesco
  where n.CURPNino = p_ccurpnino;
$$;

-- GET_NINO_RESPONSABLE_BY_CVECURP: the child's tutor, the authorised person and its relationship.
create or replace function usp_readninoresponsablebycve(p_ccvepersonaautorizada varchar, p_ccurpnino varchar)
returns table (NombreAsegurado varchar, NombreResponsable varchar, Parentesco varchar, CvePersonaAutorizada varchar)
language sql stable as $$
  select ins_nombre_asegurado(n.NSS), ins_nombre_persona(r.CvePersonaAutorizada), pa.Descripcion, r.CvePersonaAutorizada
  from ninosresponsable r join ninos n on n.CURPNino = r.CURPNino
  left join parentesco pa on pa.CveParentesco = r.CveParentesco
  where r.CURPNino = p_ccurpnino and r.CvePersonaAutorizada = p_ccvepersonaautorizada;
$$;

-- ===================== Sync =====================
create or replace function usp_readsynccredenciales()
returns table (CURPNino varchar, Folio smallint, FechaEmision timestamp, PuedeImprimirse boolean, CveEstatus smallint,
  CveTipoPersona smallint, NumeroCredencial integer, Foto bytea)
language sql stable as $$
  select c.CURPNino, c.Folio, c.FechaEmision, c.PuedeImprimirse, c.CveEstatus, c.CveTipoPersona, c.NumeroCredencial, c.Foto
  from credenciales c where c.bEnviar is true;
$$;

create or replace function usp_readsynccredencialresponsable()
returns table (Folio smallint, CURPNino varchar, CvePersonaAutorizada varchar) language sql stable as $$
  select r.Folio, r.CURPNino, r.CvePersonaAutorizada from credencialresponsable r where r.bEnviar is true;
$$;
