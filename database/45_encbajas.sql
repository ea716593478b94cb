-- The withdrawal survey: the programme made for a withdrawal (tbl_encbajaprogramacion, keyed by the
-- request Anio/Folio), the director's questionnaire (categories and questions) and its answers.
-- DAOs: EncBajas/EncBajaProgramacionDao.cs, EncBajaRespuestaDao.cs, EncBajaCatCategoriaPreguntaDao.cs.
-- The director answers within five days of the withdrawal (the alarm shows the days left, "Hoy"
-- on the last one).

create or replace function enc_vence(p_baja timestamp)
returns date language sql immutable as $$ select (p_baja::date + 5); $$;

-- CREATE_PROGRAMACION: the new programme's Id.
create or replace function usp_encbaja_createprogramacion(p_ianio smallint, p_ifolio numeric, p_dbaja timestamp,
  p_ccvemotivobaja varchar, p_bcapturadadirectora boolean default null, p_dcapturadirectora timestamp default null)
returns integer language sql as $$
  insert into tbl_encbajaprogramacion (Anio, Folio, Baja, CveMotivoBaja, CapturadaDirectora, CapturaDirectora, bEnviar)
  values (p_ianio, p_ifolio, p_dbaja, p_ccvemotivobaja, coalesce(p_bcapturadadirectora, false), p_dcapturadirectora, true)
  returning Id;
$$;

-- ACTUALIZAR_PROGRAMACION: the values left out keep what the row holds.
create or replace function usp_encbaja_updateprogramacion(p_iid integer, p_ianio smallint default null,
  p_ifolio numeric default null, p_dbaja timestamp default null, p_ccvemotivobaja varchar default null,
  p_bcapturadadirectora boolean default null, p_dcapturadirectora timestamp default null)
returns void language sql as $$
  update tbl_encbajaprogramacion
     set Anio = coalesce(p_ianio, Anio), Folio = coalesce(p_ifolio, Folio), Baja = coalesce(p_dbaja, Baja),
         CveMotivoBaja = coalesce(p_ccvemotivobaja, CveMotivoBaja),
         CapturadaDirectora = coalesce(p_bcapturadadirectora, CapturadaDirectora),
         CapturaDirectora = coalesce(p_dcapturadirectora, CapturaDirectora), bEnviar = true
   where Id = p_iid;
$$;

-- SEARCH_ALARMA_PROGRAMACION: the surveys the director has still to answer, while in time.
create or replace function usp_encbaja_readalarmaencuestabajas()
returns table (Id integer, Anio smallint, Folio numeric, Baja timestamp, CveMotivoBaja varchar,
               CapturadaDirectora boolean, CapturaDirectora timestamp, Vencimiento varchar)
language sql stable as $$
  select p.Id, p.Anio, p.Folio, p.Baja, p.CveMotivoBaja, coalesce(p.CapturadaDirectora, false), p.CapturaDirectora,
         (case when enc_vence(p.Baja) = current_date then 'Hoy'
               when enc_vence(p.Baja) - current_date = 1 then '1 día'
               else (enc_vence(p.Baja) - current_date)::text || ' días' end)::varchar
  from tbl_encbajaprogramacion p
  where not coalesce(p.CapturadaDirectora, false) and p.Baja::date <= current_date and enc_vence(p.Baja) >= current_date
  order by p.Baja, p.Id;
$$;

-- READ_PROGRAMACION_CORREO: the insured person to write to about the withdrawal.
create or replace function usp_encbaja_readprogramacioncorreo(p_iidencbajaprogramacion integer)
returns table (IdEncBajaProgramacion integer, AseApellidoPaterno varchar, AseApellidoMaterno varchar, AseNombre varchar,
               AseCorreoElectronico varchar, FechaBaja timestamp, MotBajDescripcion varchar)
language sql stable as $$
  select p.Id, a.ApellidoPaterno, a.ApellidoMaterno, a.Nombre, a.CorreoElectronico, p.Baja, m.Descripcion
  from tbl_encbajaprogramacion p
  left join solicitudes s on s.Anio = p.Anio and s.Folio = p.Folio
  left join ninos n on n.CURPNino = s.CURPNino
  left join asegurados a on a.NSS = n.NSS
  left join motivobaja m on m.CveMotivoBaja = p.CveMotivoBaja
  where p.Id = p_iidencbajaprogramacion;
$$;

-- GET_CUESTIONARIO_DIRECTORA: every question of every category, in order.
create or replace function usp_encbaja_readcuestionariodirectora()
returns table (IdReactivo integer, OrdenCategoria smallint, Categoria varchar, OrdenPregunta smallint, Pregunta varchar,
               Excluyente boolean, TipoRespuesta smallint)
language sql stable as $$
  select cp.IdCategoriaPregunta, c.Orden, c.Categoria, q.Orden, q.Pregunta, q.Excluyente, q.TipoRespuesta
  from tbl_encbajacategoriapregunta cp
  join tbl_encbajacategoria c on c.IdCategoria = cp.IdCategoria
  join tbl_encbajapregunta q on q.IdPregunta = cp.IdPregunta
  order by c.Orden, q.Orden;
$$;

create or replace function usp_encbaja_createrespuesta(p_iidprogramacion integer, p_iidcategoriapregunta integer,
  p_brespuesta boolean default null, p_crespuestaabierta varchar default null)
returns void language sql as $$
  insert into tbl_encbajarespuesta (IdProgramacion, IdCategoriaPregunta, Respuesta, RespuestaAbierta, bEnviar)
  values (p_iidprogramacion, p_iidcategoriapregunta, p_brespuesta, p_crespuestaabierta, true);
$$;

-- ===================== Sync =====================
create or replace function usp_readsyncencbajaprogramacion()
returns table (Id integer, Anio smallint, Folio numeric, Baja timestamp, CveMotivoBaja varchar,
               CapturadaDirectora boolean, CapturaDirectora timestamp)
language sql stable as $$
  select p.Id, p.Anio, p.Folio, p.Baja, p.CveMotivoBaja, p.CapturadaDirectora, p.CapturaDirectora
  from tbl_encbajaprogramacion p where p.bEnviar order by p.Id;
$$;

create or replace function usp_updatesyncencbajaprogramacion(p_id integer, p_anio smallint, p_folio numeric)
returns void language sql as $$
  update tbl_encbajaprogramacion set bEnviar = false where Id = p_id and Anio = p_anio and Folio = p_folio;
$$;

create or replace function usp_readsyncencbajarespuesta()
returns table (IdProgramacion integer, IdCategoriaPregunta integer, Respuesta boolean, RespuestaAbierta varchar)
language sql stable as $$
  select r.IdProgramacion, r.IdCategoriaPregunta, r.Respuesta, r.RespuestaAbierta
  from tbl_encbajarespuesta r where r.bEnviar order by r.IdProgramacion, r.IdCategoriaPregunta;
$$;

-- UPDATE_ENC_BAJA_RESPUESTA_SYNC: all the answers read are marked sent.
create or replace function usp_updatesyncencbajarespuesta()
returns void language sql as $$
  update tbl_encbajarespuesta set bEnviar = false where bEnviar;
$$;
