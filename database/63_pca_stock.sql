-- Food planning (PlaCA): food stock, its entries and warehouse vouchers, the stock alarm and report.
-- DAOs: Pca_StockAlimentosDao.2, Pca_StockAlimentos_DetalleDao.2, Pca_MovimientosStockDao.2, Placa/StockDao.
-- tbl_pca_stockalimentos is the catalogue of what each stock (iCveTipoStock) holds and needs;
-- tbl_pca_stockalimentos_detalle the existence per presentation; tbl_pca_movimientosstock every
-- entry (bTipoMovimiento true) and voucher line (false), with its folio.

-- Existence of a stock item over its presentations.
create or replace function pca_existencia(p_icvestockalimentos integer)
returns numeric language sql stable as $$
  select coalesce(sum(d.dExistencia), 0) from tbl_pca_stockalimentos_detalle d where d.iCveStockAlimentos = p_icvestockalimentos;
$$;

-- The amount a presentation's text holds ("2.5 KG" gives 2.5), 0 when it starts with no number.
create or replace function pca_capacidad(p_cpresentacion varchar)
returns numeric language sql immutable as $$
  select coalesce(nullif(substring(p_cpresentacion from '^\s*([0-9]+(\.[0-9]+)?)'), '')::numeric, 0);
$$;

-- A quantity as text without trailing decimal zeros (2.500 gives "2.5", 10.000 gives "10").
create or replace function pca_numero_texto(p_numero numeric)
returns varchar language sql immutable as $$
  select case when position('.' in p_numero::text) > 0 then rtrim(rtrim(p_numero::text, '0'), '.') else p_numero::text end::varchar;
$$;

-- SEARCH_STOCK_INGREDIENTES: the items of a stock.
create or replace function usp_pca_readingredientesstock(p_icvetipostock integer)
returns table (iCveStockAlimentos integer, cIngrediente varchar) language sql stable as $$
  select s.iCveStockAlimentos, i.cDescripcion
  from tbl_pca_stockalimentos s left join tbl_pca_catingrediente i on i.iCveIngrediente = s.iCveIngrediente
  where s.iCveTipoStock = p_icvetipostock order by i.cDescripcion;
$$;

-- SEARCH_STOCK_INGREDIENTES_EXISTENTES: the items of a stock that have existence (a voucher can
-- only take those).
create or replace function usp_pca_readingredientesexistentesstock(p_istock integer)
returns table (CveStockAlimentos integer, NombreIngrediente varchar) language sql stable as $$
  select s.iCveStockAlimentos, i.cDescripcion
  from tbl_pca_stockalimentos s left join tbl_pca_catingrediente i on i.iCveIngrediente = s.iCveIngrediente
  where s.iCveTipoStock = p_istock and pca_existencia(s.iCveStockAlimentos) > 0 order by i.cDescripcion;
$$;

-- SEARCH_EXISTENCIA_POR_CVESTOCKALIMENTO: one item with its existence.
create or replace function usp_pca_readstockporingrediente(p_icvestockalimentos integer)
returns table (CveStockAlimento integer, NombreIngrediente varchar, RacionNino varchar, Presentacion varchar,
               CantidadNecesaria numeric, Existencia numeric, UnidadMedidaPresentacion varchar)
language sql stable as $$
  select s.iCveStockAlimentos, i.cDescripcion, s.cRacionNino, s.cPresentacion, coalesce(s.dCantidadNecesaria, 0),
         pca_existencia(s.iCveStockAlimentos), s.cUnidadMedidaPresentacion
  from tbl_pca_stockalimentos s left join tbl_pca_catingrediente i on i.iCveIngrediente = s.iCveIngrediente
  where s.iCveStockAlimentos = p_icvestockalimentos;
$$;

-- SEARCH_ALARMA_STOCK_ALIMENTOS: the items whose existence is below what the stock needs.
create or replace function usp_pca_readalarmastock()
returns table (NombreIngrediente varchar, NombreStock varchar, CantidadNecesaria numeric, Existencia numeric,
               CantidadFaltante numeric, UnidadMedidaPresentacion varchar)
language sql stable as $$
  select x.ing, x.stock, x.nec, x.ex, x.nec - x.ex, x.um from (
    select i.cDescripcion ing, t.cDescripcion stock, coalesce(s.dCantidadNecesaria, 0) nec,
           pca_existencia(s.iCveStockAlimentos) ex, s.cUnidadMedidaPresentacion um, s.iCveTipoStock, s.iCveStockAlimentos
    from tbl_pca_stockalimentos s
    left join tbl_pca_catingrediente i on i.iCveIngrediente = s.iCveIngrediente
    left join tbl_pca_cattipostock t on t.iCveTipoStock = s.iCveTipoStock) x
  where x.ex < x.nec
  order by x.iCveTipoStock, x.ing;
$$;

-- SEARCH_STOCK_ALIMENTOS_REP_ALARMA: the alarm's items with the rations for the enrolled children and
-- the presentations to buy to cover what is missing.
create or replace function usp_pca_readalarmastockrep()
returns table (CveTipoStock integer, NombreIngrediente varchar, RacionPorNino varchar, NumeroRacines integer,
               UnidadMedidaPresentacion varchar, CantidadNecesaria numeric, CapacidadDePresentacion varchar,
               PresentacionesRequeridas integer)
language sql stable as $$
  select s.iCveTipoStock, i.cDescripcion, s.cRacionNino,
         (select count(*) from ninos n where n.CveEstatus = 3)::integer,
         s.cUnidadMedidaPresentacion, coalesce(s.dCantidadNecesaria, 0), s.cPresentacion,
         case when pca_capacidad(s.cPresentacion) > 0
              then ceil((coalesce(s.dCantidadNecesaria, 0) - pca_existencia(s.iCveStockAlimentos)) / pca_capacidad(s.cPresentacion))
              else ceil(coalesce(s.dCantidadNecesaria, 0) - pca_existencia(s.iCveStockAlimentos)) end::integer
  from tbl_pca_stockalimentos s left join tbl_pca_catingrediente i on i.iCveIngrediente = s.iCveIngrediente
  where pca_existencia(s.iCveStockAlimentos) < coalesce(s.dCantidadNecesaria, 0)
  order by s.iCveTipoStock, i.cDescripcion;
$$;

-- SEARCH_STOCK_ALIMENTOS_REPORTE: the items of the stocks chosen (1, 2, 3) with existence and shortfall.
create or replace function usp_pca_readreportestock(bstock1 boolean default false, bstock2 boolean default false, bstock3 boolean default false)
returns table (iCveTipoStock integer, cNombreTipoStock varchar, cNombreIngrediente varchar, cPresentacion varchar,
               dCantidadNecesaria numeric, dExistencia numeric, dCantidadFaltante numeric, cUnidadMedidaPresentacion varchar)
language sql stable as $$
  select s.iCveTipoStock, t.cDescripcion, i.cDescripcion, s.cPresentacion, coalesce(s.dCantidadNecesaria, 0),
         pca_existencia(s.iCveStockAlimentos),
         greatest(coalesce(s.dCantidadNecesaria, 0) - pca_existencia(s.iCveStockAlimentos), 0), s.cUnidadMedidaPresentacion
  from tbl_pca_stockalimentos s
  left join tbl_pca_catingrediente i on i.iCveIngrediente = s.iCveIngrediente
  left join tbl_pca_cattipostock t on t.iCveTipoStock = s.iCveTipoStock
  where (bstock1 and s.iCveTipoStock = 1) or (bstock2 and s.iCveTipoStock = 2) or (bstock3 and s.iCveTipoStock = 3)
  order by s.iCveTipoStock, i.cDescripcion;
$$;

-- UPDATE_MOVIMIENTO_STOCK / CREATE_MOVIMIENTO_STOCK: p_bTipoMovimiento true enters p_dCantidad of an
-- item in the presentation given (p_dPresentacion p_cUnidadPresentacion); false takes it out on a
-- voucher, from the oldest entries first. The output is the (first) movement's key: 0 when the item
-- does not exist or the amount is not positive, -1 when a voucher asks for more than the existence
-- (nothing is changed then).
create or replace function usp_pca_createmovimientosstock(p_icvestockalimentos integer, p_dpresentacion numeric default null,
  p_cunidadpresentacion varchar default null, p_dcantidad numeric default null, p_cjustificacion varchar default null,
  p_btipomovimiento boolean default true, inout p_iresultadooperacion bigint default null)
language plpgsql as $$
declare
  folio varchar;
  presentacion varchar;
  detalle integer;
  resto numeric;
  toma numeric;
  d record;
  mov integer;
begin
  p_iresultadooperacion := 0;
  if not exists (select 1 from tbl_pca_stockalimentos s where s.iCveStockAlimentos = p_icvestockalimentos)
     or coalesce(p_dcantidad, 0) <= 0 then
    return;
  end if;
  if coalesce(p_btipomovimiento, true) then
    presentacion := nullif(btrim(pca_numero_texto(coalesce(p_dpresentacion, 0)) || ' ' || coalesce(p_cunidadpresentacion, '')), '');
    if coalesce(p_dpresentacion, 0) = 0 then
      select s.cPresentacion into presentacion from tbl_pca_stockalimentos s where s.iCveStockAlimentos = p_icvestockalimentos;
    end if;
    select d2.iCveStockAlimentosDetalle into detalle from tbl_pca_stockalimentos_detalle d2
    where d2.iCveStockAlimentos = p_icvestockalimentos and d2.cPresentacion is not distinct from presentacion
    order by d2.iCveStockAlimentosDetalle limit 1;
    if detalle is null then
      insert into tbl_pca_stockalimentos_detalle (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad,
        iCveStockAlimentos, cPresentacion, dExistencia, dFechaEntrada)
      select u.CveNumeroUnidad, u.CveDelegacion, u.CveEsquema, u.CveLocalidad, p_icvestockalimentos, presentacion, 0, localtimestamp
      from (select 1) one left join pca_unidad() u on true
      returning iCveStockAlimentosDetalle into detalle;
    end if;
    update tbl_pca_stockalimentos_detalle set dExistencia = coalesce(dExistencia, 0) + p_dcantidad,
           dFechaEntrada = localtimestamp, bEnviar = true
    where iCveStockAlimentosDetalle = detalle;
    insert into tbl_pca_movimientosstock (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, cFolio, cJustificacion,
      iCveStockAlimentosDetalle, dCantidad, dFecha, bTipoMovimiento)
    select u.CveNumeroUnidad, u.CveDelegacion, u.CveEsquema, u.CveLocalidad, null, null, detalle, p_dcantidad, localtimestamp, true
    from (select 1) one left join pca_unidad() u on true
    returning iCveMovimientosStock into mov;
    update tbl_pca_movimientosstock set cFolio = 'E' || lpad(mov::text, 7, '0') where iCveMovimientosStock = mov;
    p_iresultadooperacion := mov;
    return;
  end if;
  if pca_existencia(p_icvestockalimentos) < p_dcantidad then
    p_iresultadooperacion := -1;
    return;
  end if;
  resto := p_dcantidad;
  for d in select * from tbl_pca_stockalimentos_detalle x
           where x.iCveStockAlimentos = p_icvestockalimentos and x.dExistencia > 0
           order by x.dFechaEntrada, x.iCveStockAlimentosDetalle loop
    exit when resto <= 0;
    toma := least(resto, d.dExistencia);
    update tbl_pca_stockalimentos_detalle set dExistencia = dExistencia - toma, bEnviar = true
    where iCveStockAlimentosDetalle = d.iCveStockAlimentosDetalle;
    insert into tbl_pca_movimientosstock (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, cFolio, cJustificacion,
      iCveStockAlimentosDetalle, dCantidad, dFecha, bTipoMovimiento)
    select u.CveNumeroUnidad, u.CveDelegacion, u.CveEsquema, u.CveLocalidad, folio, p_cjustificacion, d.iCveStockAlimentosDetalle,
           toma, localtimestamp, false
    from (select 1) one left join pca_unidad() u on true
    returning iCveMovimientosStock into mov;
    if folio is null then
      folio := 'V' || lpad(mov::text, 7, '0');
      update tbl_pca_movimientosstock set cFolio = folio where iCveMovimientosStock = mov;
      p_iresultadooperacion := mov;
    end if;
    resto := resto - toma;
  end loop;
end $$;

create or replace function pca_fecha_larga(p_fecha timestamp)
returns varchar language sql immutable as $$
  select (extract(day from p_fecha)::int || ' de ' ||
         (array['Enero','Febrero','Marzo','Abril','Mayo','Junio','Julio','Agosto','Septiembre','Octubre','Noviembre','Diciembre'])[extract(month from p_fecha)::int]
         || ' de ' || extract(year from p_fecha)::int)::varchar;
$$;

-- SEARCH_VALE_STOCK: the lines of a voucher: the movement alone, or with p_bAcumulado every line of
-- its folio.
create or replace function usp_pca_readvalealmacen(p_icvemovimientostock integer, p_bacumulado boolean default false)
returns table (NombreIngrediente varchar, Presentacion varchar, Folio varchar, FechaLarga varchar, Capacidad varchar,
               CantidadSolicitada varchar, Justificcion varchar)
language sql stable as $$
  select i.cDescripcion, s.cPresentacion, m.cFolio, pca_fecha_larga(m.dFecha), d.cPresentacion,
         (pca_numero_texto(m.dCantidad) || coalesce(' ' || s.cUnidadMedidaPresentacion, ''))::varchar,
         m.cJustificacion
  from tbl_pca_movimientosstock m
  join tbl_pca_stockalimentos_detalle d on d.iCveStockAlimentosDetalle = m.iCveStockAlimentosDetalle
  join tbl_pca_stockalimentos s on s.iCveStockAlimentos = d.iCveStockAlimentos
  left join tbl_pca_catingrediente i on i.iCveIngrediente = s.iCveIngrediente
  where m.iCveMovimientosStock = p_icvemovimientostock
     or (p_bacumulado and m.cFolio = (select m2.cFolio from tbl_pca_movimientosstock m2 where m2.iCveMovimientosStock = p_icvemovimientostock))
  order by m.iCveMovimientosStock;
$$;

-- ===================== Sync =====================
create or replace function usp_readsyncpca_movimientosstock()
returns table (iCveMovimientosStock integer, CveNumeroUnidad varchar, CveDelegacion varchar, CveEsquema varchar, CveLocalidad varchar,
               cFolio varchar, cJustificacion varchar, iCveStockAlimentosDetalle integer, dCantidad numeric, dFecha timestamp,
               bTipoMovimiento boolean)
language sql stable as $$
  select m.iCveMovimientosStock, m.CveNumeroUnidad, m.CveDelegacion, m.CveEsquema, m.CveLocalidad, m.cFolio, m.cJustificacion,
         m.iCveStockAlimentosDetalle, m.dCantidad, m.dFecha, m.bTipoMovimiento
  from tbl_pca_movimientosstock m where m.bEnviar order by m.iCveMovimientosStock;
$$;

create or replace function usp_updatesyncpca_movimientosstock(p_icvemovimientosstock integer, p_cvenumerounidad varchar default null,
  p_cvedelegacion varchar default null, p_cveesquema varchar default null, p_cvelocalidad varchar default null)
returns void language sql as $$
  update tbl_pca_movimientosstock set bEnviar = false where iCveMovimientosStock = p_icvemovimientosstock;
$$;

create or replace function usp_readsyncpca_stockalimentos_detalle()
returns table (iCveStockAlimentosDetalle integer, CveNumeroUnidad varchar, CveDelegacion varchar, CveEsquema varchar,
               CveLocalidad varchar, iCveStockAlimentos integer, cPresentacion varchar, dExistencia numeric, dFechaEntrada timestamp)
language sql stable as $$
  select d.iCveStockAlimentosDetalle, d.CveNumeroUnidad, d.CveDelegacion, d.CveEsquema, d.CveLocalidad, d.iCveStockAlimentos,
         d.cPresentacion, d.dExistencia, d.dFechaEntrada
  from tbl_pca_stockalimentos_detalle d where d.bEnviar order by d.iCveStockAlimentosDetalle;
$$;

create or replace function usp_updatesyncpca_stockalimentos_detalle(p_icvestockalimentosdetalle integer,
  p_cvenumerounidad varchar default null, p_cvedelegacion varchar default null, p_cveesquema varchar default null,
  p_cvelocalidad varchar default null)
returns void language sql as $$
  update tbl_pca_stockalimentos_detalle set bEnviar = false where iCveStockAlimentosDetalle = p_icvestockalimentosdetalle;
$$;
