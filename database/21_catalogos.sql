-- Catalogues for the combos of the forms: delegations, sub-delegations, localities, states,
-- municipalities, marital status, relationships, insurance modalities, withdrawal and
-- cancellation reasons, request priorities, shifts.
-- DAOs: DelegacionDao.2.cs, SubdelegacionDao.2.cs, LocalidadDao.2.cs, EntidadFederativaDao.2.cs,
-- MunicipioDao.2.cs, EstadoCivilDao.2.cs, ParentescoDao.2.cs, ModalidadAseguramientoDao.2.cs,
-- MotivoBajaDao.2.cs, MotivoCancelacionDao.2.cs, PrioridadSolicitudDao.2.cs, TurnoDao.2.cs.

-- ===================== Delegacion =====================
create or replace function usp_readdelegacion()
returns table (CveDelegacion varchar, Descripcion varchar, DescripcionCorta varchar) language sql stable as $$
  select d.CveDelegacion, d.Descripcion, d.DescripcionCorta from delegacion d order by d.Descripcion;
$$;

-- Description first, then the key (GET_DELEGACION, SEARCH_DELEGACION_POR_CVE).
create or replace function usp_readdelegacionesdes(p_ccvedelegacion varchar)
returns table (Descripcion varchar, CveDelegacion varchar, DescripcionCorta varchar) language sql stable as $$
  select d.Descripcion, d.CveDelegacion, d.DescripcionCorta from delegacion d where d.CveDelegacion = p_ccvedelegacion;
$$;

-- ===================== Subdelegacion =====================
create or replace function usp_readsubdelegacionesdes(p_ccvedelegacion varchar, p_ccvesubdelegacion varchar)
returns table (CveDelegacion varchar, CveSubdelegacion varchar, Descripcion varchar, Calle varchar,
               NumeroExterior varchar, NumeroInterior varchar, CodigoPostal varchar, Colonia varchar, Ciudad varchar)
language sql stable as $$
  select s.CveDelegacion, s.CveSubdelegacion, s.Descripcion, s.Calle, s.NumeroExterior, s.NumeroInterior,
         s.CodigoPostal, s.Colonia, s.Ciudad
  from subdelegaciones s where s.CveDelegacion = p_ccvedelegacion and s.CveSubdelegacion = p_ccvesubdelegacion;
$$;

-- ObtenerSubdelegacionSync: every sub-delegation (the catalogue has no send flag).
create or replace function usp_readsyncsubdelegaciones()
returns table (CveDelegacion varchar, CveSubdelegacion varchar, Descripcion varchar, Calle varchar,
               NumeroExterior varchar, NumeroInterior varchar, CodigoPostal varchar, Colonia varchar, Ciudad varchar)
language sql stable as $$
  select s.CveDelegacion, s.CveSubdelegacion, s.Descripcion, s.Calle, s.NumeroExterior, s.NumeroInterior,
         s.CodigoPostal, s.Colonia, s.Ciudad
  from subdelegaciones s order by s.CveDelegacion, s.CveSubdelegacion;
$$;

-- ===================== Localidad =====================
create or replace function usp_readlocalidadesdes(p_ccvedelegacion varchar, p_ccvelocalidad varchar)
returns table (CveLocalidad varchar, CveDelegacion varchar, Descripcion varchar) language sql stable as $$
  select l.CveLocalidad, l.CveDelegacion, l.Descripcion from localidad l
  where l.CveDelegacion = p_ccvedelegacion and l.CveLocalidad = p_ccvelocalidad;
$$;

-- ===================== EntidadFederativa, Municipio =====================
create or replace function usp_readentidadfederativa()
returns table (CveEntidadFederativa smallint, Descripcion varchar) language sql stable as $$
  select e.CveEntidadFederativa, e.Descripcion from entidadfederativa e order by e.CveEntidadFederativa;
$$;

-- The state key comes as text.
create or replace function usp_readmunicipio(p_icveentidadfederativa varchar)
returns table (CveMunicipio smallint, CveEntidadFederativa smallint, Descripcion varchar) language sql stable as $$
  select m.CveMunicipio, m.CveEntidadFederativa, m.Descripcion from municipio m
  where trim(p_icveentidadfederativa) ~ '^[0-9]+$' and m.CveEntidadFederativa = trim(p_icveentidadfederativa)::smallint
  order by m.Descripcion;
$$;

-- ===================== EstadoCivil, Parentesco, ModalidadAseguramiento =====================
create or replace function usp_readestadocivil()
returns table (CveEstadoCivil varchar, Descripcion varchar) language sql stable as $$
  select e.CveEstadoCivil, e.Descripcion from estadocivil e order by e.CveEstadoCivil;
$$;

-- Relationships that apply to the insured person (tutor) of a child.
create or replace function usp_readparentescoaplicaaseg()
returns table (CveParentesco varchar, Descripcion varchar) language sql stable as $$
  select p.CveParentesco, p.Descripcion from parentesco p where p.AplicaAsegurado is true order by p.CveParentesco;
$$;

-- Relationships that apply to an authorised person.
create or replace function usp_readparentescoaplicaaut()
returns table (CveParentesco varchar, Descripcion varchar) language sql stable as $$
  select p.CveParentesco, p.Descripcion from parentesco p where p.AplicaAutorizado is true order by p.CveParentesco;
$$;

create or replace function usp_readmodalidadaseguramiento(p_ccvemodalidad varchar)
returns table (Descripcion varchar, CveModalidad varchar) language sql stable as $$
  select m.Descripcion, m.CveModalidad from modalidadaseguramiento m where m.CveModalidad = p_ccvemodalidad;
$$;

-- ===================== MotivoBaja, MotivoCancelacion, PrioridadSolicitud =====================
create or replace function usp_readmotivobaja()
returns table (CveMotivoBaja varchar, Descripcion varchar) language sql stable as $$
  select m.CveMotivoBaja, m.Descripcion from motivobaja m order by m.CveMotivoBaja;
$$;

create or replace function usp_readmotivocancelacion()
returns table (iIdMotivoCancelacion smallint, cNombre varchar, bActivo boolean) language sql stable as $$
  select m.iIdMotivoCancelacion, m.cNombre, m.bActivo from tbl_catmotivocancelacion m order by m.iIdMotivoCancelacion;
$$;

create or replace function usp_readprioridadessolicitud()
returns table (iId integer, cDescripcion varchar, iPrioridad integer, bActivo boolean) language sql stable as $$
  select p.iId, p.cDescripcion, p.iPrioridad, p.bActivo from tbl_catprioridadsolicitud p order by p.iPrioridad, p.iId;
$$;

-- ===================== Turno =====================
create or replace function usp_readturno()
returns table (CveTurno varchar, Descripcion varchar) language sql stable as $$
  select t.CveTurno, t.Descripcion from turno t order by t.CveTurno;
$$;

create or replace function usp_createturno(p_ccveturno varchar, p_cdescripcion varchar)
returns void language sql as $$
  insert into turno (CveTurno, Descripcion) values (p_ccveturno, p_cdescripcion);
$$;

create or replace function usp_readturnoget(p_cdescripcion varchar)
returns table (CveTurno varchar) language sql stable as $$
  select t.CveTurno from turno t where upper(trim(t.Descripcion)) = upper(trim(p_cdescripcion));
$$;
