-- Food planning (PlaCA): milk formulas and hydration for the day, and the children on breast milk.
-- DAOs: Pca_PresentacionFormulaDao.2, Pca_PresentacionHidratacionDao.2, Pca_NinoTipoLacteoDao.2,
-- Pca_PorcionIngredienteDao.2 (usp_Pca_ReadCantidadIngredienteXPlatillo is in 60_pca_catalogos.sql).
-- The day's bottles and cups come from the developed menu applied today: the feeds (Tomas) and
-- hydration meal times of EPca_HorarioAlimentacion. Formula types: 1 modified (feeds of regimen 1),
-- 2 protein (feeds of the meal-plan and transition regimens), 3 follow-up (feeds of regimen 2).
-- Ingredient 4 is the water of a bottle (PlacaBuscarFormulaModProtSegCmd).

create or replace function pca_horarios_toma(p_itipoformula integer)
returns integer[] language sql immutable as $$
  select case p_itipoformula
    when 1 then array[1, 2, 4, 5, 6]
    when 3 then array[7, 8, 10, 11, 12]
    else array[14, 17, 19, 20, 22, 25, 28, 29, 31, 34, 37, 38, 40, 42, 46, 49, 51, 55] end;
$$;

-- Quantity of water (ingredient 4) and of the rest in one serving of a dish.
create or replace function pca_porcion(p_icvecatplatillo integer, p_agua boolean)
returns numeric language sql stable as $$
  select coalesce(sum(pi.dCantidad), 0) from tbl_pca_platilloingrediente pi
  where pi.iCveCatPlatillo = p_icvecatplatillo and (pi.iCveIngrediente = 4) = p_agua;
$$;

-- Servings per dish and meal time of today's developed menu.
create or replace function pca_servicios_hoy()
returns table (iCveCatPlatillo integer, iCveHorarioAlimentacion integer, asistentes integer) language sql stable as $$
  select d.iCveCatPlatillo, d.iCveHorarioAlimentacion, max(d.iAsistentes)::integer
  from tbl_pca_minutadesarrollada md join tbl_pca_minutadesarrollada_detalle d on d.iCveMinutaDesarrollada = md.iCveMinutaDesarrollada
  where md.dFechaAplicacion::date = current_date
  group by d.iCveCatPlatillo, d.iCveHorarioAlimentacion;
$$;

-- ===================== Formulas =====================
-- SEARCH_CALCULAR_FORMULA_MOD_PROT_SEG: every dish the menus serve at the type's feeds (by key: the
-- command prices the reserve with the second), with today's bottles, water and formula.
create or replace function usp_pca_readcalcularformulamodprotseg(p_itipoformula integer)
returns table (iCveCatPlatillo integer, sDescPlatillo varchar, iNumeroBiberones integer, nCantidadAgua numeric, nCantidadFormula numeric)
language sql stable as $$
  select p.iCveCatPlatillo, p.cDescripcion, coalesce(sum(s.asistentes), 0)::integer,
         coalesce(sum(s.asistentes), 0) * pca_porcion(p.iCveCatPlatillo, true), coalesce(sum(s.asistentes), 0) * pca_porcion(p.iCveCatPlatillo, false)
  from tbl_pca_catplatillo p
  left join pca_servicios_hoy() s on s.iCveCatPlatillo = p.iCveCatPlatillo and s.iCveHorarioAlimentacion = any (pca_horarios_toma(p_itipoformula))
  where p.iCveCatPlatillo in (select m.iCveCatPlatillo from tbl_pca_menu m where m.iCveHorarioAlimentacion = any (pca_horarios_toma(p_itipoformula)))
  group by p.iCveCatPlatillo, p.cDescripcion
  order by p.iCveCatPlatillo;
$$;

create or replace function usp_pca_readformulamodprotseg(p_itipoformula integer)
returns table (iCvePresentacionFormula integer, iCveCatPlatillo integer, sDescPlatillo varchar, iNumeroBiberones integer,
               nCantidadAgua numeric, nCantidadFormula numeric, dActualizacion timestamp)
language sql stable as $$
  select f.iCvePresentacionFormula, f.iCveCatPlatillo, p.cDescripcion, f.iNumeroBiberones, f.dCantidadAgua, f.dCantidadFormula,
         f.dActualizacion
  from tbl_pca_formulamodprotseg f left join tbl_pca_catplatillo p on p.iCveCatPlatillo = f.iCveCatPlatillo
  where f.iTipoFormula = p_itipoformula order by f.iCvePresentacionFormula;
$$;

create or replace function usp_pca_createformulamodprotseg(p_itipoformula integer, p_icvecatplatillo integer, p_inumerobiberones integer,
  p_dcantidadagua numeric, p_dcantidadformula numeric)
returns void language sql as $$
  insert into tbl_pca_formulamodprotseg (iTipoFormula, iCveCatPlatillo, iNumeroBiberones, dCantidadAgua, dCantidadFormula, dActualizacion)
  values (p_itipoformula, p_icvecatplatillo, p_inumerobiberones, p_dcantidadagua, p_dcantidadformula, localtimestamp);
$$;

create or replace function usp_pca_updateformulamodprotseg(p_icvepresentacionformula integer, p_itipoformula integer,
  p_inumerobiberones integer, p_dcantidadagua numeric, p_dcantidadformula numeric)
returns void language sql as $$
  update tbl_pca_formulamodprotseg set iTipoFormula = p_itipoformula, iNumeroBiberones = p_inumerobiberones,
         dCantidadAgua = p_dcantidadagua, dCantidadFormula = p_dcantidadformula, dActualizacion = localtimestamp
  where iCvePresentacionFormula = p_icvepresentacionformula;
$$;

-- DELETE_FORMULA_MOD_PROT_SEG (sent without parameters): the stale day's rows, all of them.
create or replace function usp_pca_deleteformulamodprotseg()
returns void language sql as $$
  delete from tbl_pca_formulamodprotseg;
$$;

-- ===================== Hydration =====================
-- SEARCH_CALCULAR_HIDRATACION: today's hydration per dish: bottles for the infants, cups for the
-- rest, and the quantity of one serving.
create or replace function usp_pca_readcalcularhidratacion()
returns table (iCveCatPlatillo integer, sDescPlatillo varchar, iNumeroBiberones integer, iNumeroTazas integer, nCantidad numeric)
language sql stable as $$
  select s.iCveCatPlatillo, p.cDescripcion,
         coalesce(sum(s.asistentes) filter (where s.iCveHorarioAlimentacion in (3, 9)), 0)::integer,
         coalesce(sum(s.asistentes) filter (where s.iCveHorarioAlimentacion not in (3, 9)), 0)::integer,
         case when pca_porcion(s.iCveCatPlatillo, true) > 0 then pca_porcion(s.iCveCatPlatillo, true)
              else pca_porcion(s.iCveCatPlatillo, false) end
  from pca_servicios_hoy() s left join tbl_pca_catplatillo p on p.iCveCatPlatillo = s.iCveCatPlatillo
  where s.iCveHorarioAlimentacion in (3, 9, 15, 18, 23, 26, 32, 35, 43, 52, 64, 65)
  group by s.iCveCatPlatillo, p.cDescripcion
  having sum(s.asistentes) > 0
  order by p.cDescripcion;
$$;

create or replace function usp_pca_readhidratacion()
returns table (iCvePresentacionHidratacion integer, iCveCatPlatillo integer, sDescPlatillo varchar, iNumeroBiberones integer,
               iNumeroTazas integer, nCantidad numeric, dActualizacion timestamp)
language sql stable as $$
  select h.iCvePresentacionHidratacion, h.iCveCatPlatillo, p.cDescripcion, h.iNumeroBiberones, h.iNumeroTazas,
         case when pca_porcion(h.iCveCatPlatillo, true) > 0 then pca_porcion(h.iCveCatPlatillo, true)
              else pca_porcion(h.iCveCatPlatillo, false) end,
         h.dActualizacion
  from tbl_pca_hidratacion h left join tbl_pca_catplatillo p on p.iCveCatPlatillo = h.iCveCatPlatillo
  order by h.iCvePresentacionHidratacion;
$$;

create or replace function usp_pca_createhidratacion(p_icvecatplatillo integer, p_inumerobiberones integer, p_inumerotazas integer)
returns void language sql as $$
  insert into tbl_pca_hidratacion (iCveCatPlatillo, iNumeroBiberones, iNumeroTazas, dActualizacion)
  values (p_icvecatplatillo, p_inumerobiberones, p_inumerotazas, localtimestamp);
$$;

create or replace function usp_pca_updatehidratacion(p_icvepresentacionhidratacion integer, p_inumerobiberones integer, p_inumerotazas integer)
returns void language sql as $$
  update tbl_pca_hidratacion set iNumeroBiberones = p_inumerobiberones, iNumeroTazas = p_inumerotazas, dActualizacion = localtimestamp
  where iCvePresentacionHidratacion = p_icvepresentacionhidratacion;
$$;

create or replace function usp_pca_deletehidratacion()
returns void language sql as $$
  delete from tbl_pca_hidratacion;
$$;

-- ===================== Children on breast milk =====================
create or replace function usp_pca_readninoformulalechematerna()
returns table (sCURPNino varchar, sNombreNino varchar, sNombreLacteo varchar, sDescSala varchar, iTotalRacion integer,
               iNumeroBiberones integer)
language sql stable as $$
  select f.cCURPNino, sala_nombre_nino(f.cCURPNino), f.cNombreLacteo, coalesce(ns.Descripcion, sala_actual_nino(f.cCURPNino)), f.iTotalRacion, f.iNumeroBiberones
  from tbl_pca_ninoformulalechematerna f left join numerossala ns on ns.CveNumeroSala = sala_actual_nino(f.cCURPNino)
  order by 2;
$$;

create or replace function usp_pca_readninoformulalechematernaexists(p_ccurpnino varchar)
returns integer language sql stable as $$
  select count(*)::integer from tbl_pca_ninoformulalechematerna f where f.cCURPNino = p_ccurpnino;
$$;

create or replace function usp_pca_createninoformulalechematerna(p_ccurpnino varchar, p_itotalracion integer, p_inumerobiberones integer)
returns void language sql as $$
  insert into tbl_pca_ninoformulalechematerna (cCURPNino, cNombreLacteo, iTotalRacion, iNumeroBiberones)
  values (p_ccurpnino, 'LECHE MATERNA', p_itotalracion, p_inumerobiberones);
$$;

create or replace function usp_pca_updateninoformulalechematerna(p_ccurpnino varchar, p_cnombrelacteo varchar, p_itotalracion integer,
  p_inumerobiberones integer)
returns void language sql as $$
  update tbl_pca_ninoformulalechematerna set cNombreLacteo = coalesce(p_cnombrelacteo, cNombreLacteo), iTotalRacion = p_itotalracion,
         iNumeroBiberones = p_inumerobiberones
  where cCURPNino = p_ccurpnino;
$$;

create or replace function usp_pca_deleteninoformulalechematerna(p_ccurpnino varchar)
returns void language sql as $$
  delete from tbl_pca_ninoformulalechematerna where cCURPNino = p_ccurpnino;
$$;

-- GET_TOMAS_RACION_BY_CURP: for a child whose age today falls in an infant regimen (1 or 2), the
-- feeds of that regimen and the day's ration (the water of the dish each feed's menus serve, the
-- largest one per feed). No row for any other child: it is not a candidate.
create or replace function usp_pca_readtomasracionnino(p_ccurpnino varchar)
returns table (iNumeroBiberones integer, iTotalRacion integer) language sql stable as $$
  with r as (select pca_regimen_nino(n.FechaNacimiento, localtimestamp) regimen from ninos n where n.CURPNino = p_ccurpnino),
  tomas as (
    select h.iCveHorarioAlimentacion,
           (select coalesce(max(pca_porcion(m.iCveCatPlatillo, true)), 0) from tbl_pca_menu m
            where m.iCveHorarioAlimentacion = h.iCveHorarioAlimentacion) racion
    from r join tbl_pca_horarioalimentacion h on h.iCveCatRegimenAlimenticio = r.regimen
    where r.regimen in (1, 2) and h.iCveHorarioAlimentacion = any (pca_horarios_toma(case r.regimen when 1 then 1 else 3 end)))
  select count(*)::integer, coalesce(sum(tomas.racion), 0)::integer from tomas having count(*) > 0;
$$;
