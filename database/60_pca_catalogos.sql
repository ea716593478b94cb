-- Food planning (PlaCA): catalogues, parameters and the helpers the other 6x files share.
-- DAOs: Pca_CatFrutasDao.2, Pca_CatGrupoAlimenticioDao.2, Pca_CatIngredienteSustitucionDao.2,
-- Pca_CatPlatilloDao.2, Pca_CatRegimenAlimenticioDao.2, Pca_HorarioAlimentacionDAO.2,
-- Pca_ParametroDao.2, Pca_PorcionIngredienteDao.2, Pca_MenuDao.2, Placa/CatFrutasDao,
-- Placa/CatRegimenesDao, Placa/PlacaUtilDao.
-- The catalogues (regimens, meal times, dishes, ingredients, menus) ship in 01_data.sql.
-- Meal-time keys (iCveHorarioAlimentacion) 1 to 72 are the Framework's EPca_HorarioAlimentacion:
-- regimens 1 and 2 infants, 3 to 5 the meal plans, 6 and 7 transition, 8 and 9 normal.

-- ===================== Helpers =====================
-- The unit's keys, carried by every synchronised Pca row.
create or replace function pca_unidad()
returns table (CveNumeroUnidad varchar, CveDelegacion varchar, CveEsquema varchar, CveLocalidad varchar)
language sql stable as $$
  select u.CveNumeroUnidad, u.CveDelegacion, u.CveEsquema, u.CveLocalidad from unidad u limit 1;
$$;

-- The diet regimen of a child born on p_fnac at date p_fecha: the regimen whose age range
-- (months and days from iMesInicial/iDiaInicial to iMesFinal/iDiaFinal) holds the child's age.
create or replace function pca_regimen_nino(p_fnac timestamp, p_fecha timestamp)
returns smallint language sql stable as $$
  with e as (select age(p_fecha::date, p_fnac::date) a)
  select r.iCveCatRegimenAlimenticio
  from tbl_pca_catregimenalimenticio r, e
  where (extract(year from e.a) * 12 + extract(month from e.a)) * 100 + extract(day from e.a)
        between coalesce(r.iMesInicial, 0) * 100 + coalesce(r.iDiaInicial, 0)
            and coalesce(r.iMesFinal, 999) * 100 + coalesce(r.iDiaFinal, 99)
  order by r.iCveCatRegimenAlimenticio limit 1;
$$;

-- Rations counted per working day and meal time: every enrolled child present that day (an entry
-- in asistencias) takes each meal time of the regimen its age falls in.
create or replace function pca_conteo_raciones(p_inicio timestamp, p_fin timestamp)
returns table (fecha date, iCveHorarioAlimentacion integer, raciones integer)
language sql stable as $$
  with dias as (
    select d::date fecha from generate_series(p_inicio::date, p_fin::date, interval '1 day') d
    where dnl_dia_laborable(d::date)),
  presentes as (
    select distinct dias.fecha, n.CURPNino, pca_regimen_nino(n.FechaNacimiento, dias.fecha) regimen
    from dias join asistencias a on a.Fecha::date = dias.fecha
    join ninos n on n.CURPNino = a.CURPNino)
  select dias.fecha, h.iCveHorarioAlimentacion,
         (select count(*) from presentes p where p.fecha = dias.fecha and p.regimen = h.iCveCatRegimenAlimenticio)::integer
  from dias cross join tbl_pca_horarioalimentacion h;
$$;

-- ===================== Parameters =====================
create or replace function usp_pca_readparametros()
returns table (iCveParametro smallint, dPlaneacion timestamp, dPrimeraMinuta timestamp, iMinutasPorCiclo smallint,
               iMinutasPorPeriodo smallint, cDescripcion varchar)
language sql stable as $$
  select p.iCveParametro, p.dPlaneacion, p.dPrimeraMinuta, p.iMinutasPorCiclo, p.iMinutasPorPeriodo, p.cDescripcion
  from tbl_pca_parametros p order by p.iCveParametro;
$$;

-- GET_DATENOW_SQL_SERVER: the server's clock.
create or replace function usp_pca_readdatenowserverbd()
returns table (FechaServidor timestamp) language sql stable as $$
  select localtimestamp::timestamp(3);
$$;

-- ===================== Catalogues =====================
-- SEARCH_ALL_FRUTAS: type 1 all fruits, otherwise the fruit with that key.
create or replace function usp_pca_searchcatfrutas(p_itipoconsulta integer default 1, p_icvecatfruta integer default 0)
returns table (ClaveFruta integer, Descripcion varchar, ProporcionParaAgua numeric, ProporcionParaPlatillo numeric,
               FactorCorrecion numeric, ClaveUnidadMedida smallint, ClaveAsignacionAguaPlatillo integer)
language sql stable as $$
  select f.iCveCatFrutas, f.cDescripcion, f.dProporcionParaAgua, f.dProporcionParaPlatillo,
         coalesce(f.dFactorCorreccion, 1), coalesce(f.iCveCatUnidadMedida, 0::smallint), coalesce(f.iCveAsignacionAguaPlatillo, 0)
  from tbl_pca_catfrutas f
  where coalesce(p_itipoconsulta, 1) = 1 or f.iCveCatFrutas = p_icvecatfruta
  order by f.cDescripcion;
$$;

create or replace function usp_pca_obtenergruposalimenticios()
returns table (iCveCatGrupoAlimenticio smallint, cDescripcion varchar) language sql stable as $$
  select g.iCveCatGrupoAlimenticio, g.cDescripcion from tbl_pca_catgrupoalimenticio g order by g.iCveCatGrupoAlimenticio;
$$;

-- The substitutes of an ingredient: the substitution ingredients of its substitution group.
create or replace function usp_pca_searchcatingredientessustitucionbygruposustitucion(p_icveingredienteoriginal integer)
returns table (CveCatIngredienteSustitucion integer, Descripcion varchar) language sql stable as $$
  select s.iCveCatIngredienteSustitucion, s.cDescripcion
  from tbl_pca_catingrediente i join tbl_pca_catingredientesustitucion s on s.iCveCatGrupoSustitucion = i.iCveCatGrupoSustitucion
  where i.iCveIngrediente = p_icveingredienteoriginal
  order by s.cDescripcion;
$$;

-- READ_REGIMENES_ALIMENTICIOS / SEARCH_ALL_REGIMENES: type 1 all regimens, otherwise the one with that key.
create or replace function usp_pca_searchcatregimenes(p_itipoconsulta integer default 1, p_icvecatregimenalimenticio integer default 0)
returns table (ClaveRegimenAlimenticio smallint, Descripcion varchar, MesInicial integer, DiaInicial integer,
               MesFinal integer, DiaFinal integer)
language sql stable as $$
  select r.iCveCatRegimenAlimenticio, r.cDescripcion, coalesce(r.iMesInicial, 0), coalesce(r.iDiaInicial, 0),
         coalesce(r.iMesFinal, 0), coalesce(r.iDiaFinal, 0)
  from tbl_pca_catregimenalimenticio r
  where coalesce(p_itipoconsulta, 1) = 1 or r.iCveCatRegimenAlimenticio = p_icvecatregimenalimenticio
  order by r.iCveCatRegimenAlimenticio;
$$;

create or replace function usp_pca_readcatregimenalimenticioconcentradomanual()
returns table (iCveCatRegimenAlimenticio smallint, cDescripcion varchar, Edad varchar) language sql stable as $$
  select r.iCveCatRegimenAlimenticio, r.cDescripcion, r.cEdad from tbl_pca_catregimenalimenticio r
  order by r.iCveCatRegimenAlimenticio;
$$;

-- The meal times a census counts: every meal time of the catalogue.
create or replace function usp_pca_readhorariosalimentacionvalidos()
returns table (iCveHorarioAlimentacion integer) language sql stable as $$
  select h.iCveHorarioAlimentacion from tbl_pca_horarioalimentacion h order by h.iCveHorarioAlimentacion;
$$;

-- The meal times of a regimen, with their calorie range, for the meal-time swap.
create or replace function usp_pca_readhorariosintercambiota(p_icvecatregimenalimenticio integer)
returns table (iCveHorarioAlimentacion integer, iKilocaloriasMinimo integer, iKilocaloriasMaximo integer, cDescripcion varchar)
language sql stable as $$
  select h.iCveHorarioAlimentacion, coalesce(h.iKilocaloriasMinimo, 0), coalesce(h.iKilocaloriasMaximo, 0), t.cDescripcion
  from tbl_pca_horarioalimentacion h
  left join tbl_pca_cattiempoalimentacion t on t.iCveCatTiempoAlimentacion = h.iCveCatTiempoAlimentacion
  where h.iCveCatRegimenAlimenticio = p_icvecatregimenalimenticio
  order by h.iCveHorarioAlimentacion;
$$;

-- The meal times a developed menu serves to a regimen (ingredient substitution). Both DAO copies
-- read it by name: iCveHorarioAlimentacion/cDescripcion and CveHorarioAlimentacion/TiempoAlimentacion.
create or replace function usp_pca_searchtiemposalimentacionregandmindes(p_icveminutadesarrollada bigint, p_icvecatregimenalimenticio integer)
returns table (iCveHorarioAlimentacion integer, cDescripcion varchar, CveHorarioAlimentacion integer, TiempoAlimentacion varchar)
language sql stable as $$
  select x.h, x.d, x.h, x.d from (
    select distinct d.iCveHorarioAlimentacion h, t.cDescripcion d
    from tbl_pca_minutadesarrollada_detalle d
    left join tbl_pca_cattiempoalimentacion t on t.iCveCatTiempoAlimentacion = d.iCveCatTiempoAlimentacion
    where d.iCveMinutaDesarrollada = p_icveminutadesarrollada
      and d.iCveCatRegimenAlimenticio = p_icvecatregimenalimenticio) x
  order by x.h;
$$;

-- The dishes a developed menu serves at a meal time (ingredient substitution).
create or replace function usp_pca_searchplatillosbymindesandregaliandtiemali(p_icveminutadesarrollada bigint, p_icvehorarioalimentacion integer,
                                                                              p_icvecatregimenalimenticio integer default null)
returns table (iCveCatPlatillo integer, cDescripcion varchar, CveCatPlatillo integer, Descripcion varchar)
language sql stable as $$
  select x.p, x.d, x.p, x.d from (
    select distinct d.iCveCatPlatillo p, c.cDescripcion d
    from tbl_pca_minutadesarrollada_detalle d
    left join tbl_pca_catplatillo c on c.iCveCatPlatillo = d.iCveCatPlatillo
    where d.iCveMinutaDesarrollada = p_icveminutadesarrollada and d.iCveHorarioAlimentacion = p_icvehorarioalimentacion
      and (p_icvecatregimenalimenticio is null or d.iCveCatRegimenAlimenticio = p_icvecatregimenalimenticio)) x
  order by x.d;
$$;

-- The portion of each ingredient of a dish.
create or replace function usp_pca_readcantidadingredientexplatillo(p_icvecatplatillo integer)
returns table (dCantidad numeric, iCveIngrediente integer) language sql stable as $$
  select pi.dCantidad, pi.iCveIngrediente from tbl_pca_platilloingrediente pi
  where pi.iCveCatPlatillo = p_icvecatplatillo order by pi.iCveIngrediente;
$$;

-- ===================== Menus (meal-time swap) =====================
-- The catalogue menus of a regimen with their dishes' ingredients (read by ordinal).
create or replace function usp_pca_readmenusintercambiota(p_icvecatregimenalimenticio integer)
returns table (iConsecutivo integer, iCveCatRegimenAlimenticio smallint, iCveHorarioAlimentacion integer,
               iCveCatTiempoAlimentacion smallint, iCveCatPlatillo integer, cDescripcion varchar, iCveIngrediente integer,
               dCantidad numeric, iGramos integer, dKilocalorias numeric)
language sql stable as $$
  select coalesce(m.iConsecutivo, 0), m.iCveCatRegimenAlimenticio, m.iCveHorarioAlimentacion,
         coalesce(h.iCveCatTiempoAlimentacion, 0::smallint), m.iCveCatPlatillo, coalesce(p.cDescripcion, ''),
         coalesce(pi.iCveIngrediente, 0), coalesce(pi.dCantidad, 0), coalesce(pi.iGramos, 0), coalesce(p.dKilocalorias, 0)
  from tbl_pca_menu m
  join tbl_pca_horarioalimentacion h on h.iCveHorarioAlimentacion = m.iCveHorarioAlimentacion
  left join tbl_pca_catplatillo p on p.iCveCatPlatillo = m.iCveCatPlatillo
  left join tbl_pca_platilloingrediente pi on pi.iCveCatPlatillo = m.iCveCatPlatillo
  where m.iCveCatRegimenAlimenticio = p_icvecatregimenalimenticio
  order by m.iConsecutivo, m.iCveHorarioAlimentacion, pi.iCveIngrediente;
$$;

-- The planning just before the current one (the second latest ration concentrate with menus).
create or replace function pca_concentrado_anterior()
returns integer language sql stable as $$
  select x.c from (select distinct md.iCveConcentradoRaciones c from tbl_pca_minutadesarrollada md) x
  order by x.c desc offset 1 limit 1;
$$;

-- Menus served in the previous planning at a meal time in their catalogue sequence (no swap).
create or replace function usp_pca_searchmenusservsecplaninmant(p_icvehorarioalimentacion integer)
returns table (iConsecutivo integer) language sql stable as $$
  select distinct m.iConsecutivo
  from tbl_pca_minutadesarrollada md
  join tbl_pca_menu m on m.iNumeroMinuta = md.iNumeroMinuta and m.iCveHorarioAlimentacion = p_icvehorarioalimentacion
  where md.iCveConcentradoRaciones = pca_concentrado_anterior()
    and not exists (select 1 from tbl_pca_intercambiotiempoalimentacion i
                    where i.iCveMinutaDesarrollada = md.iCveMinutaDesarrollada and i.iCveHorarioAlimentacion = p_icvehorarioalimentacion)
  order by 1;
$$;

-- Menus served in the previous planning at a meal time out of sequence (swapped in).
create or replace function usp_pca_searchmenusservnosecplaninmant(p_icvehorarioalimentacion integer)
returns table (iConsecutivo integer) language sql stable as $$
  select distinct m.iConsecutivo
  from tbl_pca_minutadesarrollada md
  join tbl_pca_intercambiotiempoalimentacion i on i.iCveMinutaDesarrollada = md.iCveMinutaDesarrollada
   and i.iCveHorarioAlimentacion = p_icvehorarioalimentacion
  join tbl_pca_menu m on m.iCveMenu = i.iCveMenu
  where md.iCveConcentradoRaciones = pca_concentrado_anterior()
  order by 1;
$$;
