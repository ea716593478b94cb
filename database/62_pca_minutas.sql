-- Food planning (PlaCA): developed menus (minutas desarrolladas), their detail, the fruit assigned to
-- them, the meal-time swaps and the ingredient substitution.
-- DAOs: Pca_MinutaDesarrolladaDao.2, Pca_MinutaDesarrollada_DetalleDao.2, Pca_MenuPlatilloDesarrolladoDao.2,
-- Pca_ControlFrutasMinutaDesarrolladaDao.2, Pca_IntercambioTiempoAlimentacionDao.2, Placa/MinutaRdsDao,
-- Placa/MinutaRdsSustituidaDao, Placa/SustitucionIngredientesDao.
-- A developed menu is the catalogue menu of its number (tbl_pca_menu: number, meal time, dish)
-- applied on one day: its detail holds every ingredient of every dish times the attendees of the
-- meal time.

-- The current planning: the latest ration concentrate that has developed menus.
create or replace function pca_concentrado_actual()
returns integer language sql stable as $$
  select max(md.iCveConcentradoRaciones) from tbl_pca_minutadesarrollada md;
$$;

-- The detail rows of one dish at one meal time of a developed menu, for p_asistentes attendees.
create or replace function pca_insertar_detalle_menu(p_icveminutadesarrollada integer, p_icvemenu integer, p_asistentes integer)
returns void language sql as $$
  insert into tbl_pca_minutadesarrollada_detalle (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad,
    iCveMinutaDesarrollada, iCveMenuPlatilloDesarrollado, iCveIngrediente, iCveCatRegimenAlimenticio, iCveCatPlatillo,
    iCveHorarioAlimentacion, iCveCatTiempoAlimentacion, iCveMenu, dCantidadIngredienteOriginal, iAsistentes,
    cHoraProgramada, cClasificacionReporteMinuta)
  select u.CveNumeroUnidad, u.CveDelegacion, u.CveEsquema, u.CveLocalidad,
         p_icveminutadesarrollada, m.iCveMenu, pi.iCveIngrediente, h.iCveCatRegimenAlimenticio, m.iCveCatPlatillo,
         h.iCveHorarioAlimentacion, h.iCveCatTiempoAlimentacion, m.iCveMenu, coalesce(pi.dCantidad, 0) * p_asistentes, p_asistentes,
         h.cHoraProgramada, g.cDescripcion
  from tbl_pca_menu m
  join tbl_pca_horarioalimentacion h on h.iCveHorarioAlimentacion = m.iCveHorarioAlimentacion
  join tbl_pca_platilloingrediente pi on pi.iCveCatPlatillo = m.iCveCatPlatillo
  left join tbl_pca_catingrediente i on i.iCveIngrediente = pi.iCveIngrediente
  left join tbl_pca_catgrupoalimenticio g on g.iCveCatGrupoAlimenticio = i.iCveCatGrupoAlimenticio
  left join pca_unidad() u on true
  where m.iCveMenu = p_icvemenu;
$$;

-- INSERT_MINUTAS_DESARROLLADAS: the ten menus of a block (numbers from the initial one), one a
-- weekday from the initial date, each with its detail for the attendees counted per meal time
-- (asist[k] holds meal time k's parameter; a meal time not sent is not served); the calendar's non-working
-- days (dnl_dia_laborable) get none: their menu is served on the block's next working day, or the
-- one before when none follows, so the block keeps every number. Returns the numbers created.
create or replace function usp_pca_generarminutasdesarrolladas(p_icveconcentradoraciones integer,
  p_inumerominuta_minutainicial integer, p_dfechaaplicacion_minutainicial timestamp,
  p_icanasistlact1_tom1 integer default null, p_icanasistlact1_tom2 integer default null, p_icanasistlact1_hid1 integer default null, p_icanasistlact1_tom3 integer default null,
  p_icanasistlact1_tom4 integer default null, p_icanasistlact1_tom5 integer default null, p_icanasistlact2_tom1 integer default null, p_icanasistlact2_tom2 integer default null,
  p_icanasistlact2_hid1 integer default null, p_icanasistlact2_tom3 integer default null, p_icanasistlact2_tom4 integer default null, p_icanasistlact2_tom5 integer default null,
  p_icanasistcomp1_des integer default null, p_icanasistcomp1_tom1 integer default null, p_icanasistcomp1_hid1 integer default null, p_icanasistcomp1_com integer default null,
  p_icanasistcomp1_tom2 integer default null, p_icanasistcomp1_hid2 integer default null, p_icanasistcomp1_tom3 integer default null, p_icanasistcomp1_tom4 integer default null,
  p_icanasistcomp2_des integer default null, p_icanasistcomp2_tom1 integer default null, p_icanasistcomp2_hid1 integer default null, p_icanasistcomp2_com integer default null,
  p_icanasistcomp2_tom2 integer default null, p_icanasistcomp2_hid2 integer default null, p_icanasistcomp2_mer integer default null, p_icanasistcomp2_tom3 integer default null,
  p_icanasistcomp2_tom4 integer default null, p_icanasistcomp3_des integer default null, p_icanasistcomp3_tom1 integer default null, p_icanasistcomp3_hid1 integer default null,
  p_icanasistcomp3_com integer default null, p_icanasistcomp3_tom2 integer default null, p_icanasistcomp3_hid2 integer default null, p_icanasistcomp3_mer integer default null,
  p_icanasistcomp3_tom3 integer default null, p_icanasistcomp3_tom4 integer default null, p_icanasisttran1_des integer default null, p_icanasisttran1_tom1 integer default null,
  p_icanasisttran1_hid1 integer default null, p_icanasisttran1_com integer default null, p_icanasisttran1_tom2 integer default null, p_icanasisttran1_hid2 integer default null,
  p_icanasisttran1_colref1 integer default null, p_icanasisttran1_mer integer default null, p_icanasisttran1_tom3 integer default null, p_icanasisttran1_colref2 integer default null,
  p_icanasisttran2_des integer default null, p_icanasisttran2_tom1 integer default null, p_icanasisttran2_hid1 integer default null, p_icanasisttran2_com integer default null,
  p_icanasisttran2_tom2 integer default null, p_icanasisttran2_hid2 integer default null, p_icanasisttran2_colref1 integer default null, p_icanasisttran2_mer integer default null,
  p_icanasisttran2_tom3 integer default null, p_icanasisttran2_colref2 integer default null, p_icanasistnorm1_des integer default null, p_icanasistnorm1_colmat integer default null,
  p_icanasistnorm1_com integer default null, p_icanasistnorm1_colves integer default null, p_icanasistnorm1_colref1 integer default null, p_icanasistnorm1_mer integer default null,
  p_icanasistnorm1_colref2 integer default null, p_icanasistnorm2_des integer default null, p_icanasistnorm2_colmat integer default null, p_icanasistnorm2_com integer default null,
  p_icanasistnorm2_colves integer default null, p_icanasistnorm2_colref1 integer default null, p_icanasistnorm2_mer integer default null, p_icanasistnorm2_colref2 integer default null)
returns varchar language plpgsql as $$
declare
  asist integer[] := array[p_icanasistlact1_tom1, p_icanasistlact1_tom2, p_icanasistlact1_hid1, p_icanasistlact1_tom3, p_icanasistlact1_tom4, p_icanasistlact1_tom5,
    p_icanasistlact2_tom1, p_icanasistlact2_tom2, p_icanasistlact2_hid1, p_icanasistlact2_tom3, p_icanasistlact2_tom4, p_icanasistlact2_tom5,
    p_icanasistcomp1_des, p_icanasistcomp1_tom1, p_icanasistcomp1_hid1, p_icanasistcomp1_com, p_icanasistcomp1_tom2, p_icanasistcomp1_hid2,
    p_icanasistcomp1_tom3, p_icanasistcomp1_tom4, p_icanasistcomp2_des, p_icanasistcomp2_tom1, p_icanasistcomp2_hid1, p_icanasistcomp2_com,
    p_icanasistcomp2_tom2, p_icanasistcomp2_hid2, p_icanasistcomp2_mer, p_icanasistcomp2_tom3, p_icanasistcomp2_tom4, p_icanasistcomp3_des,
    p_icanasistcomp3_tom1, p_icanasistcomp3_hid1, p_icanasistcomp3_com, p_icanasistcomp3_tom2, p_icanasistcomp3_hid2, p_icanasistcomp3_mer,
    p_icanasistcomp3_tom3, p_icanasistcomp3_tom4, p_icanasisttran1_des, p_icanasisttran1_tom1, p_icanasisttran1_com, p_icanasisttran1_tom2,
    p_icanasisttran1_hid2, p_icanasisttran1_colref1, p_icanasisttran1_mer, p_icanasisttran1_tom3, p_icanasisttran1_colref2, p_icanasisttran2_des,
    p_icanasisttran2_tom1, p_icanasisttran2_com, p_icanasisttran2_tom2, p_icanasisttran2_hid2, p_icanasisttran2_colref1, p_icanasisttran2_mer,
    p_icanasisttran2_tom3, p_icanasisttran2_colref2, p_icanasistnorm1_des, p_icanasistnorm1_colmat, p_icanasistnorm1_com, p_icanasistnorm1_colves,
    p_icanasistnorm1_colref1, p_icanasistnorm1_mer, p_icanasistnorm1_colref2, p_icanasisttran1_hid1, p_icanasisttran2_hid1, p_icanasistnorm2_des,
    p_icanasistnorm2_colmat, p_icanasistnorm2_com, p_icanasistnorm2_colves, p_icanasistnorm2_colref1, p_icanasistnorm2_mer, p_icanasistnorm2_colref2];
  fecha date := p_dfechaaplicacion_minutainicial::date;
  fin date := (select max(g)::date from (select g from generate_series(p_dfechaaplicacion_minutainicial::date,
    p_dfechaaplicacion_minutainicial::date + 13, interval '1 day') g where extract(isodow from g) < 6 limit 10) s);
  dia date;
  numero integer;
  cve integer;
  m record;
  hechas varchar := '';
begin
  for k in 0..9 loop
    numero := p_inumerominuta_minutainicial + k;
    while extract(isodow from fecha) > 5 loop fecha := fecha + 1; end loop;
    -- A non-working day's menu moves to the block's next working day (the one before when none follows).
    dia := coalesce((select min(g)::date from generate_series(fecha, fin, interval '1 day') g where dnl_dia_laborable(g::date)),
      (select max(g)::date from generate_series(p_dfechaaplicacion_minutainicial::date, fecha, interval '1 day') g where dnl_dia_laborable(g::date)));
    insert into tbl_pca_minutadesarrollada (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, iNumeroMinuta,
      iCveConcentradoRaciones, dFechaElaboracion, dFechaAplicacion, bFrutaAsignada, iEstatusSustitucion, iEstatusIntercambio)
    select u.CveNumeroUnidad, u.CveDelegacion, u.CveEsquema, u.CveLocalidad, numero, p_icveconcentradoraciones,
           localtimestamp, dia, false, 0, 0
    from (select 1) one left join pca_unidad() u on true
    returning iCveMinutaDesarrollada into cve;
    for m in select mn.iCveMenu, mn.iCveHorarioAlimentacion from tbl_pca_menu mn where mn.iNumeroMinuta = numero loop
      if m.iCveHorarioAlimentacion between 1 and 72 and asist[m.iCveHorarioAlimentacion] is not null then
        perform pca_insertar_detalle_menu(cve, m.iCveMenu, asist[m.iCveHorarioAlimentacion]);
      end if;
    end loop;
    hechas := hechas || case when hechas = '' then '' else ',' end || numero;
    fecha := fecha + 1;
  end loop;
  return hechas;
end $$;

-- READ_MINUTAS_DESARROLLADAS: type 1 the menus of a concentrate, type 2 those applied in a date
-- range, otherwise every menu. Both DAO copies read it by name (two sets of names).
create or replace function usp_pca_readminutasrds(p_itipoconsulta integer default 0, p_icveconcentradoraciones integer default null,
  p_dfechaaplicacioninicio timestamp default null, p_dfechaaplicacionfinal timestamp default null)
returns table (iCveMinutaDesarrollada bigint, iNumeroMinuta integer, iCveConcentradoRaciones integer, bPlaneado boolean,
               dFechaElaboracion timestamp, dFechaAplicacion timestamp, iEstatusSustitucion integer, bFrutaAsignada boolean,
               iCveOrdenCompra integer, iEstatusIntercambio smallint,
               CveMinutaDesarrollada bigint, NumeroMinuta integer, CveConcentradoRaciones integer, Planeado boolean,
               FechaElaboracion timestamp, FechaAplicacion timestamp, EstadoSustitucion integer, FrutaAsignada boolean,
               CveOrdenCompra integer)
language sql stable as $$
  select md.iCveMinutaDesarrollada::bigint, md.iNumeroMinuta, md.iCveConcentradoRaciones, coalesce(c.bPlaneado, false),
         md.dFechaElaboracion, md.dFechaAplicacion, coalesce(md.iEstatusSustitucion, 0), md.bFrutaAsignada, md.iCveOrdenCompra,
         coalesce(md.iEstatusIntercambio, 0::smallint),
         md.iCveMinutaDesarrollada::bigint, md.iNumeroMinuta, md.iCveConcentradoRaciones, coalesce(c.bPlaneado, false),
         md.dFechaElaboracion, md.dFechaAplicacion, coalesce(md.iEstatusSustitucion, 0), md.bFrutaAsignada, md.iCveOrdenCompra
  from tbl_pca_minutadesarrollada md
  left join tbl_pca_concentradoraciones c on c.iCveConcentradoRaciones = md.iCveConcentradoRaciones
  where case coalesce(p_itipoconsulta, 0)
          when 1 then md.iCveConcentradoRaciones = p_icveconcentradoraciones
          when 2 then md.dFechaAplicacion::date between p_dfechaaplicacioninicio::date and p_dfechaaplicacionfinal::date
          else true end
  order by md.dFechaAplicacion, md.iCveMinutaDesarrollada;
$$;

-- The detail of developed menus for the reports: type 1 the menus applied on a day (the date comes
-- as a date or as text), type 2 the menus of a concentrate. p_sustituida shows each substituted
-- ingredient's substitute and quantity.
create or replace function pca_minutas_detalle(p_sustituida boolean, p_itipoconsulta integer, p_fecha timestamp,
                                               p_icveconcentradoraciones integer)
returns table (CveMinutaDesarrollada bigint, NumeroMinuta integer, FechaElaboracion timestamp, FechaAplicacion timestamp,
               EstadoFrutaAsignada boolean, CveRegimenAlimenticio smallint, NombreRegimenAlimenticio varchar,
               CvePlatillo integer, NombrePlatillo varchar, CveIngrediente integer, NombreIngrediente varchar,
               UnidadMedida varchar, ClaveCBA varchar, CveCatIngredienteSustitucion integer, NombreIngredienteSustituido varchar,
               CveCatTiempoAlimentacion smallint, NombreTiempoAlimentacion varchar, Asistentes integer, TotalIngrediente numeric,
               ClasificacionReporte varchar, HorarioAlimentacion integer, HoraProgramada varchar)
language sql stable as $$
  select md.iCveMinutaDesarrollada::bigint, md.iNumeroMinuta, md.dFechaElaboracion, md.dFechaAplicacion,
         coalesce(md.bFrutaAsignada, false), d.iCveCatRegimenAlimenticio, r.cDescripcion, d.iCveCatPlatillo, p.cDescripcion,
         d.iCveIngrediente, i.cDescripcion, um.cAbreviatura, i.cClaveCBA,
         case when p_sustituida then d.iCveCatIngredienteSustitucion end,
         case when p_sustituida then s.cDescripcion end,
         d.iCveCatTiempoAlimentacion, t.cDescripcion, d.iAsistentes,
         case when p_sustituida and d.iCveCatIngredienteSustitucion is not null
              then coalesce(d.dCantidadIngredienteSustituido, d.dCantidadIngredienteOriginal)
              else d.dCantidadIngredienteOriginal end,
         d.cClasificacionReporteMinuta, d.iCveHorarioAlimentacion, d.cHoraProgramada
  from tbl_pca_minutadesarrollada md
  join tbl_pca_minutadesarrollada_detalle d on d.iCveMinutaDesarrollada = md.iCveMinutaDesarrollada
  left join tbl_pca_catregimenalimenticio r on r.iCveCatRegimenAlimenticio = d.iCveCatRegimenAlimenticio
  left join tbl_pca_catplatillo p on p.iCveCatPlatillo = d.iCveCatPlatillo
  left join tbl_pca_catingrediente i on i.iCveIngrediente = d.iCveIngrediente
  left join tbl_pca_catunidadmedida um on um.iCveCatUnidadMedida = i.iCveCatUnidadMedida
  left join tbl_pca_catingredientesustitucion s on s.iCveCatIngredienteSustitucion = d.iCveCatIngredienteSustitucion
  left join tbl_pca_cattiempoalimentacion t on t.iCveCatTiempoAlimentacion = d.iCveCatTiempoAlimentacion
  where case when p_itipoconsulta = 2 then md.iCveConcentradoRaciones = p_icveconcentradoraciones
             else md.dFechaAplicacion::date = p_fecha::date end
  order by md.dFechaAplicacion, d.iCveCatRegimenAlimenticio, d.iCveHorarioAlimentacion, d.iCveCatPlatillo, d.iCveIngrediente;
$$;

create or replace function usp_pca_readminutasrdsdetalle(p_itipoconsulta integer default 1, p_dfechaaplicacion timestamp default null,
  p_icveconcentradoraciones integer default null, p_cfechaaplicacion timestamp default null)
returns table (CveMinutaDesarrollada bigint, NumeroMinuta integer, FechaElaboracion timestamp, FechaAplicacion timestamp,
               EstadoFrutaAsignada boolean, CveRegimenAlimenticio smallint, NombreRegimenAlimenticio varchar,
               CvePlatillo integer, NombrePlatillo varchar, CveIngrediente integer, NombreIngrediente varchar,
               UnidadMedida varchar, ClaveCBA varchar, CveCatIngredienteSustitucion integer, NombreIngredienteSustituido varchar,
               CveCatTiempoAlimentacion smallint, NombreTiempoAlimentacion varchar, Asistentes integer, TotalIngrediente numeric,
               ClasificacionReporte varchar, HorarioAlimentacion integer, HoraProgramada varchar)
language sql stable as $$
  select * from pca_minutas_detalle(false, p_itipoconsulta, coalesce(p_dfechaaplicacion, p_cfechaaplicacion), p_icveconcentradoraciones);
$$;

create or replace function usp_pca_readminutassustituidasrdsdetalle(p_itipoconsulta integer default 1, p_dfechaaplicacion timestamp default null,
  p_icveconcentradoraciones integer default null, p_cfechaaplicacion timestamp default null)
returns table (CveMinutaDesarrollada bigint, NumeroMinuta integer, FechaElaboracion timestamp, FechaAplicacion timestamp,
               EstadoFrutaAsignada boolean, CveRegimenAlimenticio smallint, NombreRegimenAlimenticio varchar,
               CvePlatillo integer, NombrePlatillo varchar, CveIngrediente integer, NombreIngrediente varchar,
               UnidadMedida varchar, ClaveCBA varchar, CveCatIngredienteSustitucion integer, NombreIngredienteSustituido varchar,
               CveCatTiempoAlimentacion smallint, NombreTiempoAlimentacion varchar, Asistentes integer, TotalIngrediente numeric,
               ClasificacionReporte varchar, HorarioAlimentacion integer, HoraProgramada varchar)
language sql stable as $$
  select * from pca_minutas_detalle(true, p_itipoconsulta, coalesce(p_dfechaaplicacion, p_cfechaaplicacion), p_icveconcentradoraciones);
$$;

-- ===================== Meal-time swap =====================
-- READ_MINUTAS_DESARROLLADAS_INTERCAMBIO_TA: the menus of the current planning.
create or replace function usp_pca_readminutasintercambiota()
returns table (iCveMinutaDesarrollada integer, iNumeroMinuta integer, dFechaAplicacion timestamp, bFrutaAsignada boolean,
               iEstatusIntercambio smallint)
language sql stable as $$
  select md.iCveMinutaDesarrollada, md.iNumeroMinuta, md.dFechaAplicacion, coalesce(md.bFrutaAsignada, false),
         coalesce(md.iEstatusIntercambio, 0::smallint)
  from tbl_pca_minutadesarrollada md where md.iCveConcentradoRaciones = pca_concentrado_actual()
  order by md.dFechaAplicacion, md.iCveMinutaDesarrollada;
$$;

create or replace function usp_pca_updatemindesestatusintercambiota(p_icveminutadesarrollada integer, p_iestatusintercambio integer)
returns void language sql as $$
  update tbl_pca_minutadesarrollada set iEstatusIntercambio = p_iestatusintercambio, bEnviar = true
  where iCveMinutaDesarrollada = p_icveminutadesarrollada;
$$;

-- INTERCAMBIAR_TA: serves at a meal time of a developed menu the catalogue menu with that sequence
-- number instead of its own: the swap is recorded and the meal time's detail rebuilt from the new
-- menu's dish for the same attendees.
create or replace function usp_pca_intercambiarta(p_icveminutadesarrollada integer, p_icvehorarioalimentacion integer, p_iconsecutivo integer)
returns void language plpgsql as $$
declare
  menu integer;
  asistentes integer;
begin
  select m.iCveMenu into menu from tbl_pca_menu m
  where m.iCveHorarioAlimentacion = p_icvehorarioalimentacion and m.iConsecutivo = p_iconsecutivo
  order by m.iCveMenu limit 1;
  if menu is null then
    raise exception 'No existe el menú % del horario de alimentación %', p_iconsecutivo, p_icvehorarioalimentacion;
  end if;
  select coalesce(max(d.iAsistentes), 0) into asistentes from tbl_pca_minutadesarrollada_detalle d
  where d.iCveMinutaDesarrollada = p_icveminutadesarrollada and d.iCveHorarioAlimentacion = p_icvehorarioalimentacion;
  delete from tbl_pca_intercambiotiempoalimentacion
  where iCveMinutaDesarrollada = p_icveminutadesarrollada and iCveHorarioAlimentacion = p_icvehorarioalimentacion;
  insert into tbl_pca_intercambiotiempoalimentacion (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad,
    iCveMinutaDesarrollada, iCveHorarioAlimentacion, iCveMenu, dFechaIntercambio)
  select u.CveNumeroUnidad, u.CveDelegacion, u.CveEsquema, u.CveLocalidad, p_icveminutadesarrollada,
         p_icvehorarioalimentacion, menu, localtimestamp
  from (select 1) one left join pca_unidad() u on true;
  delete from tbl_pca_minutadesarrollada_detalle
  where iCveMinutaDesarrollada = p_icveminutadesarrollada and iCveHorarioAlimentacion = p_icvehorarioalimentacion;
  perform pca_insertar_detalle_menu(p_icveminutadesarrollada, menu, asistentes);
end $$;

-- The swaps made in the current planning for a regimen.
create or replace function usp_pca_searchintercambiostaplanactual(p_icvecatregimenalimenticio integer)
returns table (iCveMinutaDesarrollada integer, iNumeroMinuta integer, iCveHorarioAlimentacion integer, cDescripcion varchar,
               iConsecutivo integer)
language sql stable as $$
  select i.iCveMinutaDesarrollada, md.iNumeroMinuta, i.iCveHorarioAlimentacion, t.cDescripcion, m.iConsecutivo
  from tbl_pca_intercambiotiempoalimentacion i
  join tbl_pca_minutadesarrollada md on md.iCveMinutaDesarrollada = i.iCveMinutaDesarrollada
  join tbl_pca_horarioalimentacion h on h.iCveHorarioAlimentacion = i.iCveHorarioAlimentacion
  left join tbl_pca_cattiempoalimentacion t on t.iCveCatTiempoAlimentacion = h.iCveCatTiempoAlimentacion
  left join tbl_pca_menu m on m.iCveMenu = i.iCveMenu
  where md.iCveConcentradoRaciones = pca_concentrado_actual() and h.iCveCatRegimenAlimenticio = p_icvecatregimenalimenticio
  order by md.dFechaAplicacion, i.iCveHorarioAlimentacion;
$$;

-- SEARCH_PREVIEW_MENU_MODIFICADO: the dishes a regimen is served by the developed menus between two
-- menu keys, as the swaps left them.
create or replace function usp_pca_readplatillointercambiota(p_iminutainicial integer, p_iminutalfinal integer, p_iregimenalimenticio integer)
returns table (iNumeroMinuta integer, iCveCatRegimenAlimenticio smallint, cDescripcionRegimen varchar,
               iCveCatTiempoAlimentacion smallint, cDescripcionTiempo varchar, iCveCatPlatillo integer,
               cDescripcionPlatillo varchar, dKilocalorias numeric)
language sql stable as $$
  select distinct md.iNumeroMinuta, d.iCveCatRegimenAlimenticio, r.cDescripcion, d.iCveCatTiempoAlimentacion, t.cDescripcion,
         d.iCveCatPlatillo, p.cDescripcion, coalesce(p.dKilocalorias, 0)
  from tbl_pca_minutadesarrollada md
  join tbl_pca_minutadesarrollada_detalle d on d.iCveMinutaDesarrollada = md.iCveMinutaDesarrollada
  left join tbl_pca_catregimenalimenticio r on r.iCveCatRegimenAlimenticio = d.iCveCatRegimenAlimenticio
  left join tbl_pca_cattiempoalimentacion t on t.iCveCatTiempoAlimentacion = d.iCveCatTiempoAlimentacion
  left join tbl_pca_catplatillo p on p.iCveCatPlatillo = d.iCveCatPlatillo
  where md.iCveMinutaDesarrollada between p_iminutainicial and p_iminutalfinal
    and d.iCveCatRegimenAlimenticio = p_iregimenalimenticio
  order by md.iNumeroMinuta, d.iCveCatTiempoAlimentacion, d.iCveCatPlatillo;
$$;

-- ===================== Fruit =====================
-- The water and dish availability of a developed menu: per meal time, the types of its dishes that take
-- fruit, drinks (1) and dishes (2), as the water/dish key (CveCatPlatillo) that an assignment takes.
create or replace function usp_pca_readdisponibilidadaguaplatillobyminutards(p_icveminutadesarrollada bigint)
returns table (CveCatPlatillo integer, CveHorarioAlimentacion integer) language sql stable as $$
  select distinct p.iTipoPlatillo, d.iCveHorarioAlimentacion
  from tbl_pca_minutadesarrollada_detalle d join tbl_pca_catplatillo p on p.iCveCatPlatillo = d.iCveCatPlatillo
  where d.iCveMinutaDesarrollada = p_icveminutadesarrollada and p.iTipoPlatillo in (1, 2)
  order by 2, 1;
$$;

-- The fruit assigned to the dishes of a developed menu.
create or replace function usp_pca_readfrutasaguaplatillobyminutards(p_icveminutadesarrollada bigint)
returns table (CveCatPlatillo integer, CveHorarioAlimentacion integer, CveCatFruta integer, NombreFruta varchar)
language sql stable as $$
  select distinct d.iCveCatPlatillo, d.iCveHorarioAlimentacion, f.iCveCatFrutas, f.cDescripcion
  from tbl_pca_controlfrutasminutadesarrollada c
  join tbl_pca_minutadesarrollada_detalle d on d.iCveMinutaDesarrollada_Detalle = c.iCveMinutaDesarrollada_Detalle
  join tbl_pca_catfrutas f on f.iCveCatFrutas = c.iCveCatFrutas
  where d.iCveMinutaDesarrollada = p_icveminutadesarrollada
  order by 2, 1;
$$;

-- One assignment: the fruit goes into the dishes of that type served at the meal time; the first
-- detail row of each dish gets the fruit's proportion for drinks (type 1) or dishes, by its correction factor.
create or replace function pca_asignar_fruta(p_icveminutadesarrollada integer, p_itipoplatillo integer,
                                             p_icvehorarioalimentacion integer, p_icvecatfruta integer)
returns void language sql as $$
  delete from tbl_pca_controlfrutasminutadesarrollada c using tbl_pca_minutadesarrollada_detalle d, tbl_pca_catplatillo p
  where d.iCveMinutaDesarrollada_Detalle = c.iCveMinutaDesarrollada_Detalle and p.iCveCatPlatillo = d.iCveCatPlatillo
    and d.iCveMinutaDesarrollada = p_icveminutadesarrollada and d.iCveHorarioAlimentacion = p_icvehorarioalimentacion
    and p.iTipoPlatillo = p_itipoplatillo;
  insert into tbl_pca_controlfrutasminutadesarrollada (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad,
    iCveMinutaDesarrollada_Detalle, iCveCatFrutas, dProporcion)
  select distinct on (d.iCveCatPlatillo) u.CveNumeroUnidad, u.CveDelegacion, u.CveEsquema, u.CveLocalidad, d.iCveMinutaDesarrollada_Detalle, f.iCveCatFrutas,
         coalesce(case when p_itipoplatillo = 1 then f.dProporcionParaAgua else f.dProporcionParaPlatillo end, 0)
           * coalesce(f.dFactorCorreccion, 1) * coalesce(d.iAsistentes, 0)
  from tbl_pca_minutadesarrollada_detalle d
  join tbl_pca_catplatillo p on p.iCveCatPlatillo = d.iCveCatPlatillo
  join tbl_pca_catfrutas f on f.iCveCatFrutas = p_icvecatfruta
  left join pca_unidad() u on true
  where d.iCveMinutaDesarrollada = p_icveminutadesarrollada and d.iCveHorarioAlimentacion = p_icvehorarioalimentacion
    and p.iTipoPlatillo = p_itipoplatillo
  order by d.iCveCatPlatillo, d.iCveMinutaDesarrollada_Detalle;
$$;

-- INSERT_CONTROL_FRUTAS_MINUTA_DESARROLLADA: one assignment (type of dish, meal time, fruit).
-- SET_FRUTAS_AGUA_PLATILLO_BY_MINUTA_RDS: all of a menu's assignments packed in one text,
-- "type,meal time,fruit" groups separated by "|" or ";"; the menu is then marked as having fruit.
create or replace function usp_pca_generaasignacionfrutasaguaplatillo(p_icveminutadesarrollada bigint,
  p_itipoplatillo integer default null, p_icvehorarioalimentacion integer default null, p_icvecatfruta integer default null,
  p_cstrallvaluesarray varchar default null)
returns void language plpgsql as $$
declare
  grupo text;
  v text[];
begin
  if p_cstrallvaluesarray is null then
    perform pca_asignar_fruta(p_icveminutadesarrollada::integer, p_itipoplatillo, p_icvehorarioalimentacion, p_icvecatfruta);
    return;
  end if;
  foreach grupo in array regexp_split_to_array(p_cstrallvaluesarray, '[|;]') loop
    v := regexp_split_to_array(btrim(grupo), '\s*,\s*');
    if array_length(v, 1) >= 3 and v[1] <> '' then
      perform pca_asignar_fruta(p_icveminutadesarrollada::integer, v[1]::integer, v[2]::integer, v[3]::integer);
    end if;
  end loop;
  update tbl_pca_minutadesarrollada set bFrutaAsignada = true, bEnviar = true
  where iCveMinutaDesarrollada = p_icveminutadesarrollada;
end $$;

create or replace function usp_pca_updatemindesestatusasignacionfruta(p_icveminutadesarrollada integer)
returns void language sql as $$
  update tbl_pca_minutadesarrollada set bFrutaAsignada = true, bEnviar = true
  where iCveMinutaDesarrollada = p_icveminutadesarrollada;
$$;

-- ===================== Ingredient substitution =====================
-- The ingredients of a dish at a meal time of a developed menu, with their substitution group and
-- the substitute chosen, if any.
create or replace function usp_pca_searchingredientesbymindesandregaliandtiemaliandplat(p_icveminutadesarrollada bigint,
  p_icvehorarioalimentacion integer, p_icvecatplatillo integer, p_icvecatregimenalimenticio integer default null)
returns table (CveIngrediente integer, IngredienteOriginal varchar, CveCatGrupoSustitucion integer, IngredienteSustituido varchar)
language sql stable as $$
  select distinct d.iCveIngrediente, i.cDescripcion, coalesce(i.iCveCatGrupoSustitucion, 0), s.cDescripcion
  from tbl_pca_minutadesarrollada_detalle d
  left join tbl_pca_catingrediente i on i.iCveIngrediente = d.iCveIngrediente
  left join tbl_pca_catingredientesustitucion s on s.iCveCatIngredienteSustitucion = d.iCveCatIngredienteSustitucion
  where d.iCveMinutaDesarrollada = p_icveminutadesarrollada and d.iCveHorarioAlimentacion = p_icvehorarioalimentacion
    and d.iCveCatPlatillo = p_icvecatplatillo
    and (p_icvecatregimenalimenticio is null or d.iCveCatRegimenAlimenticio = p_icvecatregimenalimenticio)
  order by 2;
$$;

-- SET_SUSTITUCION_INGREDIENTES: replaces an ingredient by a substitute of its substitution group in
-- the developed menus whose keys lie from the initial to the final one: type 1 only in the dish
-- at the meal time given, type 2 in every dish and meal time of the regimen. One row, true when
-- some row changed; false when the substitute is not of the ingredient's group or nothing matched.
create or replace function usp_pca_generasustitucioningredientes(p_itiposustitucion integer,
  p_icveminutadesarrollada_inicio bigint, p_icveminutadesarrollada_final bigint, p_icvecatregimenalimenticio integer,
  p_icvehorarioalimentacion integer, p_icvecatplatillo integer, p_icveingrediente_original integer,
  p_icveingrediente_sustituido integer)
returns table (Resultado boolean) language plpgsql as $$
declare
  n integer;
begin
  if not exists (select 1 from tbl_pca_catingrediente i
                 join tbl_pca_catingredientesustitucion s on s.iCveCatGrupoSustitucion = i.iCveCatGrupoSustitucion
                 where i.iCveIngrediente = p_icveingrediente_original
                   and s.iCveCatIngredienteSustitucion = p_icveingrediente_sustituido) then
    return query select false;
    return;
  end if;
  update tbl_pca_minutadesarrollada_detalle d
     set iCveCatIngredienteSustitucion = p_icveingrediente_sustituido,
         dCantidadIngredienteSustituido = d.dCantidadIngredienteOriginal, bEnviar = true
   where d.iCveMinutaDesarrollada between p_icveminutadesarrollada_inicio and p_icveminutadesarrollada_final
     and d.iCveIngrediente = p_icveingrediente_original
     and d.iCveCatRegimenAlimenticio = p_icvecatregimenalimenticio
     and (p_itiposustitucion = 2 or (d.iCveHorarioAlimentacion = p_icvehorarioalimentacion and d.iCveCatPlatillo = p_icvecatplatillo));
  get diagnostics n = row_count;
  if n > 0 then
    update tbl_pca_minutadesarrollada md set iEstatusSustitucion = 1, bEnviar = true
    where md.iCveMinutaDesarrollada between p_icveminutadesarrollada_inicio and p_icveminutadesarrollada_final
      and exists (select 1 from tbl_pca_minutadesarrollada_detalle d where d.iCveMinutaDesarrollada = md.iCveMinutaDesarrollada
                  and d.iCveCatIngredienteSustitucion = p_icveingrediente_sustituido);
  end if;
  return query select n > 0;
end $$;

-- ===================== Sync =====================
create or replace function usp_readsyncpca_minutadesarrollada()
returns table (iCveMinutaDesarrollada integer, CveNumeroUnidad varchar, CveDelegacion varchar, CveEsquema varchar,
               CveLocalidad varchar, iNumeroMinuta integer, iCveConcentradoRaciones integer, dFechaElaboracion timestamp,
               dFechaAplicacion timestamp, bFrutaAsignada boolean, iCveOrdenCompra integer)
language sql stable as $$
  select md.iCveMinutaDesarrollada, md.CveNumeroUnidad, md.CveDelegacion, md.CveEsquema, md.CveLocalidad, md.iNumeroMinuta,
         md.iCveConcentradoRaciones, md.dFechaElaboracion, md.dFechaAplicacion, md.bFrutaAsignada, md.iCveOrdenCompra
  from tbl_pca_minutadesarrollada md where md.bEnviar order by md.iCveMinutaDesarrollada;
$$;

create or replace function usp_updatesyncpca_minutadesarrollada(p_icveminutadesarrollada integer, p_cvenumerounidad varchar default null,
  p_cvedelegacion varchar default null, p_cveesquema varchar default null, p_cvelocalidad varchar default null)
returns void language sql as $$
  update tbl_pca_minutadesarrollada set bEnviar = false where iCveMinutaDesarrollada = p_icveminutadesarrollada;
$$;

create or replace function usp_readsyncpca_minutadesarrollada_detalle()
returns table (iCveMinutaDesarrollada_Detalle integer, CveNumeroUnidad varchar, CveDelegacion varchar, CveEsquema varchar,
               CveLocalidad varchar, iCveMinutaDesarrollada integer, iCveMenuPlatilloDesarrollado integer, iCveIngrediente integer,
               iCveCatIngredienteSustitucion integer, iCveCatRegimenAlimenticio smallint, iCveCatPlatillo integer,
               iCveHorarioAlimentacion integer, iCveCatTiempoAlimentacion smallint, iCveMenu integer,
               dCantidadIngredienteOriginal numeric, dCantidadIngredienteSustituido numeric, iAsistentes integer,
               cHoraProgramada varchar, cClasificacionReporteMinuta varchar)
language sql stable as $$
  select d.iCveMinutaDesarrollada_Detalle, d.CveNumeroUnidad, d.CveDelegacion, d.CveEsquema, d.CveLocalidad,
         d.iCveMinutaDesarrollada, d.iCveMenuPlatilloDesarrollado, d.iCveIngrediente, d.iCveCatIngredienteSustitucion,
         d.iCveCatRegimenAlimenticio, d.iCveCatPlatillo, d.iCveHorarioAlimentacion, d.iCveCatTiempoAlimentacion, d.iCveMenu,
         d.dCantidadIngredienteOriginal, d.dCantidadIngredienteSustituido, d.iAsistentes, d.cHoraProgramada,
         d.cClasificacionReporteMinuta
  from tbl_pca_minutadesarrollada_detalle d where d.bEnviar order by d.iCveMinutaDesarrollada_Detalle;
$$;

create or replace function usp_readsyncpca_minutadesarrollada_detalleenv()
returns table (iCveMinutaDesarrollada_Detalle integer, CveNumeroUnidad varchar, CveDelegacion varchar, CveEsquema varchar,
               CveLocalidad varchar, iCveMinutaDesarrollada integer, iCveMenuPlatilloDesarrollado integer, iCveIngrediente integer,
               iCveCatIngredienteSustitucion integer, iCveCatRegimenAlimenticio smallint, iCveCatPlatillo integer,
               iCveHorarioAlimentacion integer, iCveCatTiempoAlimentacion smallint, iCveMenu integer,
               dCantidadIngredienteOriginal numeric, dCantidadIngredienteSustituido numeric, iAsistentes integer,
               cHoraProgramada varchar, cClasificacionReporteMinuta varchar)
language sql stable as $$
  select * from usp_readsyncpca_minutadesarrollada_detalle();
$$;

create or replace function usp_updatesyncpca_minutadesarrollada_detalle(p_icveminutadesarrollada_detalle integer,
  p_cvenumerounidad varchar default null, p_cvedelegacion varchar default null, p_cveesquema varchar default null,
  p_cvelocalidad varchar default null)
returns void language sql as $$
  update tbl_pca_minutadesarrollada_detalle set bEnviar = false where iCveMinutaDesarrollada_Detalle = p_icveminutadesarrollada_detalle;
$$;

create or replace function usp_readsyncpca_controlfrutasminutadesarrollada()
returns table (iCveControlFrutasMinutaDesarrollada integer, CveNumeroUnidad varchar, CveDelegacion varchar, CveEsquema varchar,
               CveLocalidad varchar, iCveMinutaDesarrollada_Detalle integer, iCveCatFrutas integer, dProporcion numeric)
language sql stable as $$
  select c.iCveControlFrutasMinutaDesarrollada, c.CveNumeroUnidad, c.CveDelegacion, c.CveEsquema, c.CveLocalidad,
         c.iCveMinutaDesarrollada_Detalle, c.iCveCatFrutas, c.dProporcion
  from tbl_pca_controlfrutasminutadesarrollada c where c.bEnviar order by c.iCveControlFrutasMinutaDesarrollada;
$$;

create or replace function usp_readsyncpca_controlfrutasminutadesarrolladaenv()
returns table (iCveControlFrutasMinutaDesarrollada integer, CveNumeroUnidad varchar, CveDelegacion varchar, CveEsquema varchar,
               CveLocalidad varchar, iCveMinutaDesarrollada_Detalle integer, iCveCatFrutas integer, dProporcion numeric)
language sql stable as $$
  select * from usp_readsyncpca_controlfrutasminutadesarrollada();
$$;

create or replace function usp_updatesyncpca_controlfrutasminutadesarrollada(p_icvecontrolfrutasminutadesarrollada integer,
  p_cvenumerounidad varchar default null, p_cvedelegacion varchar default null, p_cveesquema varchar default null,
  p_cvelocalidad varchar default null)
returns void language sql as $$
  update tbl_pca_controlfrutasminutadesarrollada set bEnviar = false
  where iCveControlFrutasMinutaDesarrollada = p_icvecontrolfrutasminutadesarrollada;
$$;

create or replace function usp_readsyncpca_intercambiotiempoalimentacion()
returns table (iCveIntercambioTiempoAlimentacion integer, CveNumeroUnidad varchar, CveDelegacion varchar, CveEsquema varchar,
               CveLocalidad varchar, iCveMinutaDesarrollada integer, iCveHorarioAlimentacion integer, iCveMenu integer,
               dFechaIntercambio timestamp)
language sql stable as $$
  select i.iCveIntercambioTiempoAlimentacion, i.CveNumeroUnidad, i.CveDelegacion, i.CveEsquema, i.CveLocalidad,
         i.iCveMinutaDesarrollada, i.iCveHorarioAlimentacion, i.iCveMenu, i.dFechaIntercambio
  from tbl_pca_intercambiotiempoalimentacion i where i.bEnviar order by i.iCveIntercambioTiempoAlimentacion;
$$;

create or replace function usp_updatesyncpca_intercambiotiempoalimentacion(p_icveintercambiotiempoalimentacion integer,
  p_cvenumerounidad varchar default null, p_cvedelegacion varchar default null, p_cveesquema varchar default null,
  p_cvelocalidad varchar default null)
returns void language sql as $$
  update tbl_pca_intercambiotiempoalimentacion set bEnviar = false
  where iCveIntercambioTiempoAlimentacion = p_icveintercambiotiempoalimentacion;
$$;
