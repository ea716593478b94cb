-- Fingerprints of the persons who collect the children (tbl_digitalhuella, by the person's CURP,
-- hand and finger; person type 1 the tutor, 2 an authorised person) and the lookups of the
-- fingerprint door check.
-- DAO: Huella_Digital/HuellaDigitalDao.2.cs.

create or replace function usp_createtbl_digitalhuella(p_ccurp varchar, p_ihuella bytea, p_dfecharegistro timestamp,
  p_icvetipopersona integer, p_bestatus boolean, p_imano integer, p_idedo integer)
returns void language sql as $$
  insert into tbl_digitalhuella (cCurp, iMano, iDedo, iHuella, dFechaRegistro, iCveTipoPersona, bEstatus)
  values (p_ccurp, p_imano, p_idedo, p_ihuella, coalesce(p_dfecharegistro, now()::timestamp(0)), p_icvetipopersona,
          coalesce(p_bestatus, true));
$$;

create or replace function usp_updatetbl_digitalhuella(p_ccurp varchar, p_ihuella bytea, p_dfecharegistro timestamp,
  p_imano integer, p_idedo integer)
returns void language sql as $$
  update tbl_digitalhuella set iHuella = p_ihuella, dFechaRegistro = coalesce(p_dfecharegistro, now()::timestamp(0))
  where cCurp = p_ccurp and iMano = p_imano and iDedo = p_idedo;
$$;

create or replace function usp_deletetbl_digitalhuella(p_ccurp varchar, p_imano integer, p_idedo integer)
returns void language sql as $$
  delete from tbl_digitalhuella where cCurp = p_ccurp and iMano = p_imano and iDedo = p_idedo;
$$;

-- UPDATE_HUELLA_DIGITAL_CURP: a person's CURP changed.
create or replace function usp_updatetbl_digitalhuellacurp(p_ccurp varchar, p_ccurpanterior varchar)
returns void language sql as $$
  update tbl_digitalhuella set cCurp = p_ccurp where cCurp = p_ccurpanterior;
$$;

-- DELETE_HUELLA_DIGITAL_ALL (every start): the fingerprints of persons who no longer collect any
-- child registered, in process or enrolled.
create or replace function usp_deletehuelladigitalall()
returns void language sql as $$
  delete from tbl_digitalhuella h
  where not exists (select 1 from asegurados a join ninos n on n.NSS = a.NSS
                    where a.CURP = h.cCurp and n.CveEstatus in (1, 2, 3))
    and not exists (select 1 from personasautorizadas p
                    join ninosresponsable r on r.CvePersonaAutorizada = p.CvePersonaAutorizada
                    join ninos n on n.CURPNino = r.CURPNino
                    where p.CURP = h.cCurp and n.CveEstatus in (1, 2, 3));
$$;

create or replace function usp_readtbl_digitalhuella()
returns table (cCurp varchar, iHuella bytea, dFechaRegistro timestamp, iCveTipoPersona smallint, bEstatus boolean,
               iMano integer, iDedo integer)
language sql stable as $$
  select h.cCurp, h.iHuella, h.dFechaRegistro, h.iCveTipoPersona::smallint, h.bEstatus, h.iMano, h.iDedo
  from tbl_digitalhuella h order by h.cCurp, h.iMano, h.iDedo;
$$;

create or replace function usp_readtbl_digitalhuellacurp(p_ccurp varchar)
returns table (cCurp varchar, iHuella bytea, dFechaRegistro timestamp, iCveTipoPersona smallint, bEstatus boolean,
               iMano integer, iDedo integer, DescMano varchar, DescDedo varchar)
language sql stable as $$
  select h.cCurp, h.iHuella, h.dFechaRegistro, h.iCveTipoPersona::smallint, h.bEstatus, h.iMano, h.iDedo,
         m.Descripcion, d.Descripcion
  from tbl_digitalhuella h
  left join mano m on m.CveMano = h.iMano
  left join dedo d on d.CveDedo = h.iDedo
  where h.cCurp = p_ccurp order by h.iMano, h.iDedo;
$$;

-- SEARCH_ASEGURADOS_PERSONASAUT: the enrolled children the person with the CURP collects: as their
-- tutor (type 1, key 0) or as an authorised person (type 2, its numeric key).
create or replace function usp_readmenoresaseghuella(p_ccurp varchar)
returns table (ApellidoPaterno varchar, CURPNino varchar, ApellidoMaterno varchar, Nombre varchar,
  FechaNacimiento timestamp, FechaInscripcion timestamp, NSS varchar, Genero varchar, CveEstatus smallint,
  NumeroModificacion smallint, CveTipoPersona smallint, CvePersonaAutorizada smallint)
language sql stable as $$
  select n.ApellidoPaterno, n.CURPNino, n.ApellidoMaterno, n.Nombre, n.FechaNacimiento, n.FechaInscripcion, n.NSS,
         n.Genero, n.CveEstatus, n.NumeroModificacion::smallint, 1::smallint, 0::smallint
  from asegurados a join ninos n on n.NSS = a.NSS
  where a.CURP = p_ccurp and n.CveEstatus = 3
  union all
  select n.ApellidoPaterno, n.CURPNino, n.ApellidoMaterno, n.Nombre, n.FechaNacimiento, n.FechaInscripcion, n.NSS,
         n.Genero, n.CveEstatus, n.NumeroModificacion::smallint, 2::smallint,
         case when p.CvePersonaAutorizada ~ '^[0-9]{1,4}$' then p.CvePersonaAutorizada::smallint end
  from personasautorizadas p
  join ninosresponsable r on r.CvePersonaAutorizada = p.CvePersonaAutorizada
  join ninos n on n.CURPNino = r.CURPNino
  where p.CURP = p_ccurp and n.CveEstatus = 3;
$$;

-- GET_TURNO_SALA_HUELLA: the child's shift and room in force this month.
create or replace function usp_readcargasalaturnomenor(p_ccurp varchar)
returns table (CURPNino varchar, CveTurno varchar, CveNumeroSala varchar, DescTurno varchar, DescSala varchar)
language sql stable as $$
  select s.CURPNino, s.CveTurno, s.CveNumeroSala, t.Descripcion, ins_desc_sala(s.CveNumeroSala)
  from sala_nino_mes(p_ccurp, to_char(now(), 'YYYYMM')) s
  left join turno t on t.CveTurno = s.CveTurno;
$$;
