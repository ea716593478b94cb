-- Food planning (PlaCA): ration concentrates, their census and the counts of rations.
-- DAOs: Pca_ConcentradoRacionesDAO.2, Pca_CensoDao.2, Pca_Censo_DetalleDAO.2, Placa/ConcentradoRacionesDao,
-- Placa/ConteosPlacaDao (usp_Pca_ReadAsistencia and usp_Pca_VerifyIsGuarderiaNueva are in 40_asistencia.sql).
-- Counts come from the attendance (pca_conteo_raciones in 60_pca_catalogos.sql): per working day
-- and meal time, the children present whose age falls in the meal time's regimen.

-- Week of the menu cycle a date falls in (1 based), as PlacaObtenerNumeroSemanaCicloActualCmd works
-- it out from the last parameter row: whole weeks since the first menu, modulo the cycle's weeks.
create or replace function pca_semana_ciclo(p_fecha date)
returns integer language sql stable as $$
  select case when coalesce(p.iMinutasPorCiclo, 0) / 5 = 0 then 1
              else (((date_trunc('week', p_fecha)::date - p.dPrimeraMinuta::date) / 7) % (p.iMinutasPorCiclo / 5)
                    + (p.iMinutasPorCiclo / 5)) % (p.iMinutasPorCiclo / 5) + 1 end
  from tbl_pca_parametros p order by p.iCveParametro desc limit 1;
$$;

create or replace function pca_nombre_dia(p_fecha date)
returns varchar language sql immutable as $$
  select (array['LUNES','MARTES','MIERCOLES','JUEVES','VIERNES','SABADO','DOMINGO'])[extract(isodow from p_fecha)::int]::varchar;
$$;

-- ===================== Ration concentrate =====================
-- INSERT_CONCENTRADO_RACIONES: the new concentrate's key (ExecuteScalar).
create or replace function usp_pca_generarconcentradoraciones(p_dfechacreacion timestamp, p_dfechainicio timestamp default null,
  p_dfechafin timestamp default null, p_bplaneado boolean default false, p_bautomatico boolean default false)
returns integer language sql as $$
  insert into tbl_pca_concentradoraciones (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad,
    dFechaCreacion, dFechaInicio, dFechaFin, bPlaneado, bAutomatico)
  select u.CveNumeroUnidad, u.CveDelegacion, u.CveEsquema, u.CveLocalidad, coalesce(p_dfechacreacion, localtimestamp),
         p_dfechainicio, p_dfechafin, coalesce(p_bplaneado, false), coalesce(p_bautomatico, false)
  from (select 1) one left join pca_unidad() u on true
  returning iCveConcentradoRaciones;
$$;

-- SEARCH_CONCENTRADOS_RACIONES: every concentrate with the first and last menu it generated.
create or replace function usp_pca_readconcentradosraciones()
returns table (CveConcentradoRaciones integer, FechaCreacion timestamp, FechaInicio timestamp, FechaFin timestamp,
               Planeado boolean, Automatico boolean, MinutasGeneradas integer, NumeroPrimeraMinuta integer,
               NumeroUltimaMinuta integer, FechaPrimeraMinuta timestamp, FechaUltimaMinuta timestamp)
language sql stable as $$
  select c.iCveConcentradoRaciones, c.dFechaCreacion, c.dFechaInicio, c.dFechaFin, c.bPlaneado, c.bAutomatico,
         (select count(*) from tbl_pca_minutadesarrollada m where m.iCveConcentradoRaciones = c.iCveConcentradoRaciones)::integer,
         (select m.iNumeroMinuta from tbl_pca_minutadesarrollada m where m.iCveConcentradoRaciones = c.iCveConcentradoRaciones
          order by m.dFechaAplicacion, m.iCveMinutaDesarrollada limit 1),
         (select m.iNumeroMinuta from tbl_pca_minutadesarrollada m where m.iCveConcentradoRaciones = c.iCveConcentradoRaciones
          order by m.dFechaAplicacion desc, m.iCveMinutaDesarrollada desc limit 1),
         (select min(m.dFechaAplicacion) from tbl_pca_minutadesarrollada m where m.iCveConcentradoRaciones = c.iCveConcentradoRaciones),
         (select max(m.dFechaAplicacion) from tbl_pca_minutadesarrollada m where m.iCveConcentradoRaciones = c.iCveConcentradoRaciones)
  from tbl_pca_concentradoraciones c
  order by c.iCveConcentradoRaciones;
$$;

-- READ_INFORMATION_BASE_PLACA: the first-menu date of the last parameter row and the number and
-- date of the last developed menu (null when there is none). Always one row.
create or replace function usp_pca_readinformationbaseplaca()
returns table (FechaPivotePlaCA timestamp, NumeroMinutaUltimaMinuta integer, FechaAplicacionUltimaMinuta timestamp)
language sql stable as $$
  select (select p.dPrimeraMinuta from tbl_pca_parametros p order by p.iCveParametro desc limit 1),
         m.iNumeroMinuta, m.dFechaAplicacion
  from (select 1) one
  left join (select * from tbl_pca_minutadesarrollada md where md.dFechaAplicacion is not null
             order by md.dFechaAplicacion desc, md.iCveMinutaDesarrollada desc limit 1) m on true;
$$;

-- READ_ULTIMA_MINUTA_DESARROLLADA_NUMERO_Y_FECHA: the last developed menu; no row when there is none.
create or replace function usp_pca_readnumerofechaultimaminuta()
returns table (NumeroMinutaUltimaMinuta integer, FechaAplicacionUltimaMinuta timestamp) language sql stable as $$
  select md.iNumeroMinuta, md.dFechaAplicacion from tbl_pca_minutadesarrollada md
  where md.dFechaAplicacion is not null
  order by md.dFechaAplicacion desc, md.iCveMinutaDesarrollada desc limit 1;
$$;

-- READ_ASISTENCIAS_PLANEACION_MANUAL: the attendees each regimen was planned with in a concentrate.
create or replace function usp_pca_readasistenciaplaneacionmanual(p_icveconcentradoraciones integer)
returns table (iCveCatRegimenAlimenticio smallint, iAsistentes integer) language sql stable as $$
  select d.iCveCatRegimenAlimenticio, max(d.iAsistentes)::integer
  from tbl_pca_minutadesarrollada m join tbl_pca_minutadesarrollada_detalle d on d.iCveMinutaDesarrollada = m.iCveMinutaDesarrollada
  where m.iCveConcentradoRaciones = p_icveconcentradoraciones
  group by d.iCveCatRegimenAlimenticio order by d.iCveCatRegimenAlimenticio;
$$;

-- ValidarEjecución: true when a concentrate ending on that day already exists.
create or replace function usp_pca_validaconcentrado(p_dfechfin timestamp)
returns boolean language sql stable as $$
  select exists (select 1 from tbl_pca_concentradoraciones c where c.dFechaFin::date = p_dfechfin::date);
$$;

-- ===================== Census =====================
-- INSERTAR_CENSO: the new census's key (ExecuteScalar).
create or replace function usp_pca_generarcenso(p_icveconcentradoraciones integer, p_beditado boolean default false)
returns integer language sql as $$
  insert into tbl_pca_censo (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, iCveConcentradoRaciones, bEditado)
  select u.CveNumeroUnidad, u.CveDelegacion, u.CveEsquema, u.CveLocalidad, p_icveconcentradoraciones, coalesce(p_beditado, false)
  from (select 1) one left join pca_unidad() u on true
  returning iCveCenso;
$$;

create or replace function usp_pca_generarcenso_detalle(p_icvecenso integer, p_icvehorarioalimentacion integer, p_iasistencias integer)
returns void language sql as $$
  insert into tbl_pca_censo_detalle (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, iCveCenso, iCveHorarioAlimentacion, iAsistencias)
  select u.CveNumeroUnidad, u.CveDelegacion, u.CveEsquema, u.CveLocalidad, p_icvecenso, p_icvehorarioalimentacion, coalesce(p_iasistencias, 0)
  from (select 1) one left join pca_unidad() u on true;
$$;

-- READ_CENSO_REPORTE: the census rows of a concentrate.
create or replace function usp_pca_readcensoreporte(p_icveconcentradoraciones integer)
returns table (bEditado boolean, iCveHorarioAlimentacion integer, iAsistencias integer) language sql stable as $$
  select c.bEditado, d.iCveHorarioAlimentacion, d.iAsistencias
  from tbl_pca_censo c join tbl_pca_censo_detalle d on d.iCveCenso = c.iCveCenso
  where c.iCveConcentradoRaciones = p_icveconcentradoraciones
  order by d.iCveHorarioAlimentacion;
$$;

-- ===================== Counts =====================
-- The counts of a period, one row per working day, one column per meal time (1 to 72, in Pca_CensoDao's
-- order: the transition regimens' Hid_I columns are 64 and 65).
create or replace function pca_conteos_dia(p_inicio timestamp, p_fin timestamp)
returns table (FechaConteo timestamp, Rac_Lact_I_Tom_I integer,
               Rac_Lact_I_Tom_II integer,
               Rac_Lact_I_Hid_I integer,
               Rac_Lact_I_Tom_III integer,
               Rac_Lact_I_Tom_IV integer,
               Rac_Lact_I_Tom_V integer,
               Rac_Lact_II_Tom_I integer,
               Rac_Lact_II_Tom_II integer,
               Rac_Lact_II_Hid_I integer,
               Rac_Lact_II_Tom_III integer,
               Rac_Lact_II_Tom_IV integer,
               Rac_Lact_II_Tom_V integer,
               Rac_Comp_I_Des integer,
               Rac_Comp_I_Tom_I integer,
               Rac_Comp_I_Hid_I integer,
               Rac_Comp_I_Com integer,
               Rac_Comp_I_Tom_II integer,
               Rac_Comp_I_Hid_II integer,
               Rac_Comp_I_Tom_III integer,
               Rac_Comp_I_Tom_IV integer,
               Rac_Comp_II_Des integer,
               Rac_Comp_II_Tom_I integer,
               Rac_Comp_II_Hid_I integer,
               Rac_Comp_II_Com integer,
               Rac_Comp_II_Tom_II integer,
               Rac_Comp_II_Hid_II integer,
               Rac_Comp_II_Mer integer,
               Rac_Comp_II_Tom_III integer,
               Rac_Comp_II_Tom_IV integer,
               Rac_Comp_III_Des integer,
               Rac_Comp_III_Tom_I integer,
               Rac_Comp_III_Hid_I integer,
               Rac_Comp_III_Com integer,
               Rac_Comp_III_Tom_II integer,
               Rac_Comp_III_Hid_II integer,
               Rac_Comp_III_Mer integer,
               Rac_Comp_III_Tom_III integer,
               Rac_Comp_III_Tom_IV integer,
               Rac_Tran_I_Des integer,
               Rac_Tran_I_Tom_I integer,
               Rac_Tran_I_Hid_I integer,
               Rac_Tran_I_Com integer,
               Rac_Tran_I_Tom_II integer,
               Rac_Tran_I_Hid_II integer,
               Rac_Tran_I_ColRef_I integer,
               Rac_Tran_I_Mer integer,
               Rac_Tran_I_Tom_III integer,
               Rac_Tran_I_ColRef_II integer,
               Rac_Tran_II_Des integer,
               Rac_Tran_II_Tom_I integer,
               Rac_Tran_II_Hid_I integer,
               Rac_Tran_II_Com integer,
               Rac_Tran_II_Tom_II integer,
               Rac_Tran_II_Hid_II integer,
               Rac_Tran_II_ColRef_I integer,
               Rac_Tran_II_Mer integer,
               Rac_Tran_II_Tom_III integer,
               Rac_Tran_II_ColRef_II integer,
               Rac_Norm_I_Des integer,
               Rac_Norm_I_ColMat integer,
               Rac_Norm_I_Com integer,
               Rac_Norm_I_ColVes integer,
               Rac_Norm_I_ColRef_I integer,
               Rac_Norm_I_Mer integer,
               Rac_Norm_I_ColRef_II integer,
               Rac_Norm_II_Des integer,
               Rac_Norm_II_ColMat integer,
               Rac_Norm_II_Com integer,
               Rac_Norm_II_ColVes integer,
               Rac_Norm_II_ColRef_I integer,
               Rac_Norm_II_Mer integer,
               Rac_Norm_II_ColRef_II integer)
language sql stable as $$
  select c.fecha::timestamp,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 1), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 2), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 3), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 4), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 5), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 6), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 7), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 8), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 9), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 10), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 11), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 12), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 13), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 14), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 15), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 16), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 17), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 18), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 19), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 20), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 21), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 22), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 23), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 24), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 25), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 26), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 27), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 28), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 29), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 30), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 31), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 32), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 33), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 34), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 35), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 36), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 37), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 38), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 39), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 40), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 64), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 41), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 42), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 43), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 44), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 45), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 46), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 47), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 48), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 49), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 65), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 50), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 51), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 52), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 53), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 54), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 55), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 56), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 57), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 58), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 59), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 60), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 61), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 62), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 63), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 66), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 67), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 68), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 69), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 70), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 71), 0)::integer,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion = 72), 0)::integer
  from pca_conteo_raciones(p_inicio, p_fin) c
  group by c.fecha order by c.fecha;
$$;

-- Grams of formula per bottle of a formula type (1 modified, 3 follow-up) from its presentation rows.
create or replace function pca_gramos_biberon(p_itipoformula integer)
returns numeric language sql stable as $$
  select coalesce(sum(f.dCantidadFormula) / nullif(sum(f.iNumeroBiberones), 0), 0)
  from tbl_pca_formulamodprotseg f where f.iTipoFormula = p_itipoformula;
$$;

-- CALCULATE_CONTEOS_CONCENTRADO_RACIONES_CENSO / SEARCH_CONTEOS_CONCENTRADO_RACIONES_CENSO: two
-- result sets. First the counts per working day of the period with the bottles and grams of
-- modified formula (type 1, regimen 1's feeds) and follow-up formula (type 3, regimen 2's feeds); then, per week
-- of the menu cycle, the average of each count.
create or replace function usp_pca_readconteosconcentradoraciones(p_dfechainiciociclo timestamp, p_dfechafinciclo timestamp)
returns setof refcursor language plpgsql as $$
declare
  dias refcursor;
  semanas refcursor;
begin
  open dias for
    select (row_number() over (order by d.FechaConteo))::integer as Id, d.FechaConteo,
           pca_semana_ciclo(d.FechaConteo::date) as NumeroSemana, pca_nombre_dia(d.FechaConteo::date) as DiaSemana,
           (d.Rac_Lact_I_Tom_I + d.Rac_Lact_I_Tom_II + d.Rac_Lact_I_Tom_III + d.Rac_Lact_I_Tom_IV + d.Rac_Lact_I_Tom_V)::integer as TotalBiberones_ForMod,
           ((d.Rac_Lact_I_Tom_I + d.Rac_Lact_I_Tom_II + d.Rac_Lact_I_Tom_III + d.Rac_Lact_I_Tom_IV + d.Rac_Lact_I_Tom_V) * pca_gramos_biberon(1))::numeric as TotalGramos_ForMod,
           (d.Rac_Lact_II_Tom_I + d.Rac_Lact_II_Tom_II + d.Rac_Lact_II_Tom_III + d.Rac_Lact_II_Tom_IV + d.Rac_Lact_II_Tom_V)::integer as TotalBiberones_ForSeg,
           ((d.Rac_Lact_II_Tom_I + d.Rac_Lact_II_Tom_II + d.Rac_Lact_II_Tom_III + d.Rac_Lact_II_Tom_IV + d.Rac_Lact_II_Tom_V) * pca_gramos_biberon(3))::numeric as TotalGramos_ForSeg,
           d.Rac_Lact_I_Tom_I, d.Rac_Lact_I_Tom_II, d.Rac_Lact_I_Hid_I, d.Rac_Lact_I_Tom_III, d.Rac_Lact_I_Tom_IV, d.Rac_Lact_I_Tom_V, d.Rac_Lact_II_Tom_I, d.Rac_Lact_II_Tom_II, d.Rac_Lact_II_Hid_I, d.Rac_Lact_II_Tom_III, d.Rac_Lact_II_Tom_IV, d.Rac_Lact_II_Tom_V, d.Rac_Comp_I_Des, d.Rac_Comp_I_Tom_I, d.Rac_Comp_I_Hid_I, d.Rac_Comp_I_Com, d.Rac_Comp_I_Tom_II, d.Rac_Comp_I_Hid_II, d.Rac_Comp_I_Tom_III, d.Rac_Comp_I_Tom_IV, d.Rac_Comp_II_Des, d.Rac_Comp_II_Tom_I, d.Rac_Comp_II_Hid_I, d.Rac_Comp_II_Com, d.Rac_Comp_II_Tom_II, d.Rac_Comp_II_Hid_II, d.Rac_Comp_II_Mer, d.Rac_Comp_II_Tom_III, d.Rac_Comp_II_Tom_IV, d.Rac_Comp_III_Des, d.Rac_Comp_III_Tom_I, d.Rac_Comp_III_Hid_I, d.Rac_Comp_III_Com, d.Rac_Comp_III_Tom_II, d.Rac_Comp_III_Hid_II, d.Rac_Comp_III_Mer, d.Rac_Comp_III_Tom_III, d.Rac_Comp_III_Tom_IV, d.Rac_Tran_I_Des, d.Rac_Tran_I_Tom_I, d.Rac_Tran_I_Hid_I, d.Rac_Tran_I_Com, d.Rac_Tran_I_Tom_II, d.Rac_Tran_I_Hid_II, d.Rac_Tran_I_ColRef_I, d.Rac_Tran_I_Mer, d.Rac_Tran_I_Tom_III, d.Rac_Tran_I_ColRef_II, d.Rac_Tran_II_Des, d.Rac_Tran_II_Tom_I, d.Rac_Tran_II_Hid_I, d.Rac_Tran_II_Com, d.Rac_Tran_II_Tom_II, d.Rac_Tran_II_Hid_II, d.Rac_Tran_II_ColRef_I, d.Rac_Tran_II_Mer, d.Rac_Tran_II_Tom_III, d.Rac_Tran_II_ColRef_II, d.Rac_Norm_I_Des, d.Rac_Norm_I_ColMat, d.Rac_Norm_I_Com, d.Rac_Norm_I_ColVes, d.Rac_Norm_I_ColRef_I, d.Rac_Norm_I_Mer, d.Rac_Norm_I_ColRef_II, d.Rac_Norm_II_Des, d.Rac_Norm_II_ColMat, d.Rac_Norm_II_Com, d.Rac_Norm_II_ColVes, d.Rac_Norm_II_ColRef_I, d.Rac_Norm_II_Mer, d.Rac_Norm_II_ColRef_II
    from pca_conteos_dia(p_dfechainiciociclo, p_dfechafinciclo) d order by d.FechaConteo;
  return next dias;
  open semanas for
    select pca_semana_ciclo(d.FechaConteo::date) as NumeroSemana,
           round(avg(d.Rac_Lact_I_Tom_I))::integer as PromRac_Lact_I_Tom_I,
           round(avg(d.Rac_Lact_I_Tom_II))::integer as PromRac_Lact_I_Tom_II,
           round(avg(d.Rac_Lact_I_Hid_I))::integer as PromRac_Lact_I_Hid_I,
           round(avg(d.Rac_Lact_I_Tom_III))::integer as PromRac_Lact_I_Tom_III,
           round(avg(d.Rac_Lact_I_Tom_IV))::integer as PromRac_Lact_I_Tom_IV,
           round(avg(d.Rac_Lact_I_Tom_V))::integer as PromRac_Lact_I_Tom_V,
           round(avg(d.Rac_Lact_II_Tom_I))::integer as PromRac_Lact_II_Tom_I,
           round(avg(d.Rac_Lact_II_Tom_II))::integer as PromRac_Lact_II_Tom_II,
           round(avg(d.Rac_Lact_II_Hid_I))::integer as PromRac_Lact_II_Hid_I,
           round(avg(d.Rac_Lact_II_Tom_III))::integer as PromRac_Lact_II_Tom_III,
           round(avg(d.Rac_Lact_II_Tom_IV))::integer as PromRac_Lact_II_Tom_IV,
           round(avg(d.Rac_Lact_II_Tom_V))::integer as PromRac_Lact_II_Tom_V,
           round(avg(d.Rac_Comp_I_Des))::integer as PromRac_Comp_I_Des,
           round(avg(d.Rac_Comp_I_Tom_I))::integer as PromRac_Comp_I_Tom_I,
           round(avg(d.Rac_Comp_I_Hid_I))::integer as PromRac_Comp_I_Hid_I,
           round(avg(d.Rac_Comp_I_Com))::integer as PromRac_Comp_I_Com,
           round(avg(d.Rac_Comp_I_Tom_II))::integer as PromRac_Comp_I_Tom_II,
           round(avg(d.Rac_Comp_I_Hid_II))::integer as PromRac_Comp_I_Hid_II,
           round(avg(d.Rac_Comp_I_Tom_III))::integer as PromRac_Comp_I_Tom_III,
           round(avg(d.Rac_Comp_I_Tom_IV))::integer as PromRac_Comp_I_Tom_IV,
           round(avg(d.Rac_Comp_II_Des))::integer as PromRac_Comp_II_Des,
           round(avg(d.Rac_Comp_II_Tom_I))::integer as PromRac_Comp_II_Tom_I,
           round(avg(d.Rac_Comp_II_Hid_I))::integer as PromRac_Comp_II_Hid_I,
           round(avg(d.Rac_Comp_II_Com))::integer as PromRac_Comp_II_Com,
           round(avg(d.Rac_Comp_II_Tom_II))::integer as PromRac_Comp_II_Tom_II,
           round(avg(d.Rac_Comp_II_Hid_II))::integer as PromRac_Comp_II_Hid_II,
           round(avg(d.Rac_Comp_II_Mer))::integer as PromRac_Comp_II_Mer,
           round(avg(d.Rac_Comp_II_Tom_III))::integer as PromRac_Comp_II_Tom_III,
           round(avg(d.Rac_Comp_II_Tom_IV))::integer as PromRac_Comp_II_Tom_IV,
           round(avg(d.Rac_Comp_III_Des))::integer as PromRac_Comp_III_Des,
           round(avg(d.Rac_Comp_III_Tom_I))::integer as PromRac_Comp_III_Tom_I,
           round(avg(d.Rac_Comp_III_Hid_I))::integer as PromRac_Comp_III_Hid_I,
           round(avg(d.Rac_Comp_III_Com))::integer as PromRac_Comp_III_Com,
           round(avg(d.Rac_Comp_III_Tom_II))::integer as PromRac_Comp_III_Tom_II,
           round(avg(d.Rac_Comp_III_Hid_II))::integer as PromRac_Comp_III_Hid_II,
           round(avg(d.Rac_Comp_III_Mer))::integer as PromRac_Comp_III_Mer,
           round(avg(d.Rac_Comp_III_Tom_III))::integer as PromRac_Comp_III_Tom_III,
           round(avg(d.Rac_Comp_III_Tom_IV))::integer as PromRac_Comp_III_Tom_IV,
           round(avg(d.Rac_Tran_I_Des))::integer as PromRac_Tran_I_Des,
           round(avg(d.Rac_Tran_I_Tom_I))::integer as PromRac_Tran_I_Tom_I,
           round(avg(d.Rac_Tran_I_Hid_I))::integer as PromRac_Tran_I_Hid_I,
           round(avg(d.Rac_Tran_I_Com))::integer as PromRac_Tran_I_Com,
           round(avg(d.Rac_Tran_I_Tom_II))::integer as PromRac_Tran_I_Tom_II,
           round(avg(d.Rac_Tran_I_Hid_II))::integer as PromRac_Tran_I_Hid_II,
           round(avg(d.Rac_Tran_I_ColRef_I))::integer as PromRac_Tran_I_ColRef_I,
           round(avg(d.Rac_Tran_I_Mer))::integer as PromRac_Tran_I_Mer,
           round(avg(d.Rac_Tran_I_Tom_III))::integer as PromRac_Tran_I_Tom_III,
           round(avg(d.Rac_Tran_I_ColRef_II))::integer as PromRac_Tran_I_ColRef_II,
           round(avg(d.Rac_Tran_II_Des))::integer as PromRac_Tran_II_Des,
           round(avg(d.Rac_Tran_II_Tom_I))::integer as PromRac_Tran_II_Tom_I,
           round(avg(d.Rac_Tran_II_Hid_I))::integer as PromRac_Tran_II_Hid_I,
           round(avg(d.Rac_Tran_II_Com))::integer as PromRac_Tran_II_Com,
           round(avg(d.Rac_Tran_II_Tom_II))::integer as PromRac_Tran_II_Tom_II,
           round(avg(d.Rac_Tran_II_Hid_II))::integer as PromRac_Tran_II_Hid_II,
           round(avg(d.Rac_Tran_II_ColRef_I))::integer as PromRac_Tran_II_ColRef_I,
           round(avg(d.Rac_Tran_II_Mer))::integer as PromRac_Tran_II_Mer,
           round(avg(d.Rac_Tran_II_Tom_III))::integer as PromRac_Tran_II_Tom_III,
           round(avg(d.Rac_Tran_II_ColRef_II))::integer as PromRac_Tran_II_ColRef_II,
           round(avg(d.Rac_Norm_I_Des))::integer as PromRac_Norm_I_Des,
           round(avg(d.Rac_Norm_I_ColMat))::integer as PromRac_Norm_I_ColMat,
           round(avg(d.Rac_Norm_I_Com))::integer as PromRac_Norm_I_Com,
           round(avg(d.Rac_Norm_I_ColVes))::integer as PromRac_Norm_I_ColVes,
           round(avg(d.Rac_Norm_I_ColRef_I))::integer as PromRac_Norm_I_ColRef_I,
           round(avg(d.Rac_Norm_I_Mer))::integer as PromRac_Norm_I_Mer,
           round(avg(d.Rac_Norm_I_ColRef_II))::integer as PromRac_Norm_I_ColRef_II,
           round(avg(d.Rac_Norm_II_Des))::integer as PromRac_Norm_II_Des,
           round(avg(d.Rac_Norm_II_ColMat))::integer as PromRac_Norm_II_ColMat,
           round(avg(d.Rac_Norm_II_Com))::integer as PromRac_Norm_II_Com,
           round(avg(d.Rac_Norm_II_ColVes))::integer as PromRac_Norm_II_ColVes,
           round(avg(d.Rac_Norm_II_ColRef_I))::integer as PromRac_Norm_II_ColRef_I,
           round(avg(d.Rac_Norm_II_Mer))::integer as PromRac_Norm_II_Mer,
           round(avg(d.Rac_Norm_II_ColRef_II))::integer as PromRac_Norm_II_ColRef_II,
           round(avg(d.Rac_Comp_I_Tom_III))::integer as PormRac_Comp_I_Tom_III,
           round(avg(d.Rac_Comp_I_Tom_IV))::integer as PormRac_Comp_I_Tom_IV
    from pca_conteos_dia(p_dfechainiciociclo, p_dfechafinciclo) d
    group by pca_semana_ciclo(d.FechaConteo::date) order by 1;
  return next semanas;
end $$;

-- The ration concentrate report: per working day, the infants' rations and each meal plan's
-- meals (1 to 3 the meal plans, 4 and 5 transition, 6 the two normal regimens together).
create or replace function usp_createreportconcentradorac(p_dfechini timestamp, p_dfechfin timestamp)
returns table (iIdRenglon integer, iDia integer, sDia varchar, dFecha timestamp,
               nLac1 numeric,
               nLac2 numeric,
               nDes1 numeric,
               nCold1 numeric,
               nCom1 numeric,
               nColv1 numeric,
               nMer1 numeric,
               nDes2 numeric,
               nCold2 numeric,
               nCom2 numeric,
               nColv2 numeric,
               nMer2 numeric,
               nDes3 numeric,
               nCold3 numeric,
               nCom3 numeric,
               nColv3 numeric,
               nMer3 numeric,
               nDes4 numeric,
               nCold4 numeric,
               nCom4 numeric,
               nColv4 numeric,
               nMer4 numeric,
               nColr4 numeric,
               nColr4_2 numeric,
               nDes5 numeric,
               nCold5 numeric,
               nCom5 numeric,
               nColv5 numeric,
               nMer5 numeric,
               nColr5 numeric,
               nColr5_2 numeric,
               nDes6 numeric,
               nCold6 numeric,
               nCom6 numeric,
               nColv6 numeric,
               nMer6 numeric,
               nColr6 numeric,
               nColr6_2 numeric)
language sql stable as $$
  select (row_number() over (order by c.fecha))::integer, extract(isodow from c.fecha)::integer, pca_nombre_dia(c.fecha),
         c.fecha::timestamp,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (1)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (7)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (13)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (14)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (16)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (17)), 0)::numeric,
         0::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (21)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (22)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (24)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (25)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (27)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (30)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (31)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (33)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (34)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (36)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (39)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (40)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (41)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (42)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (45)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (44)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (47)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (48)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (49)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (50)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (51)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (54)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (53)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (56)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (57, 66)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (58, 67)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (59, 68)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (60, 69)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (62, 71)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (61, 70)), 0)::numeric,
         coalesce(sum(c.raciones) filter (where c.iCveHorarioAlimentacion in (63, 72)), 0)::numeric
  from pca_conteo_raciones(p_dfechini, p_dfechfin) c
  group by c.fecha order by c.fecha;
$$;

-- Genera_Conteo: the report's rows, then the census row (the average of each column over the days).
create or replace function usp_conteoplaca(p_dfechini timestamp, p_dfechfin timestamp)
returns setof refcursor language plpgsql as $$
declare
  dias refcursor;
  censo refcursor;
begin
  open dias for select * from usp_createreportconcentradorac(p_dfechini, p_dfechfin);
  return next dias;
  open censo for
    select round(avg(r.nLac1)) as nLac1,
         round(avg(r.nLac2)) as nLac2,
         round(avg(r.nDes1)) as nDes1,
         round(avg(r.nCold1)) as nCold1,
         round(avg(r.nCom1)) as nCom1,
         round(avg(r.nColv1)) as nColv1,
         round(avg(r.nMer1)) as nMer1,
         round(avg(r.nDes2)) as nDes2,
         round(avg(r.nCold2)) as nCold2,
         round(avg(r.nCom2)) as nCom2,
         round(avg(r.nColv2)) as nColv2,
         round(avg(r.nMer2)) as nMer2,
         round(avg(r.nDes3)) as nDes3,
         round(avg(r.nCold3)) as nCold3,
         round(avg(r.nCom3)) as nCom3,
         round(avg(r.nColv3)) as nColv3,
         round(avg(r.nMer3)) as nMer3,
         round(avg(r.nDes4)) as nDes4,
         round(avg(r.nCold4)) as nCold4,
         round(avg(r.nCom4)) as nCom4,
         round(avg(r.nColv4)) as nColv4,
         round(avg(r.nMer4)) as nMer4,
         round(avg(r.nColr4)) as nColr4,
         round(avg(r.nColr4_2)) as nColr4_2,
         round(avg(r.nDes5)) as nDes5,
         round(avg(r.nCold5)) as nCold5,
         round(avg(r.nCom5)) as nCom5,
         round(avg(r.nColv5)) as nColv5,
         round(avg(r.nMer5)) as nMer5,
         round(avg(r.nColr5)) as nColr5,
         round(avg(r.nColr5_2)) as nColr5_2,
         round(avg(r.nDes6)) as nDes6,
         round(avg(r.nCold6)) as nCold6,
         round(avg(r.nCom6)) as nCom6,
         round(avg(r.nColv6)) as nColv6,
         round(avg(r.nMer6)) as nMer6,
         round(avg(r.nColr6)) as nColr6,
         round(avg(r.nColr6_2)) as nColr6_2
    from usp_createreportconcentradorac(p_dfechini, p_dfechfin) r
    having count(*) > 0;
  return next censo;
end $$;

-- ===================== Sync =====================
create or replace function usp_readsyncpca_concentradoraciones()
returns table (iCveConcentradoRaciones integer, CveNumeroUnidad varchar, CveDelegacion varchar, CveEsquema varchar,
               CveLocalidad varchar, dFechaCreacion timestamp, dFechaInicio timestamp, dFechaFin timestamp,
               bPlaneado boolean, bAutomatico boolean)
language sql stable as $$
  select c.iCveConcentradoRaciones, c.CveNumeroUnidad, c.CveDelegacion, c.CveEsquema, c.CveLocalidad, c.dFechaCreacion,
         c.dFechaInicio, c.dFechaFin, c.bPlaneado, c.bAutomatico
  from tbl_pca_concentradoraciones c where c.bEnviar order by c.iCveConcentradoRaciones;
$$;

create or replace function usp_updatesyncpca_concentradoraciones(p_icveconcentradoraciones integer, p_cvenumerounidad varchar default null,
  p_cvedelegacion varchar default null, p_cveesquema varchar default null, p_cvelocalidad varchar default null)
returns void language sql as $$
  update tbl_pca_concentradoraciones set bEnviar = false where iCveConcentradoRaciones = p_icveconcentradoraciones;
$$;

create or replace function usp_readsyncpca_censo()
returns table (iCveCenso integer, CveNumeroUnidad varchar, CveDelegacion varchar, CveEsquema varchar, CveLocalidad varchar,
               iCveConcentradoRaciones integer, bEditado boolean)
language sql stable as $$
  select c.iCveCenso, c.CveNumeroUnidad, c.CveDelegacion, c.CveEsquema, c.CveLocalidad, c.iCveConcentradoRaciones, c.bEditado
  from tbl_pca_censo c where c.bEnviar order by c.iCveCenso;
$$;

create or replace function usp_updatesyncpca_censo(p_icvecenso integer, p_cvenumerounidad varchar default null,
  p_cvedelegacion varchar default null, p_cveesquema varchar default null, p_cvelocalidad varchar default null)
returns void language sql as $$
  update tbl_pca_censo set bEnviar = false where iCveCenso = p_icvecenso;
$$;

create or replace function usp_readsyncpca_censo_detalle()
returns table (iCveCensoDetalle integer, CveNumeroUnidad varchar, CveDelegacion varchar, CveEsquema varchar, CveLocalidad varchar,
               iCveCenso integer, iCveHorarioAlimentacion integer, iAsistencias integer)
language sql stable as $$
  select d.iCveCensoDetalle, d.CveNumeroUnidad, d.CveDelegacion, d.CveEsquema, d.CveLocalidad, d.iCveCenso,
         d.iCveHorarioAlimentacion, d.iAsistencias
  from tbl_pca_censo_detalle d where d.bEnviar order by d.iCveCensoDetalle;
$$;

create or replace function usp_updatesyncpca_censo_detalle(p_icvecensodetalle integer, p_cvenumerounidad varchar default null,
  p_cvedelegacion varchar default null, p_cveesquema varchar default null, p_cvelocalidad varchar default null)
returns void language sql as $$
  update tbl_pca_censo_detalle set bEnviar = false where iCveCensoDetalle = p_icvecensodetalle;
$$;
