-- Access control: persons, profiles, permissions, privileges, identities (users) and the OID factory.
-- DAOs: AccesoComun/IdentidadDao.cs, OIDFactoryDao.2.cs, PerfilDao.2.cs, PermisoDao.2.cs,
-- PersonaDao.2.cs, PrivilegioDao.2.cs. Text compares follow SQL Server's case-insensitive default
-- collation (upper(trim(...))); passwords are compared as stored.

-- ===================== OID factory =====================
-- CREATE_OIDFactory: ExecuteScalar().ToString(): the next OID of the factory.
create or replace function usp_createoidfactory()
returns bigint language sql as $$
  insert into oidfactory (Fecha) values (now()) returning OID;
$$;

-- ===================== Personas =====================
create or replace function usp_createpersonas(
  p_coidpersona varchar, p_cstrnombre varchar, p_cstrap_pat varchar, p_cstrap_mat varchar,
  p_cstremail varchar, p_dtfecalta timestamp)
returns void language sql as $$
  insert into personas (OIDPersona, strNombre, strAp_pat, strAp_mat, strEmail, dtFecAlta)
  values (p_coidpersona, p_cstrnombre, p_cstrap_pat, p_cstrap_mat, p_cstremail, p_dtfecalta);
$$;

-- SEARCH_PERSONA_BY_DATOS_PERSONA: the persons whose name parts equal the ones given; a null or
-- empty part (or OID) does not filter, so all nulls list every person (frmBuscaPersona).
create or replace function usp_readpersonasall(
  p_cstrap_pat varchar default null, p_cstrap_mat varchar default null,
  p_cstrnombre varchar default null, p_coidpersona varchar default null)
returns table (OIDPersona varchar, strNombre varchar, strAp_pat varchar, strAp_mat varchar,
               strEmail varchar, dtFecAlta timestamp)
language sql stable as $$
  select p.OIDPersona, p.strNombre, p.strAp_pat, p.strAp_mat, p.strEmail, p.dtFecAlta
  from personas p
  where (coalesce(trim(p_cstrap_pat), '') = '' or upper(trim(p.strAp_pat)) = upper(trim(p_cstrap_pat)))
    and (coalesce(trim(p_cstrap_mat), '') = '' or upper(trim(p.strAp_mat)) = upper(trim(p_cstrap_mat)))
    and (coalesce(trim(p_cstrnombre), '') = '' or upper(trim(p.strNombre)) = upper(trim(p_cstrnombre)))
    and (coalesce(trim(p_coidpersona), '') = '' or p.OIDPersona = p_coidpersona)
  order by p.strNombre, p.strAp_pat, p.strAp_mat;
$$;

create or replace function usp_readpersonasgetbyoid(p_coidpersona varchar)
returns table (OIDPersona varchar, strNombre varchar, strAp_pat varchar, strAp_mat varchar,
               strEmail varchar, dtFecAlta timestamp)
language sql stable as $$
  select p.OIDPersona, p.strNombre, p.strAp_pat, p.strAp_mat, p.strEmail, p.dtFecAlta
  from personas p where p.OIDPersona = p_coidpersona;
$$;

-- SAERCH_PERSONA: OID and full name of every person (combo lists).
create or replace function usp_readpersonasdv()
returns table (OIDPersona varchar, NombreCompleto varchar)
language sql stable as $$
  select p.OIDPersona,
         trim(concat_ws(' ', nullif(trim(p.strNombre), ''), nullif(trim(p.strAp_pat), ''), nullif(trim(p.strAp_mat), '')))::varchar
  from personas p
  order by 2;
$$;

create or replace function usp_readpersonascountoid(p_coidpersona varchar)
returns bigint language sql stable as $$
  select count(*) from personas where OIDPersona = p_coidpersona;
$$;

create or replace function usp_deletepersonas(p_coidpersona varchar)
returns void language sql as $$
  delete from personas where OIDPersona = p_coidpersona;
$$;

create or replace function usp_updatepersonas(
  p_ddtfecalta timestamp, p_coidpersona varchar, p_cstrnombre varchar, p_cstrap_pat varchar,
  p_cstrap_mat varchar, p_cstremail varchar)
returns void language sql as $$
  update personas
     set strNombre = p_cstrnombre, strAp_pat = p_cstrap_pat, strAp_mat = p_cstrap_mat,
         strEmail = p_cstremail, dtFecAlta = coalesce(p_ddtfecalta, dtFecAlta)
   where OIDPersona = p_coidpersona;
$$;

-- ===================== Perfiles =====================
create or replace function usp_createperfiles(p_coidperfil varchar, p_cstrdescripcion varchar, p_iblnispermanente smallint)
returns void language sql as $$
  insert into perfiles (OIDPerfil, strDescripcion, blnIsPermanente)
  values (p_coidperfil, p_cstrdescripcion, p_iblnispermanente);
$$;

-- EXISTS_PERFIL_BY_DESC: the profiles with this description (a new profile may not repeat one).
create or replace function usp_readperfilesexiste(p_cstrdescripcion varchar)
returns table (OIDPerfil varchar, strDescripcion varchar, blnIsPermanente smallint)
language sql stable as $$
  select p.OIDPerfil, p.strDescripcion, p.blnIsPermanente
  from perfiles p
  where upper(trim(p.strDescripcion)) = upper(trim(p_cstrdescripcion));
$$;

create or replace function usp_readperfilesgetdv()
returns table (OIDPerfil varchar, strDescripcion varchar, blnIsPermanente smallint)
language sql stable as $$
  select p.OIDPerfil, p.strDescripcion, p.blnIsPermanente from perfiles p order by p.strDescripcion;
$$;

-- SEARCH_PERFILES_BY_PERSONA: the users (identity + person + profile); null or empty filters do
-- not filter, the name parts and the login match from their start.
create or replace function usp_readperfilesgetperfilesdv(
  p_cstrap_pat varchar default null, p_cstrap_mat varchar default null,
  p_cstrnombre varchar default null, p_cstrlogin varchar default null)
returns table (strDescripcion varchar, strNombre varchar, strAp_pat varchar, strAp_mat varchar,
               strLogin varchar, strPwd varchar, dtTiempoVida timestamp)
language sql stable as $$
  select pf.strDescripcion, pe.strNombre, pe.strAp_pat, pe.strAp_mat, i.strLogin, i.strPwd, i.dtTiempoVida
  from identidad i
  join personas pe on pe.OIDPersona = i.OIDPersona
  left join perfiles pf on pf.OIDPerfil = i.OIDPerfil
  where (coalesce(trim(p_cstrap_pat), '') = '' or upper(pe.strAp_pat) like upper(trim(p_cstrap_pat)) || '%')
    and (coalesce(trim(p_cstrap_mat), '') = '' or upper(pe.strAp_mat) like upper(trim(p_cstrap_mat)) || '%')
    and (coalesce(trim(p_cstrnombre), '') = '' or upper(pe.strNombre) like upper(trim(p_cstrnombre)) || '%')
    and (coalesce(trim(p_cstrlogin), '') = '' or upper(i.strLogin) like upper(trim(p_cstrlogin)) || '%')
  order by pe.strNombre, pe.strAp_pat, pe.strAp_mat;
$$;

create or replace function usp_updateperfiles(p_iblnispermanente smallint, p_coidperfil varchar, p_cstrdescripcion varchar)
returns void language sql as $$
  update perfiles set strDescripcion = p_cstrdescripcion, blnIsPermanente = p_iblnispermanente
   where OIDPerfil = p_coidperfil;
$$;

-- ===================== Permisos, privilegios =====================
create or replace function usp_createpermisos(p_coidpermiso varchar, p_cstrdescripcion varchar)
returns void language sql as $$
  insert into permisos (OIDPermiso, strDescripcion) values (p_coidpermiso, p_cstrdescripcion);
$$;

create or replace function usp_readpermisos()
returns table (OIDPermiso varchar, strDescripcion varchar, MergeIndex smallint)
language sql stable as $$
  select p.OIDPermiso, p.strDescripcion, p.MergeIndex from permisos p order by p.MergeIndex, p.OIDPermiso;
$$;

create or replace function usp_readpermisosgetall()
returns table (OIDPermiso varchar, strDescripcion varchar)
language sql stable as $$
  select p.OIDPermiso, p.strDescripcion from permisos p order by p.strDescripcion;
$$;

-- SEARCH_PERMISOS_BY_PERFIL: the menu indexes the profile is granted (login loads them).
create or replace function usp_readpermisosbyperfil(p_coidperfil varchar)
returns table (MergeIndex smallint)
language sql stable as $$
  select distinct pm.MergeIndex
  from privilegios pr join permisos pm on pm.OIDPermiso = pr.OIDPermiso
  where pr.OIDPerfil = p_coidperfil
  order by 1;
$$;

create or replace function usp_createprivilegios(p_coidperfil varchar, p_coidgrupo varchar, p_coidpermiso varchar)
returns void language sql as $$
  insert into privilegios (OIDPerfil, OIDGrupo, OIDPermiso) values (p_coidperfil, p_coidgrupo, p_coidpermiso);
$$;

create or replace function usp_readprivilegioscountbyllave(p_coidperfil varchar, p_coidgrupo varchar, p_coidpermiso varchar)
returns bigint language sql stable as $$
  select count(*) from privilegios
   where OIDPerfil = p_coidperfil and OIDGrupo is not distinct from p_coidgrupo and OIDPermiso = p_coidpermiso;
$$;

create or replace function usp_readprivilegiosdv()
returns table (OIDPermiso varchar, OIDPerfil varchar, DescripcionPermiso varchar, DescripcionPerfil varchar)
language sql stable as $$
  select pr.OIDPermiso, pr.OIDPerfil, pm.strDescripcion, pf.strDescripcion
  from privilegios pr
  left join permisos pm on pm.OIDPermiso = pr.OIDPermiso
  left join perfiles pf on pf.OIDPerfil = pr.OIDPerfil
  order by pf.strDescripcion, pm.strDescripcion;
$$;

-- ===================== Identidad (users) =====================
create or replace function usp_createidentidad(
  p_coidpersona varchar, p_coidperfil varchar, p_cstrlogin varchar, p_cstrpwd varchar,
  p_dttiempovida timestamp, p_cblnisactivo varchar, p_cdtfecpwd varchar)
returns void language sql as $$
  insert into identidad (OIDPersona, OIDPerfil, strLogin, strPwd, dtTiempoVida, blnIsActivo, dtFecPwd)
  values (p_coidpersona, p_coidperfil, p_cstrlogin, p_cstrpwd, p_dttiempovida, p_cblnisactivo, p_cdtfecpwd);
$$;

create or replace function usp_deleteidentidadallrows(p_coidpersona varchar)
returns void language sql as $$
  delete from identidad where OIDPersona = p_coidpersona;
$$;

-- COUNT_PERSONA: a person has at most one user.
create or replace function usp_readidentidadcountbypersona(p_coidpersona varchar)
returns bigint language sql stable as $$
  select count(*) from identidad where OIDPersona = p_coidpersona;
$$;

-- COUNT_IDENTIDAD_LOGIN: users holding this login.
create or replace function usp_readidentidadcountbylogin(p_cstrlogin varchar)
returns bigint language sql stable as $$
  select count(*) from identidad where upper(trim(strLogin)) = upper(trim(p_cstrlogin));
$$;

-- COUNT_PERSONA_LOGIN: users of other persons holding this login (0 lets the person keep or take it).
create or replace function usp_readidentidadcountbyloginpersona(p_coidpersona varchar, p_cstrlogin varchar)
returns bigint language sql stable as $$
  select count(*) from identidad
   where upper(trim(strLogin)) = upper(trim(p_cstrlogin)) and OIDPersona is distinct from p_coidpersona;
$$;

-- GET_BY_LOGIN: the user with this login and password (exactly one row lets in).
create or replace function usp_readidentidadgetbylogin(p_cstrlogin varchar, p_cstrpwd varchar)
returns table (OIDPerfil varchar, OIDPersona varchar, strLogin varchar, strPwd varchar,
               dtTiempoVida timestamp, blnIsActivo varchar, dtFecPwd varchar)
language sql stable as $$
  select i.OIDPerfil, i.OIDPersona, i.strLogin, i.strPwd, i.dtTiempoVida, i.blnIsActivo, i.dtFecPwd
  from identidad i
  where upper(trim(i.strLogin)) = upper(trim(p_cstrlogin)) and i.strPwd = p_cstrpwd;
$$;

-- UPDATE_IDENTIDAD: the person's user (one per person) takes the new profile, login and password.
create or replace function usp_updateidentidad(
  p_ddttiempovida timestamp, p_coidpersona varchar, p_coidperfil varchar, p_cstrlogin varchar,
  p_cstrpwd varchar, p_cblnisactivo varchar, p_cdtfecpwd varchar)
returns void language sql as $$
  update identidad
     set OIDPerfil = p_coidperfil, strLogin = p_cstrlogin, strPwd = p_cstrpwd,
         dtTiempoVida = p_ddttiempovida, blnIsActivo = p_cblnisactivo, dtFecPwd = p_cdtfecpwd
   where OIDPersona = p_coidpersona;
$$;
