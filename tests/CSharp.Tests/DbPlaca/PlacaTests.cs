/*
 * Drives the food-planning commands end to end against a live database and checks their results
 * with xUnit assertions. Each test writes its own rows, runs commands in sequence (Execute, then a
 * GetResult accessor) and removes what it wrote in a finally block, so later tests start from the
 * same state. An empty collection from Execute is taken as success throughout. The planning tests
 * share Planea, which builds a census and generates a planned concentrate, and BorraPlaneacion,
 * which deletes everything created after a remembered concentrate key. For that reason each of
 * them reads the highest concentrate key before calling Planea.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Command.Placa.AsignarFrutasAguaPlatillo;
using BELDETOR.Command.Placa.ConcentradoDeRaciones;
using BELDETOR.Command.Placa.IntercambiarTiemposAlimentacion;
using BELDETOR.Command.Placa.OrdenCompra;
using BELDETOR.Command.Placa.ReporteMinutaDesarrollada;
using BELDETOR.Command.Placa.Stock;
using BELDETOR.Command.Placa.SustituirIngredientes;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using Xunit;
using static CSharp.Tests.DbPlaca.DatosPlaca;

namespace CSharp.Tests.DbPlaca
{
    /// <summary>
    /// The food-planning jobs through their commands, against the stand-in and the database built
    /// from database/: stock entry and vouchers with the stock alarm, the ration counts of the
    /// concentrate, and the planning that develops the menus, substitutes ingredients and orders
    /// what they need.
    /// </summary>
    public class PlacaTests
    {
        /// <summary>
        /// Week 1 of the cycle with no menu developed yet: menus 1 to 10 from this Monday with no
        /// attendees, and the planned menus 11 to 20 two weeks later with the census (4 infants at
        /// their feed, 6 children at breakfast). Returns the planned concentrate's key.
        /// </summary>
        static int Planea()
        {
            // Attendance per meal-time key: 4 at key 1 and 6 at key 13. The fruit-order test
            // derives its expected 3 from the 6 at key 13.
            var censo = new Pca_CensoDto
            {
                Pca_ConcentradoRacionesDto = new Pca_ConcentradoRacionesDto { dFechaCreacion = DateTime.Now, bAutomatico = false },
                Lista_Pca_Censo_Detalle = new List<Pca_Censo_DetalleDto>
                {
                    new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = 1, iAsistencias = 4 },
                    new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = 13, iAsistencias = 6 }
                }
            };
            // GetResult hands back the new concentrate key as text, so it is parsed into the
            // returned int.
            var planeacion = new PlacaGenerarPlaneacionCmd(1, censo);
            Assert.Empty(planeacion.Execute());
            return int.Parse(planeacion.GetResult());
        }

        /// <summary>
        /// Deletes child rows before their parents for every concentrate above concentradoPrevio:
        /// order lines, orders, menu details, menus, census details, censuses and concentrates.
        /// Orders are found through tbl_pca_minutadesarrollada, so the menus must still exist when
        /// the two order deletes run. The last two deletes clear the fruit assignments for fruit
        /// 9980 and the time swaps for menu keys 99000 to 99299.
        /// </summary>
        static void BorraPlaneacion(int concentradoPrevio)
        {
            // Subquery text for the menus of the new concentrates, reused to reach their detail
            // rows.
            string minutas = "select iCveMinutaDesarrollada from tbl_pca_minutadesarrollada where iCveConcentradoRaciones > " + concentradoPrevio;
            Sql("delete from tbl_pca_ordencompra_detalle where iCveOrdenCompra in (select iCveOrdenCompra from tbl_pca_minutadesarrollada "
                + "where iCveConcentradoRaciones > " + concentradoPrevio + ")");
            Sql("delete from tbl_pca_ordencompra where iCveOrdenCompra in (select iCveOrdenCompra from tbl_pca_minutadesarrollada "
                + "where iCveConcentradoRaciones > " + concentradoPrevio + ")");
            Sql("delete from tbl_pca_minutadesarrollada_detalle where iCveMinutaDesarrollada in (" + minutas + ")");
            Sql("delete from tbl_pca_minutadesarrollada where iCveConcentradoRaciones > " + concentradoPrevio);
            Sql("delete from tbl_pca_censo_detalle where iCveCenso in (select iCveCenso from tbl_pca_censo where iCveConcentradoRaciones > "
                + concentradoPrevio + ")");
            Sql("delete from tbl_pca_censo where iCveConcentradoRaciones > " + concentradoPrevio);
            Sql("delete from tbl_pca_concentradoraciones where iCveConcentradoRaciones > " + concentradoPrevio);
            Sql("delete from tbl_pca_controlfrutasminutadesarrollada where iCveCatFrutas = 9980");
            Sql("delete from tbl_pca_intercambiotiempoalimentacion where iCveMenu between 99000 and 99299");
        }

        [Fact]
        public void Stock_EntradaValeYAlarma()
        {
            // The shipped stock item 1: rice of Stock 1, 10 KG needed in presentations of 1 KG.
            DbAcceso.ConexionBd.Asegura();
            try
            {
                // Enters 4 KG for stock item 1; the result is only checked for being positive.
                var entrada = new PlacaModificaStockIngredienteCmd(1, 1, "KG", 4);
                Assert.Empty(entrada.Execute());
                Assert.True(entrada.GetResult() > 0);

                // A voucher for more than the existence is refused and changes nothing.
                var excesivo = new PlacaInsertaValeAlmacenCmd(1, 5, "COMIDA");
                // Execute's errors are not checked here; the refusal shows as a result of -1,
                // since 5 exceeds the 4 KG just entered.
                excesivo.Execute();
                Assert.Equal(-1, excesivo.GetResult());

                // Issues 3 of the 4 KG, which leaves the 1 KG existence asserted below.
                var vale = new PlacaInsertaValeAlmacenCmd(1, 3, "COMIDA DEL DIA");
                Assert.Empty(vale.Execute());
                // Reads back the voucher just inserted, by the key its command returned.
                var lectura = new PlacaObtenerValeAlmacenCmd(vale.GetResult(), true);
                lectura.Execute();
                var linea = lectura.GetResultValeAlmacen().Single();
                Assert.StartsWith("V", linea.cFolio);
                Assert.Equal("COMIDA DEL DIA", linea.cJustificacion);

                var existencia = new PlacaObtenerStockPorIngredienteCmd(1);
                existencia.Execute();
                Assert.Equal(1m, existencia.GetResult().dExistencia);

                // 1 KG of the 10 needed: 9 presentations of 1 KG to buy.
                var alarma = new PlacaObtenerAlarmaStockReporteCmd();
                alarma.Execute();
                // The alarm row is picked by ingredient description, so other stock items in the
                // report do not change the count.
                Assert.Equal(9, alarma.GetResult().Single(s => s.Pca_StockAlimentosDto.Pca_IngredienteDto.cDescripcion == "ARROZ").iPresentacionesRequeridas);
            }
            finally
            {
                // Movements go before the stock detail rows they point to. All detail rows of
                // stock 1 are cleared, not just the ones this test added.
                Sql("delete from tbl_pca_movimientosstock where iCveStockAlimentosDetalle in "
                    + "(select iCveStockAlimentosDetalle from tbl_pca_stockalimentos_detalle where iCveStockAlimentos = 1)");
                Sql("delete from tbl_pca_stockalimentos_detalle where iCveStockAlimentos = 1");
            }
        }

        [Fact]
        public void Conteos_PorRegimenYDiaLaborable()
        {
            // Week of Monday 2 June 2025; Wednesday is a non-working day. The infant takes feed 1, the
            // 10-month child transition I's breakfast (39).
            Sql("insert into ninos (CURPNino, Nombre, FechaNacimiento, CveEstatus) values "
                + "('TPLACA1LACTANTE000', 'LACTANTE', '2025-03-01', 3), ('TPLACA2COMIDAS0000', 'MATERNAL', '2024-08-01', 3)");
            // The second child attends Monday twice (consecutive 1 and 2) and also on Wednesday;
            // the infant only on Monday.
            Sql("insert into asistencias (Consecutivo, Fecha, MesIngreso, CURPNino) values "
                + "(1, '2025-06-02', '202506', 'TPLACA1LACTANTE000'), (1, '2025-06-02', '202506', 'TPLACA2COMIDAS0000'), "
                + "(2, '2025-06-02', '202506', 'TPLACA2COMIDAS0000'), (1, '2025-06-04', '202506', 'TPLACA2COMIDAS0000')");
            // Marks Wednesday as non-working, so day 4 must drop out of the counted days even
            // though it has an attendance.
            Sql("insert into dianolaborable values ('2025-06-04', 'PRUEBA PLACA')");
            try
            {
                // Counts the whole week from Monday to Sunday.
                var cmd = new PlacaCalcularConcentradoCensoCmd(new DateTime(2025, 6, 2), new DateTime(2025, 6, 8));
                Assert.Empty(cmd.Execute());
                // The days' counts, then one row of averages per week of the menu cycle (no date).
                var conteos = cmd.GetResultConteosConcentradoCenso();
                var dias = conteos.Where(d => d.dFechaConteo.Year == 2025).ToList();
                // Only days 2, 3, 5 and 6 carry a count: day 4 is non-working, and days 7 and 8
                // are absent. The averages row falls outside dias because its year differs.
                Assert.Equal(new[] { 2, 3, 5, 6 }, dias.Select(d => d.dFechaConteo.Day));
                // Four day rows plus the one averages row make 5.
                Assert.Equal(5, conteos.Count);
                Func<int, int, int> raciones = (dia, horario) =>
                    dias.Single(d => d.dFechaConteo.Day == dia).Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == horario).iAsistencias;
                // The second child's two Monday attendances still give one ration at key 39, and
                // on Tuesday, with no attendance, the count is 0.
                Assert.Equal(1, raciones(2, 1));
                Assert.Equal(1, raciones(2, 39));
                Assert.Equal(0, raciones(3, 39));
            }
            finally
            {
                // Cleanup keys on the description and the TPLACA prefix, so only this test's rows
                // go.
                Sql("delete from dianolaborable where Descripcion = 'PRUEBA PLACA'");
                Sql("delete from asistencias where CURPNino like 'TPLACA%'");
                Sql("delete from ninos where CURPNino like 'TPLACA%'");
            }
        }

        [Fact]
        public void Conteos_CuentanAlMenorEnLosTiemposDeSuRegimen()
        {
            // A normal I child (30 months) present on Monday 2 June 2025: the census gives him a ration
            // at the catalogue's seven meal times of normal I (regimen 8), at none of another regimen.
            Sql("insert into ninos (CURPNino, Nombre, FechaNacimiento, CveEstatus) values ('TPLACA3NORMAL00000', 'MATERNAL B1', '2022-12-01', 3)");
            Sql("insert into asistencias (Consecutivo, Fecha, MesIngreso, CURPNino) values (1, '2025-06-02', '202506', 'TPLACA3NORMAL00000')");
            try
            {
                // A one-day range yields exactly one dated row, which Single takes.
                var cmd = new PlacaCalcularConcentradoCensoCmd(new DateTime(2025, 6, 2), new DateTime(2025, 6, 2));
                Assert.Empty(cmd.Execute());
                var raciones = cmd.GetResultConteosConcentradoCenso().Single(d => d.dFechaConteo.Year == 2025)
                    .Lista_Pca_Censo_Detalle.Where(c => c.iAsistencias > 0).ToList();
                // Only meal times with a positive count are kept, and there must be seven of them.
                Assert.Equal(7, raciones.Count);
                // Each kept meal time is looked up in the meal-time table and must belong to
                // regimen 8.
                Assert.All(raciones, c => Assert.Equal(8, Entero("select iCveCatRegimenAlimenticio from tbl_pca_horarioalimentacion where iCveHorarioAlimentacion = " + c.iCveHorarioAlimentacion)));
            }
            finally
            {
                Sql("delete from asistencias where CURPNino like 'TPLACA%'");
                Sql("delete from ninos where CURPNino like 'TPLACA%'");
            }
        }

        [Fact]
        public void Planeacion_MinutasSustitucionYOrdenDeCompra()
        {
            // Catalogue rows are added before the planning and removed in finally, after the
            // planning rows that refer to them.
            Catalogos();
            // The highest concentrate key before the test, or 0 on an empty table; BorraPlaneacion
            // removes everything above it.
            int concentradoPrevio = Entero("select coalesce(max(iCveConcentradoRaciones), 0) from tbl_pca_concentradoraciones");
            try
            {
                int concentrado = Planea();

                var reporte = new PlacaObtenerMinutaDesarrolladaDetalleOriginalCmd(2, null, concentrado);
                reporte.Execute();
                // Rows of dish 9951, one per planned menu, 11 to 20.
                var papillas = reporte.GetResult().Where(d => d.iCveCatPlatillo == 9951).ToList();
                Assert.Equal(Enumerable.Range(11, 10), papillas.Select(d => d.Pca_MinutaDesarrolladaDto.iNumeroMinuta.Value));
                Assert.All(papillas, d => Assert.Equal(180m, d.dTotalIngrediente));
                // Planned menus start on the Monday two weeks after the current week's first day.
                // Menu 20 lands 11 days later, the Friday of the next week, so the ten menus skip
                // the weekend.
                DateTime lunes = CommonUtils.GetDateFirstDayWeek(DateTime.Now).AddDays(14);
                Assert.Equal(lunes, papillas.First().Pca_MinutaDesarrolladaDto.dFechaAplicacion);
                Assert.Equal(lunes.AddDays(11), papillas.Last().Pca_MinutaDesarrolladaDto.dFechaAplicacion);

                // The first and last menu keys bound the range the substitution covers.
                int primera = papillas.First().iCveMinutaDesarrollada, ultima = papillas.Last().iCveMinutaDesarrollada;
                // Only a substitute of the carrot's own substitution group is accepted.
                var otroGrupo = new PlacaSustituirIngredientesCmd(1, primera, ultima, 3, 13, 9951, 9911, 9971);
                otroGrupo.Execute();
                Assert.False(otroGrupo.GetResult());
                // The same call with substitute 9970 is accepted.
                var sustitucion = new PlacaSustituirIngredientesCmd(1, primera, ultima, 3, 13, 9951, 9911, 9970);
                Assert.Empty(sustitucion.Execute());
                Assert.True(sustitucion.GetResult());
                var sustituida = new PlacaObtenerMinutaDesarrolladaDetalleSustituidaCmd(2, null, concentrado);
                sustituida.Execute();
                Assert.All(sustituida.GetResult().Where(d => d.iCveCatPlatillo == 9951),
                           d => Assert.Equal("CALABAZA PRUEBA", d.Pca_CatIngredienteSustitucionDto.cDescripcion));

                // The order of Monday and Tuesday carries the substitute; those menus cannot be ordered twice.
                var orden = new PlacaGenerarOrdenesCompraCmd(1, lunes, lunes.AddDays(1), null, null, null);
                Assert.Empty(orden.Execute());
                Assert.Equal("True", orden.GetResult());
                int cveOrden = Entero("select iCveOrdenCompra from tbl_pca_minutadesarrollada where iCveMinutaDesarrollada = " + primera);
                // 360 = two menus (Monday and Tuesday) of 180 each, all ordered under substitute
                // 9970.
                Assert.Equal(360m, Entero("select dCantidadTotal from tbl_pca_ordencompra_detalle where iCveOrdenCompra = "
                                          + cveOrden + " and iCveCatIngredienteSustitucion = 9970"));
                // The same range again returns "False", since those menus already carry an order.
                var repetida = new PlacaGenerarOrdenesCompraCmd(1, lunes, lunes.AddDays(1), null, null, null);
                repetida.Execute();
                Assert.Equal("False", repetida.GetResult());
            }
            finally
            {
                // Planning rows go before the catalogue rows they refer to.
                BorraPlaneacion(concentradoPrevio);
                BorraCatalogos();
            }
        }
        [Fact]
        public void OrdenDeCompra_LaFrutaAsignadaVaUnaVezEnElGrupoFrutas()
        {
            Catalogos();
            int concentradoPrevio = Entero("select coalesce(max(iCveConcentradoRaciones), 0) from tbl_pca_concentradoraciones");
            try
            {
                // The lowest developed-menu key of the new concentrate, which is the first planned
                // menu.
                int minuta = Entero("select min(iCveMinutaDesarrollada) from tbl_pca_minutadesarrollada where iCveConcentradoRaciones = " + Planea());
                // Breakfast serves the fruit drink of menu 41 (two ingredient rows), and apple goes into it.
                Assert.Empty(new PlacaIntercambiarTiempoAlimentacionCmd(minuta, 13, 41).Execute());
                // Tuple passed as (1, 13, 9980), with 9980 the fruit key that BorraPlaneacion
                // later clears.
                Assert.Empty(new PlacaAsignarFrutasAguaPlatilloCmd(minuta, new List<Tuple<int, int, int>> { Tuple.Create(1, 13, 9980) }).Execute());
                DateTime lunes = CommonUtils.GetDateFirstDayWeek(DateTime.Now).AddDays(14);
                // Orders only the Monday, with 3 as first argument and no end date.
                Assert.Empty(new PlacaGenerarOrdenesCompraCmd(3, lunes, null, null, null, null).Execute());

                // The order screen lists the fruit's line under the food group FRUTAS (5), once for
                // the drink: 6 children by 0.5 of apple.
                var frutas = new PlacaObtenerOrdenCompraDetalleEdicionCmd(Entero("select iCveOrdenCompra from tbl_pca_minutadesarrollada where iCveMinutaDesarrollada = " + minuta), 5);
                Assert.Empty(frutas.Execute());
                // Single also fails if the fruit has more than one line in the group.
                Assert.Equal(3m, frutas.GetResult().Single(d => d.Pca_IngredienteDto.cDescripcion == "MANZANA PRUEBA").dCantidadTotal);
            }
            finally
            {
                BorraPlaneacion(concentradoPrevio);
                BorraCatalogos();
            }
        }

        [Fact]
        public void Intercambio_Y_FrutasDeLaMinuta()
        {
            Catalogos();
            int concentradoPrevio = Entero("select coalesce(max(iCveConcentradoRaciones), 0) from tbl_pca_concentradoraciones");
            try
            {
                int minuta = Entero("select min(iCveMinutaDesarrollada) from tbl_pca_minutadesarrollada where iCveConcentradoRaciones = " + Planea());

                // Breakfast of the first planned menu swaps to the catalogue's breakfast menu 41.
                Assert.Empty(new PlacaIntercambiarTiempoAlimentacionCmd(minuta, 13, 41).Execute());
                // Looks up the modified menu for this developed menu under regimen 3; its only row
                // must be dish 9952.
                var vista = new PlacaBuscarMenuModificadoCmd(new Pca_MinutaDesarrollada_DetalleDto
                {
                    Pca_MinutaDesarrolladaDto = new Pca_MinutaDesarrolladaDto { iCveMinutaDesarrollada = minuta },
                    iCveMinutaDesarrollada = minuta, iCveCatRegimenAlimenticio = 3
                });
                Assert.Empty(vista.Execute());
                Assert.Equal(9952, vista.GetResult().Single().iCveCatPlatillo);
                // A menu the catalogue does not have is refused.
                Assert.NotEmpty(new PlacaIntercambiarTiempoAlimentacionCmd(minuta, 13, 99).Execute());

                // The drink now served takes water fruit (water/dish key 1).
                var disponibles = new PlacaObtenerMenusPlatillosDesarrolladosConFrutasMinutaDesarrolladaCmd(minuta);
                disponibles.Execute();
                Assert.Equal(1, disponibles.GetResult().Single().Pca_PlatilloDesarrolladoDto.iCveCatPlatillo);
                var asignacion = new PlacaAsignarFrutasAguaPlatilloCmd(minuta, new List<Tuple<int, int, int>> { Tuple.Create(1, 13, 9980) });
                Assert.Empty(asignacion.Execute());
                // Reads the assignment back to check that the fruit was stored.
                var frutas = new PlacaObtenerFrutasAsignadasMinutaDesarrolladaCmd(minuta);
                frutas.Execute();
                Assert.Equal("MANZANA PRUEBA", frutas.GetResult().Single().Pca_CatFrutasDto.cDescripcion);
            }
            finally
            {
                BorraPlaneacion(concentradoPrevio);
                BorraCatalogos();
            }
        }
    }
}
