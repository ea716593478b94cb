-- Food planning (PlaCA): suppliers and purchase orders.
-- DAOs: Pca_CatProveedorDao.2, Pca_OrdenCompraDao.2, Pca_OrdenCompra_DetalleDao.2, Placa/OrdenCompraDao.
-- A purchase order gathers what the developed menus of up to five days (Monday to Friday) need:
-- one line per ingredient (or substitute, or fruit) with the quantity of each day.

-- ===================== Suppliers =====================
create or replace function usp_pca_searchproveedores()
returns table (iCveCatProveedor integer, cEmpresa varchar, cRepresentante varchar, cGiro varchar, cRFC varchar,
               cDomicilio varchar, cCedEmpadronamiento varchar, bEliminado boolean)
language sql stable as $$
  select p.iCveCatProveedor, p.cEmpresa, p.cRepresentante, p.cGiro, p.cRFC, p.cDomicilio, p.cCedEmpadronamiento,
         coalesce(p.bEliminado, false)
  from tbl_pca_catproveedor p order by p.cEmpresa;
$$;

-- The suppliers an order line can name: those not disabled.
create or replace function usp_pca_searchproveedoresbasedto()
returns table (iCveCatProveedor integer, cEmpresa varchar) language sql stable as $$
  select p.iCveCatProveedor, p.cEmpresa from tbl_pca_catproveedor p where not coalesce(p.bEliminado, false) order by p.cEmpresa;
$$;

create or replace function usp_pca_createproveedor(p_cempresa varchar, p_crepresentante varchar default null, p_cgiro varchar default null,
  p_crfc varchar default null, p_cdomicilio varchar default null, p_ccedempadronamiento varchar default null)
returns void language sql as $$
  insert into tbl_pca_catproveedor (cEmpresa, cRepresentante, cGiro, cRFC, cDomicilio, cCedEmpadronamiento, bEliminado)
  values (p_cempresa, p_crepresentante, p_cgiro, p_crfc, p_cdomicilio, p_ccedempadronamiento, false);
$$;

create or replace function usp_pca_updateproveedor(p_icvecatproveedor integer, p_cempresa varchar, p_crepresentante varchar default null,
  p_cgiro varchar default null, p_crfc varchar default null, p_cdomicilio varchar default null, p_ccedempadronamiento varchar default null)
returns void language sql as $$
  update tbl_pca_catproveedor set cEmpresa = p_cempresa, cRepresentante = p_crepresentante, cGiro = p_cgiro, cRFC = p_crfc,
         cDomicilio = p_cdomicilio, cCedEmpadronamiento = p_ccedempadronamiento, bEnviar = true
  where iCveCatProveedor = p_icvecatproveedor;
$$;

-- CHANGE_ESTATUS_PROVEEDOR / DISABLE_PROVEEDOR (PlacaDeshabilitarProveedorCmd): the status given is
-- the supplier's disabled flag.
create or replace function usp_pca_enableproveedor(p_icvecatproveedor integer, p_bestatus boolean)
returns void language sql as $$
  update tbl_pca_catproveedor set bEliminado = coalesce(p_bestatus, false), bEnviar = true
  where iCveCatProveedor = p_icvecatproveedor;
$$;

create or replace function usp_readsyncpca_catproveedor()
returns table (iCveCatProveedor integer, cEmpresa varchar, cRepresentante varchar, cGiro varchar, cRFC varchar,
               cDomicilio varchar, cCedEmpadronamiento varchar, bEliminado boolean)
language sql stable as $$
  select p.iCveCatProveedor, p.cEmpresa, p.cRepresentante, p.cGiro, p.cRFC, p.cDomicilio, p.cCedEmpadronamiento,
         coalesce(p.bEliminado, false)
  from tbl_pca_catproveedor p where p.bEnviar order by p.iCveCatProveedor;
$$;

create or replace function usp_updatesyncpca_catproveedor(p_icvecatproveedor integer)
returns void language sql as $$
  update tbl_pca_catproveedor set bEnviar = false where iCveCatProveedor = p_icvecatproveedor;
$$;

-- ===================== Purchase orders =====================
-- INSERT_ORDENES_COMPRA / SET_GENERACION_ORDENES_COMPRA: one order for the developed menus applied
-- on the dates given that no order covers yet; its lines sum each ingredient (the substitute where
-- one was chosen) and each assigned fruit per day. Answers 'True', or 'False' when no menu is left
-- to order (frmOrdenCompra shows "True", "False" or else the text itself).
create or replace function usp_pca_generarordenescompra(p_iopcionsurtido integer default null,
  p_dfechaminuta_lunes timestamp default null, p_dfechaminuta_martes timestamp default null,
  p_dfechaminuta_miercoles timestamp default null, p_dfechaminuta_jueves timestamp default null,
  p_dfechaminuta_viernes timestamp default null)
returns table (Resultado varchar) language plpgsql as $$
declare
  dias date[] := array[p_dfechaminuta_lunes::date, p_dfechaminuta_martes::date, p_dfechaminuta_miercoles::date,
                       p_dfechaminuta_jueves::date, p_dfechaminuta_viernes::date];
  orden integer;
begin
  create temp table if not exists pca_tmp_minutas (iCveMinutaDesarrollada integer, dia integer) on commit drop;
  delete from pca_tmp_minutas;
  insert into pca_tmp_minutas
  select md.iCveMinutaDesarrollada, k
  from generate_subscripts(dias, 1) k
  join tbl_pca_minutadesarrollada md on md.dFechaAplicacion::date = dias[k] and md.iCveOrdenCompra is null;
  if not exists (select 1 from pca_tmp_minutas) then
    return query select 'False'::varchar;
    return;
  end if;
  insert into tbl_pca_ordencompra (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, dFechaElaboracion, dFechaSurtido,
    iCveOpcionSurtido, bOrdenCerrada)
  select u.CveNumeroUnidad, u.CveDelegacion, u.CveEsquema, u.CveLocalidad, localtimestamp,
         (select min(x) from unnest(dias) x), p_iopcionsurtido, false
  from (select 1) one left join pca_unidad() u on true
  returning iCveOrdenCompra into orden;
  insert into tbl_pca_ordencompra_detalle (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, iCveOrdenCompra,
    iCveIngrediente, iCveCatIngredienteSustitucion, iCveCatFrutas,
    dFechaUtilizacionLunes, dFechaUtilizacionMartes, dFechaUtilizacionMiercoles, dFechaUtilizacionJueves, dFechaUtilizacionViernes,
    dCantidadLunes, dCantidadMartes, dCantidadMiercoles, dCantidadJueves, dCantidadViernes, dCantidadTotal)
  select u.CveNumeroUnidad, u.CveDelegacion, u.CveEsquema, u.CveLocalidad, orden, l.ing, l.sus, l.fruta,
         case when l.c1 is not null then dias[1] end, case when l.c2 is not null then dias[2] end,
         case when l.c3 is not null then dias[3] end, case when l.c4 is not null then dias[4] end,
         case when l.c5 is not null then dias[5] end,
         l.c1, l.c2, l.c3, l.c4, l.c5, coalesce(l.c1, 0) + coalesce(l.c2, 0) + coalesce(l.c3, 0) + coalesce(l.c4, 0) + coalesce(l.c5, 0)
  from (
    select q.ing, q.sus, q.fruta,
           sum(q.cant) filter (where q.dia = 1) c1, sum(q.cant) filter (where q.dia = 2) c2, sum(q.cant) filter (where q.dia = 3) c3,
           sum(q.cant) filter (where q.dia = 4) c4, sum(q.cant) filter (where q.dia = 5) c5
    from (
      select case when d.iCveCatIngredienteSustitucion is null then d.iCveIngrediente end ing, d.iCveCatIngredienteSustitucion sus,
             null::integer fruta, t.dia,
             case when d.iCveCatIngredienteSustitucion is null then d.dCantidadIngredienteOriginal
                  else coalesce(d.dCantidadIngredienteSustituido, d.dCantidadIngredienteOriginal) end cant
      from pca_tmp_minutas t join tbl_pca_minutadesarrollada_detalle d on d.iCveMinutaDesarrollada = t.iCveMinutaDesarrollada
      union all
      select null, null, c.iCveCatFrutas, t.dia, c.dProporcion
      from pca_tmp_minutas t join tbl_pca_minutadesarrollada_detalle d on d.iCveMinutaDesarrollada = t.iCveMinutaDesarrollada
      join tbl_pca_controlfrutasminutadesarrollada c on c.iCveMinutaDesarrollada_Detalle = d.iCveMinutaDesarrollada_Detalle) q
    group by q.ing, q.sus, q.fruta) l
  left join pca_unidad() u on true;
  update tbl_pca_minutadesarrollada md set iCveOrdenCompra = orden, bEnviar = true
  from pca_tmp_minutas t where t.iCveMinutaDesarrollada = md.iCveMinutaDesarrollada;
  return query select 'True'::varchar;
end $$;

-- SEARCH_ORDENES_COMPRA_PERIODO_SURTIDO: the orders to be supplied within the period.
create or replace function usp_pca_searchordenescompraperidosurtido(p_dfechasurtidoinicio timestamp, p_dfechasurtidofin timestamp)
returns table (CveOrdenCompra integer, FechaElaboracion timestamp, FechaSurtido timestamp, CveOpcionSurtido integer, OrdenCerrada boolean)
language sql stable as $$
  select o.iCveOrdenCompra, o.dFechaElaboracion, o.dFechaSurtido, coalesce(o.iCveOpcionSurtido, 0), coalesce(o.bOrdenCerrada, false)
  from tbl_pca_ordencompra o
  where o.dFechaSurtido::date between p_dfechasurtidoinicio::date and p_dfechasurtidofin::date
  order by o.dFechaSurtido, o.iCveOrdenCompra;
$$;

-- SET_CERRAR_ORDEN_COMPRA / UPDATE_CERRAR_ORDEN_COMPRA.
create or replace function usp_pca_cerrarordencompra(p_icveordencompra integer)
returns void language sql as $$
  update tbl_pca_ordencompra set bOrdenCerrada = true, bEnviar = true where iCveOrdenCompra = p_icveordencompra;
$$;

-- The name, food group and unit of an order line (ingredient, substitute or fruit: the catalogue's
-- FRUTAS group, 5).
create or replace function pca_linea_orden(p_ing integer, p_sus integer, p_fruta integer)
returns table (nombre varchar, grupo smallint, nombregrupo varchar, cba varchar, unidad varchar)
language sql stable as $$
  select coalesce(s.cDescripcion, i.cDescripcion, f.cDescripcion), g.iCveCatGrupoAlimenticio, g.cDescripcion, i.cClaveCBA,
         um.cAbreviatura
  from (select 1) one
  left join tbl_pca_catingredientesustitucion s on s.iCveCatIngredienteSustitucion = p_sus
  left join tbl_pca_catfrutas f on f.iCveCatFrutas = p_fruta
  left join tbl_pca_catingrediente i on i.iCveIngrediente = coalesce(p_ing,
       (select min(x.iCveIngrediente) from tbl_pca_catingrediente x where x.iCveCatGrupoSustitucion = s.iCveCatGrupoSustitucion))
  left join tbl_pca_catgrupoalimenticio g on g.iCveCatGrupoAlimenticio = coalesce(i.iCveCatGrupoAlimenticio, case when f.iCveCatFrutas is not null then 5 end)
  left join tbl_pca_catunidadmedida um on um.iCveCatUnidadMedida = coalesce(i.iCveCatUnidadMedida, f.iCveCatUnidadMedida);
$$;

-- SEARCH_ORDEN_COMPRA_DETALLE: the lines of an order of one food group (0: every line).
create or replace function usp_pca_searchordencompradetalle(p_icveordencompra integer, p_icvecatgrupoalimenticio integer default 0)
returns table (CveOrdenCompraDetalle integer, NombreIngrediente varchar, AbreviaturaUnidadMedida varchar,
               FechaUtilizacionLunes timestamp, FechaUtilizacionMartes timestamp, FechaUtilizacionMiercoles timestamp,
               FechaUtilizacionJueves timestamp, FechaUtilizacionViernes timestamp,
               CantidadLunes numeric, CantidadMartes numeric, CantidadMiercoles numeric, CantidadJueves numeric, CantidadViernes numeric,
               CantidadTotal numeric, CantidadPresentacion numeric, CantidadSurtida numeric, CantidadRecibida numeric,
               CostoUnitario numeric, CostoTotal numeric, Observaciones varchar, Proveedor integer)
language sql stable as $$
  select d.iCveOrdenCompra_Detalle, l.nombre, l.unidad,
         d.dFechaUtilizacionLunes, d.dFechaUtilizacionMartes, d.dFechaUtilizacionMiercoles, d.dFechaUtilizacionJueves,
         d.dFechaUtilizacionViernes, d.dCantidadLunes, d.dCantidadMartes, d.dCantidadMiercoles, d.dCantidadJueves, d.dCantidadViernes,
         coalesce(d.dCantidadTotal, 0), coalesce(d.dCantidadPresentacion, 0), coalesce(d.dCantidadSurtida, 0),
         coalesce(d.dCantidadRecibida, 0), coalesce(d.dCostoUnitario, 0), coalesce(d.dCostoTotal, 0), d.cObservaciones,
         d.iCveCatProveedor
  from tbl_pca_ordencompra_detalle d
  cross join lateral pca_linea_orden(d.iCveIngrediente, d.iCveCatIngredienteSustitucion, d.iCveCatFrutas) l
  where d.iCveOrdenCompra = p_icveordencompra
    and (coalesce(p_icvecatgrupoalimenticio, 0) = 0 or l.grupo = p_icvecatgrupoalimenticio)
  order by l.nombre;
$$;

-- SEARCH_ORDEN_COMPRA_DETALLE_REPORTE: the order with every line, its first menu and its supplier.
create or replace function usp_pca_searchordencompradetallereporte(p_icveordencompra integer)
returns table (CveOrdenCompra integer, FolioOrdenCompra varchar, FechaElaboracion timestamp, FechaSurtido timestamp,
               CveMinutaDesarrollada integer, NumeroMinuta integer, FechaAplicacion timestamp, CveCatGrupoAlimenticio integer,
               NombreGrupoAlimenticio varchar, ClaveCBA varchar, NombreIngrediente varchar, UnidadMedida varchar,
               FechaUtilizacionLunes timestamp, FechaUtilizacionMartes timestamp, FechaUtilizacionMiercoles timestamp,
               FechaUtilizacionJueves timestamp, FechaUtilizacionViernes timestamp,
               CantidadLunes numeric, CantidadMartes numeric, CantidadMiercoles numeric, CantidadJueves numeric, CantidadViernes numeric,
               CantidadTotal numeric, CantidadPresentacion numeric, CantidadSurtida numeric, CantidadRecibida numeric,
               CostoUnitario numeric, CostoTotal numeric, Observaciones varchar, CveCatProveedor integer, Empresa varchar,
               Representante varchar, Giro varchar, RFC varchar, Domicilio varchar, CedEmpadronamiento varchar)
language sql stable as $$
  select o.iCveOrdenCompra, ('OC-' || lpad(o.iCveOrdenCompra::text, 6, '0'))::varchar, o.dFechaElaboracion, o.dFechaSurtido,
         coalesce(m.iCveMinutaDesarrollada, 0), coalesce(m.iNumeroMinuta, 0), coalesce(m.dFechaAplicacion, o.dFechaSurtido),
         coalesce(l.grupo, 0)::integer, l.nombregrupo, l.cba, l.nombre, l.unidad,
         d.dFechaUtilizacionLunes, d.dFechaUtilizacionMartes, d.dFechaUtilizacionMiercoles, d.dFechaUtilizacionJueves,
         d.dFechaUtilizacionViernes, d.dCantidadLunes, d.dCantidadMartes, d.dCantidadMiercoles, d.dCantidadJueves, d.dCantidadViernes,
         coalesce(d.dCantidadTotal, 0), coalesce(d.dCantidadPresentacion, 0), coalesce(d.dCantidadSurtida, 0),
         coalesce(d.dCantidadRecibida, 0), coalesce(d.dCostoUnitario, 0), coalesce(d.dCostoTotal, 0), d.cObservaciones,
         coalesce(d.iCveCatProveedor, 0), p.cEmpresa, p.cRepresentante, p.cGiro, p.cRFC, p.cDomicilio, p.cCedEmpadronamiento
  from tbl_pca_ordencompra o
  join tbl_pca_ordencompra_detalle d on d.iCveOrdenCompra = o.iCveOrdenCompra
  cross join lateral pca_linea_orden(d.iCveIngrediente, d.iCveCatIngredienteSustitucion, d.iCveCatFrutas) l
  left join lateral (select * from tbl_pca_minutadesarrollada x where x.iCveOrdenCompra = o.iCveOrdenCompra
                     order by x.dFechaAplicacion, x.iCveMinutaDesarrollada limit 1) m on true
  left join tbl_pca_catproveedor p on p.iCveCatProveedor = d.iCveCatProveedor
  where o.iCveOrdenCompra = p_icveordencompra
  order by l.grupo, l.nombre;
$$;

-- UPDATE_ORDEN_COMPRA_DETALLE: what the supplier delivered on one line.
create or replace function usp_pca_capturarordencompradetalle(p_icveordencompra_detalle integer, p_dcantidadpresentacion numeric default null,
  p_dcantidadsurtida numeric default null, p_dcantidadrecibida numeric default null, p_dcostounitario numeric default null,
  p_dcostototal numeric default null, p_cobservaciones varchar default null, p_iproveedor integer default null)
returns void language sql as $$
  update tbl_pca_ordencompra_detalle set dCantidadPresentacion = p_dcantidadpresentacion, dCantidadSurtida = p_dcantidadsurtida,
         dCantidadRecibida = p_dcantidadrecibida, dCostoUnitario = p_dcostounitario, dCostoTotal = p_dcostototal,
         cObservaciones = p_cobservaciones, iCveCatProveedor = p_iproveedor, bEnviar = true
  where iCveOrdenCompra_Detalle = p_icveordencompra_detalle;
$$;

-- ===================== Sync =====================
create or replace function usp_readsyncpca_ordencompra()
returns table (iCveOrdenCompra integer, CveNumeroUnidad varchar, CveDelegacion varchar, CveEsquema varchar, CveLocalidad varchar,
               dFechaElaboracion timestamp, dFechaSurtido timestamp, iCveOpcionSurtido integer, bOrdenCerrada boolean)
language sql stable as $$
  select o.iCveOrdenCompra, o.CveNumeroUnidad, o.CveDelegacion, o.CveEsquema, o.CveLocalidad, o.dFechaElaboracion, o.dFechaSurtido,
         o.iCveOpcionSurtido, o.bOrdenCerrada
  from tbl_pca_ordencompra o where o.bEnviar order by o.iCveOrdenCompra;
$$;

create or replace function usp_updatesyncpca_ordencompra(p_icveordencompra integer, p_cvenumerounidad varchar default null,
  p_cvedelegacion varchar default null, p_cveesquema varchar default null, p_cvelocalidad varchar default null)
returns void language sql as $$
  update tbl_pca_ordencompra set bEnviar = false where iCveOrdenCompra = p_icveordencompra;
$$;

create or replace function usp_readsyncpca_ordencompra_detalle()
returns table (iCveOrdenCompra_Detalle integer, CveNumeroUnidad varchar, CveDelegacion varchar, CveEsquema varchar, CveLocalidad varchar,
               iCveIngrediente integer, iCveCatIngredienteSustitucion integer, iCveCatFrutas integer,
               dFechaUtilizacionLunes timestamp, dFechaUtilizacionMartes timestamp, dFechaUtilizacionMiercoles timestamp,
               dFechaUtilizacionJueves timestamp, dFechaUtilizacionViernes timestamp,
               dCantidadLunes numeric, dCantidadMartes numeric, dCantidadMiercoles numeric, dCantidadJueves numeric,
               dCantidadViernes numeric, dCantidadTotal numeric, dCantidadPresentacion numeric, dCantidadSurtida numeric,
               dCantidadRecibida numeric, dCostoUnitario numeric, dCostoTotal numeric, cObservaciones varchar,
               iCveOrdenCompra integer, iCveCatProveedor integer)
language sql stable as $$
  select d.iCveOrdenCompra_Detalle, d.CveNumeroUnidad, d.CveDelegacion, d.CveEsquema, d.CveLocalidad, d.iCveIngrediente,
         d.iCveCatIngredienteSustitucion, d.iCveCatFrutas, d.dFechaUtilizacionLunes, d.dFechaUtilizacionMartes,
         d.dFechaUtilizacionMiercoles, d.dFechaUtilizacionJueves, d.dFechaUtilizacionViernes, d.dCantidadLunes, d.dCantidadMartes,
         d.dCantidadMiercoles, d.dCantidadJueves, d.dCantidadViernes, d.dCantidadTotal, d.dCantidadPresentacion, d.dCantidadSurtida,
         d.dCantidadRecibida, d.dCostoUnitario, d.dCostoTotal, d.cObservaciones, d.iCveOrdenCompra, d.iCveCatProveedor
  from tbl_pca_ordencompra_detalle d where d.bEnviar order by d.iCveOrdenCompra_Detalle;
$$;

create or replace function usp_updatesyncpca_ordencompra_detalle(p_icveordencompra_detalle integer, p_cvenumerounidad varchar default null,
  p_cvedelegacion varchar default null, p_cveesquema varchar default null, p_cvelocalidad varchar default null)
returns void language sql as $$
  update tbl_pca_ordencompra_detalle set bEnviar = false where iCveOrdenCompra_Detalle = p_icveordencompra_detalle;
$$;
