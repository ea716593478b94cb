/*
 * Builds the planning records for one census in a single command. It decides which menu-cycle
 * positions (miCicloMenu values 1, 11, 21, 31) must be written. For each position it inserts a
 * concentrado de raciones row, a censo, its detail rows and a minuta desarrollada, all through
 * DAOs that share the inherited connection and transaction. The starting position comes from fixed
 * day windows in pilot mode, or from the last developed minuta otherwise, and _semanaCicloActual
 * picks which chain of inserts runs. Earlier positions get zero-attendance rows and no planned
 * dates, while the last position gets the caller's attendances and dates, and GetResult returns
 * that record's key as text, a message, or null.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    /// <summary>
    /// The constructor only stores inputs; all database reads and writes happen inside
    /// PerformOperation.
    /// </summary>
    public class PlacaGenerarPlaneacionCmd : AbstractCmd
    {
        /// <summary>
        /// Not readonly because PerformOperation overwrites it in pilot mode and in the
        /// before-first-minuta checks. Only the values 1, 3, 5 and 7 lead to inserts, and 0 is used
        /// to stop planning.
        /// </summary>
        private int _semanaCicloActual;
        /// <summary>
        /// Caller's census: its concentrado dates, bAutomatico flag and detail list feed the
        /// inserts, and GetListaCensoDetalleConAsistencias writes new census keys into its detail
        /// objects.
        /// </summary>
        private readonly Pca_CensoDto _censo;
        /// <summary>
        /// Read once from Constants.gbVersionPilotoPlaCA at construction, so a later change to that
        /// setting does not affect an existing command.
        /// </summary>
        private readonly bool _versionPiloto;

        /// <summary>
        /// Stays null unless a branch sets it, either to the final concentrado key as text or to a
        /// user-facing message when planning is refused.
        /// </summary>
        private string _resultProcess;

        public PlacaGenerarPlaneacionCmd(int semanaCicloActual, Pca_CensoDto censo)
        {
            _semanaCicloActual = semanaCicloActual;
            _censo = censo;
            _versionPiloto = BELDETOR.Framework.Util.Constants.gbVersionPilotoPlaCA;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaGenerarPlaneacionCmd";
        }

        /// <summary>
        /// Every DAO below is built with the inherited sqlConnection and sqlTransaction, so all
        /// inserts of one run go through that same transaction.
        /// </summary>
        protected override bool IsTransactional()
        {
            return true;
        }

        /// <summary>
        /// No checks are made, so a null census, or one with a null concentrado or detail list,
        /// fails later with a NullReferenceException.
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {
            return _censo.ToString();
        }

        protected override bool PerformOperation()
        {
            // Captured once so every day difference and GetDateFirstDayWeek result below is
            // computed from the same instant.
            DateTime dtSysDate = DateTime.Now;
            // Left unassigned here; each branch assigns it right before the
            // INSERT_MINUTAS_DESARROLLADAS call that reads it.
            DateTime fechaMinuta;

            var pca_ConcentradoRacionesDao = new Pca_ConcentradoRacionesDao(sqlConnection, sqlTransaction);
            var pca_CensoDao = new Pca_CensoDao(sqlConnection, sqlTransaction);
            var pca_Censo_DetalleDao = new Pca_Censo_DetalleDao(sqlConnection, sqlTransaction);
            var pca_MinutaDesarrolladaDao = new Pca_MinutaDesarrolladaDao(sqlConnection, sqlTransaction);
            var pca_ParametroDao = new Pca_ParametroDao(sqlConnection, sqlTransaction);
            // Only the last element is ever used, as parametros[parametros.Count - 1], so an empty
            // list throws ArgumentOutOfRangeException at the first such access.
            var parametros = pca_ParametroDao.READ_PARAMETROS();

            // Set only when the latest minuta closed block 10, 20 or 30 but the menu start worked
            // back from it differs from the one expected for this week; it triggers the catch-up
            // inserts.
            bool accesoDenegadoPGP = false;

            // The 0 default matches none of the insert blocks below, so if no branch changes it,
            // nothing is inserted.
            int miCicloMenu = 0;

            // dFechaAplicacion is nullable, and a null value makes the lifted > comparisons below
            // evaluate to false.
            var pca_MinutaDesarrolladaDto = pca_MinutaDesarrolladaDao.READ_ULTIMA_MINUTA_DESARROLLADA_NUMERO_Y_FECHA();

            // A single DTO is reused for every insert. Only the creation date and bAutomatico are
            // copied from the caller, while bPlaneado, the start/end dates, the keys and the
            // detail list are overwritten before each insert.
            var censoSelected = new Pca_CensoDto
            {
                Pca_ConcentradoRacionesDto =
                    new Pca_ConcentradoRacionesDto
                    {
                        dFechaCreacion = _censo.Pca_ConcentradoRacionesDto.dFechaCreacion,
                        bAutomatico = _censo.Pca_ConcentradoRacionesDto.bAutomatico
                    }
            };

            double diferenciaDiasActualYPrimeraMinuta = 0;

            // Pilot mode ignores the last minuta and derives both the week and the cycle position
            // from how many days today lies before dPrimeraMinuta.
            if (_versionPiloto)
            {
                // Despite its name, year holds today's date without the time.
                var year = dtSysDate.Date;
                DateTime dtFechaActual = parametros[parametros.Count - 1].dPrimeraMinuta.Date;
                // Negative while today is before the first minuta; for example, today 110 days
                // before it gives -110.
                diferenciaDiasActualYPrimeraMinuta = (year - dtFechaActual).Days;

                // The windows are seven days wide, start every 14 days and cycle through the
                // week/position pairs 7/1, 1/11, 3/21 and 5/31. A count between windows or below
                // -154 keeps the constructor's week and leaves miCicloMenu at 0. For example, -110
                // falls in -112..-106, giving week 5 and position 31, so only week 5's final
                // planned insert runs.
                if (diferenciaDiasActualYPrimeraMinuta >= -154 && diferenciaDiasActualYPrimeraMinuta <= -148)
                {
                    _semanaCicloActual = 7;
                    miCicloMenu = 1;
                }
                else if (diferenciaDiasActualYPrimeraMinuta >= -140 && diferenciaDiasActualYPrimeraMinuta <= -134)
                {
                    _semanaCicloActual = 1;
                    miCicloMenu = 11;
                }
                else if (diferenciaDiasActualYPrimeraMinuta >= -126 && diferenciaDiasActualYPrimeraMinuta <= -120)
                {
                    _semanaCicloActual = 3;
                    miCicloMenu = 21;
                }
                else if (diferenciaDiasActualYPrimeraMinuta >= -112 && diferenciaDiasActualYPrimeraMinuta <= -106)
                {
                    _semanaCicloActual = 5;
                    miCicloMenu = 31;
                }
                else if (diferenciaDiasActualYPrimeraMinuta >= -98 && diferenciaDiasActualYPrimeraMinuta <= -92)
                {
                    _semanaCicloActual = 7;
                    miCicloMenu = 1;
                }
                else if (diferenciaDiasActualYPrimeraMinuta >= -84 && diferenciaDiasActualYPrimeraMinuta <= -78)
                {
                    _semanaCicloActual = 1;
                    miCicloMenu = 11;
                }
                else if (diferenciaDiasActualYPrimeraMinuta >= -70 && diferenciaDiasActualYPrimeraMinuta <= -64)
                {
                    _semanaCicloActual = 3;
                    miCicloMenu = 21;
                }
                else if (diferenciaDiasActualYPrimeraMinuta >= -56 && diferenciaDiasActualYPrimeraMinuta <= -50)
                {
                    _semanaCicloActual = 5;
                    miCicloMenu = 31;
                }
                else if (diferenciaDiasActualYPrimeraMinuta >= -42 && diferenciaDiasActualYPrimeraMinuta <= -36)
                {
                    _semanaCicloActual = 7;
                    miCicloMenu = 1;
                }
                else if (diferenciaDiasActualYPrimeraMinuta >= -28 && diferenciaDiasActualYPrimeraMinuta <= -22)
                {
                    _semanaCicloActual = 1;
                    miCicloMenu = 11;
                }
                else if (diferenciaDiasActualYPrimeraMinuta >= -14)
                {
                    _semanaCicloActual = 0;
                    _resultProcess = "La versión de BELDETOR SmartClient que está ejecutando solo fue valida " +
                                     "durante el periodo de pruebas piloto, Por favor instale la versión oficial " +
                                     "liberada.";
                }
            }
            else
            {
                // Catch-up check: the last minuta is dated after the first-minuta date and closed
                // block 10, 20 or 30.
                if (pca_MinutaDesarrolladaDto.dFechaAplicacion > parametros[parametros.Count - 1].dPrimeraMinuta.Date &&
                    (pca_MinutaDesarrolladaDto.iNumeroMinuta == 10 ||
                     pca_MinutaDesarrolladaDto.iNumeroMinuta == 20 ||
                     pca_MinutaDesarrolladaDto.iNumeroMinuta == 30))
                {
                    DateTime fechaMinutaInicioMenu = new DateTime();
                    DateTime fechaMinutaFinMenu = new DateTime();

                    // Works back from the application date to the menu start, 11, 25 or 39 days
                    // earlier by minuta number; minuta 20 applied on day D gives D-25.
                    switch (pca_MinutaDesarrolladaDto.iNumeroMinuta)
                    {
                        case 10:
                            fechaMinutaInicioMenu = pca_MinutaDesarrolladaDto.dFechaAplicacion.Value.AddDays(-11);
                            break;
                        case 20:
                            fechaMinutaInicioMenu = pca_MinutaDesarrolladaDto.dFechaAplicacion.Value.AddDays(-25);
                            break;
                        case 30:
                            fechaMinutaInicioMenu = pca_MinutaDesarrolladaDto.dFechaAplicacion.Value.AddDays(-39);
                            break;
                    }

                    // Expected menu start for this week is GetDateFirstDayWeek(today) shifted +14,
                    // 0, -14 or -28 for weeks 7, 1, 3 and 5. Any other week leaves
                    // default(DateTime), which differs from any ordinary computed start.
                    switch (_semanaCicloActual)
                    {
                        case 7:
                            fechaMinutaFinMenu = CommonUtils.GetDateFirstDayWeek(dtSysDate).AddDays(14);
                            break;
                        case 1:
                            fechaMinutaFinMenu = CommonUtils.GetDateFirstDayWeek(dtSysDate).AddDays(0);
                            break;
                        case 3:
                            fechaMinutaFinMenu = CommonUtils.GetDateFirstDayWeek(dtSysDate).AddDays(-14);
                            break;
                        case 5:
                            fechaMinutaFinMenu = CommonUtils.GetDateFirstDayWeek(dtSysDate).AddDays(-28);
                            break;
                    }

                    // Only calendar dates are compared; with minuta 20 applied on D and week 3,
                    // access is denied unless D-25 equals GetDateFirstDayWeek(today)-14.
                    if (fechaMinutaInicioMenu.Date != fechaMinutaFinMenu.Date)
                    {
                        accesoDenegadoPGP = true;
                    }
                }

                // Writes the cycle positions after the closed block as unplanned, zero-attendance
                // records before this week's planning runs.
                if (accesoDenegadoPGP)
                {
                    // None of the cases below changes these values, so they hold for every
                    // catch-up insert.
                    censoSelected.Pca_ConcentradoRacionesDto.bPlaneado = false;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaInicio = null;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaFin = null;
                    censoSelected.bEditado = false;

                    // Each remaining position is dated GetDateFirstDayWeek of the application date
                    // plus 3, 17 or 31 days in turn. After 10 it writes 11, 21 and 31; after 20 it
                    // writes 21 and 31; after 30 it writes only 31.
                    switch (pca_MinutaDesarrolladaDto.iNumeroMinuta)
                    {
                        case 10:
                            miCicloMenu = 11;
                            fechaMinuta =
                                CommonUtils.GetDateFirstDayWeek(
                                    pca_MinutaDesarrolladaDto.dFechaAplicacion.Value.AddDays(3));

                            // The concentrado key is stored on censoSelected before it goes to
                            // INSERTAR_CENSO, and the returned census key is stamped on the detail
                            // rows, so these calls depend on this order.
                            censoSelected.iCveConcentradoRaciones =
                                pca_ConcentradoRacionesDao.INSERT_CONCENTRADO_RACIONES(censoSelected
                                    .Pca_ConcentradoRacionesDto);
                            censoSelected.iCveCenso = pca_CensoDao.INSERTAR_CENSO(censoSelected);
                            // Zero-attendance rows are new detail objects carrying only the census
                            // key and each meal schedule from the caller's list.
                            censoSelected.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(censoSelected
                                .iCveCenso);
                            foreach (var censoDetalle in censoSelected.Lista_Pca_Censo_Detalle)
                            {
                                pca_Censo_DetalleDao.INSERTAR_CENSO_DETALLE(censoDetalle);
                            }
                            // The minuta row gets the position, its date and the census that now
                            // holds the keys just inserted.
                            pca_MinutaDesarrolladaDao.INSERT_MINUTAS_DESARROLLADAS(miCicloMenu, fechaMinuta, censoSelected);

                            miCicloMenu = 21;
                            fechaMinuta =
                                CommonUtils.GetDateFirstDayWeek(
                                    pca_MinutaDesarrolladaDto.dFechaAplicacion.Value.AddDays(17));
                            censoSelected.iCveConcentradoRaciones =
                                pca_ConcentradoRacionesDao.INSERT_CONCENTRADO_RACIONES(censoSelected
                                    .Pca_ConcentradoRacionesDto);
                            censoSelected.iCveCenso = pca_CensoDao.INSERTAR_CENSO(censoSelected);
                            censoSelected.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(censoSelected
                                .iCveCenso);
                            foreach (var censoDetalle in censoSelected.Lista_Pca_Censo_Detalle)
                            {
                                pca_Censo_DetalleDao.INSERTAR_CENSO_DETALLE(censoDetalle);
                            }
                            pca_MinutaDesarrolladaDao.INSERT_MINUTAS_DESARROLLADAS(miCicloMenu, fechaMinuta, censoSelected);

                            miCicloMenu = 31;
                            fechaMinuta =
                                CommonUtils.GetDateFirstDayWeek(
                                    pca_MinutaDesarrolladaDto.dFechaAplicacion.Value.AddDays(31));
                            censoSelected.iCveConcentradoRaciones =
                                pca_ConcentradoRacionesDao.INSERT_CONCENTRADO_RACIONES(censoSelected
                                    .Pca_ConcentradoRacionesDto);
                            censoSelected.iCveCenso = pca_CensoDao.INSERTAR_CENSO(censoSelected);
                            censoSelected.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(censoSelected
                                .iCveCenso);
                            foreach (var censoDetalle in censoSelected.Lista_Pca_Censo_Detalle)
                            {
                                pca_Censo_DetalleDao.INSERTAR_CENSO_DETALLE(censoDetalle);
                            }
                            pca_MinutaDesarrolladaDao.INSERT_MINUTAS_DESARROLLADAS(miCicloMenu, fechaMinuta, censoSelected);
                            break;

                        // Same insert sequence as case 10, starting one position later.
                        case 20:
                            miCicloMenu = 21;
                            fechaMinuta =
                                CommonUtils.GetDateFirstDayWeek(
                                    pca_MinutaDesarrolladaDto.dFechaAplicacion.Value.AddDays(3));
                            censoSelected.iCveConcentradoRaciones =
                                pca_ConcentradoRacionesDao.INSERT_CONCENTRADO_RACIONES(censoSelected
                                    .Pca_ConcentradoRacionesDto);
                            censoSelected.iCveCenso = pca_CensoDao.INSERTAR_CENSO(censoSelected);
                            censoSelected.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(censoSelected
                                .iCveCenso);
                            foreach (var censoDetalle in censoSelected.Lista_Pca_Censo_Detalle)
                            {
                                pca_Censo_DetalleDao.INSERTAR_CENSO_DETALLE(censoDetalle);
                            }
                            pca_MinutaDesarrolladaDao.INSERT_MINUTAS_DESARROLLADAS(miCicloMenu, fechaMinuta, censoSelected);

                            miCicloMenu = 31;
                            fechaMinuta =
                                CommonUtils.GetDateFirstDayWeek(
                                    pca_MinutaDesarrolladaDto.dFechaAplicacion.Value.AddDays(17));
                            censoSelected.iCveConcentradoRaciones =
                                pca_ConcentradoRacionesDao.INSERT_CONCENTRADO_RACIONES(censoSelected
                                    .Pca_ConcentradoRacionesDto);
                            censoSelected.iCveCenso = pca_CensoDao.INSERTAR_CENSO(censoSelected);
                            censoSelected.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(censoSelected
                                .iCveCenso);
                            foreach (var censoDetalle in censoSelected.Lista_Pca_Censo_Detalle)
                            {
                                pca_Censo_DetalleDao.INSERTAR_CENSO_DETALLE(censoDetalle);
                            }
                            pca_MinutaDesarrolladaDao.INSERT_MINUTAS_DESARROLLADAS(miCicloMenu, fechaMinuta, censoSelected);
                            break;

                        // Only the last position remains after block 30.
                        case 30:
                            miCicloMenu = 31;
                            fechaMinuta =
                                CommonUtils.GetDateFirstDayWeek(
                                    pca_MinutaDesarrolladaDto.dFechaAplicacion.Value.AddDays(3));
                            censoSelected.iCveConcentradoRaciones =
                                pca_ConcentradoRacionesDao.INSERT_CONCENTRADO_RACIONES(censoSelected
                                    .Pca_ConcentradoRacionesDto);
                            censoSelected.iCveCenso = pca_CensoDao.INSERTAR_CENSO(censoSelected);
                            censoSelected.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(censoSelected
                                .iCveCenso);
                            foreach (var censoDetalle in censoSelected.Lista_Pca_Censo_Detalle)
                            {
                                pca_Censo_DetalleDao.INSERTAR_CENSO_DETALLE(censoDetalle);
                            }
                            pca_MinutaDesarrolladaDao.INSERT_MINUTAS_DESARROLLADAS(miCicloMenu, fechaMinuta, censoSelected);
                            break;
                    }

                    // Re-read so the branch below works from the newest developed minuta rather
                    // than the one read at the start.
                    pca_MinutaDesarrolladaDto = pca_MinutaDesarrolladaDao.READ_ULTIMA_MINUTA_DESARROLLADA_NUMERO_Y_FECHA();
                }

                // Before the first-minuta date, the outcome depends only on how many days remain.
                if (dtSysDate.Date < parametros[parametros.Count - 1].dPrimeraMinuta.Date)
                {
                    var diferencia = (dtSysDate.Date - parametros[parametros.Count - 1].dPrimeraMinuta.Date).Days;

                    // Fifteen or more days early, planning is refused: the message names the date
                    // 14 days before the first minuta, and week 0 with position 0 skips every
                    // insert block.
                    if (diferencia <= -15)
                    {
                        _resultProcess = "La versión de BELDETOR SmartClient que está ejecutando solo será funcional para realizar planeaciones " +
                                         "de minutas desarrolladas a partir del " +
                                         parametros[parametros.Count - 1].dPrimeraMinuta.
                                             Date.AddDays(-14).ToShortDateString();
                        _semanaCicloActual = 0;
                        miCicloMenu = 0;
                    }
                    else if (diferencia >= -14 && diferencia <= -8)
                    {
                        _semanaCicloActual = 7;
                        miCicloMenu = 1;
                    }
                }
                else if (pca_MinutaDesarrolladaDto.dFechaAplicacion >
                         parametros[parametros.Count - 1].dPrimeraMinuta.Date)
                {
                    switch (pca_MinutaDesarrolladaDto.iNumeroMinuta)
                    {
                        case 10:
                            miCicloMenu = 11;
                            break;
                        case 20:
                            miCicloMenu = 21;
                            break;
                        case 30:
                            miCicloMenu = 31;
                            break;
                        case 40:
                            miCicloMenu = 1;
                            break;
                    }
                }
                else
                {
                    miCicloMenu = 1;
                }
            }

            // Each block for a lower position inserts an unplanned, zero-attendance record and
            // adds 10 to miCicloMenu so the next if also runs, until the week's final position
            // gets the planned record. Week 1 starting at position 1 writes position 1 at
            // GetDateFirstDayWeek(today), then position 11 at +14.
            if (_semanaCicloActual == 1)
            {
                if (miCicloMenu == 1)
                {
                    fechaMinuta = CommonUtils.GetDateFirstDayWeek(dtSysDate);
                    censoSelected.Pca_ConcentradoRacionesDto.bPlaneado = false;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaInicio = null;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaFin = null;

                    censoSelected.iCveConcentradoRaciones =
                        pca_ConcentradoRacionesDao.INSERT_CONCENTRADO_RACIONES(censoSelected
                            .Pca_ConcentradoRacionesDto);
                    censoSelected.iCveCenso = pca_CensoDao.INSERTAR_CENSO(censoSelected);
                    censoSelected.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(censoSelected
                        .iCveCenso);
                    foreach (var censoDetalle in censoSelected.Lista_Pca_Censo_Detalle)
                    {
                        pca_Censo_DetalleDao.INSERTAR_CENSO_DETALLE(censoDetalle);
                    }
                    pca_MinutaDesarrolladaDao.INSERT_MINUTAS_DESARROLLADAS(miCicloMenu, fechaMinuta, censoSelected);
                    // Advancing here is what lets the following if run in the same call.
                    miCicloMenu = miCicloMenu + 10;
                }

                // Week 1's final position is planned, with the caller's start/end dates and real
                // attendances, dated 14 days ahead.
                if (miCicloMenu == 11)
                {
                    fechaMinuta = CommonUtils.GetDateFirstDayWeek(dtSysDate).AddDays(14);

                    censoSelected.Pca_ConcentradoRacionesDto.bPlaneado = true;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaInicio =
                        _censo.Pca_ConcentradoRacionesDto.dFechaInicio;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaFin = _censo.Pca_ConcentradoRacionesDto.dFechaFin;

                    censoSelected.iCveConcentradoRaciones =
                        pca_ConcentradoRacionesDao.INSERT_CONCENTRADO_RACIONES(censoSelected
                            .Pca_ConcentradoRacionesDto);
                    censoSelected.iCveCenso = pca_CensoDao.INSERTAR_CENSO(censoSelected);
                    // Reuses the caller's detail objects after stamping the new census key on
                    // them.
                    censoSelected.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConAsistencias(censoSelected.iCveCenso);
                    foreach (var censoDetalle in censoSelected.Lista_Pca_Censo_Detalle)
                    {
                        pca_Censo_DetalleDao.INSERTAR_CENSO_DETALLE(censoDetalle);
                    }
                    pca_MinutaDesarrolladaDao.INSERT_MINUTAS_DESARROLLADAS(miCicloMenu, fechaMinuta, censoSelected);

                    // The result is this last concentrado's key; keys of earlier records in the
                    // chain are not returned.
                    _resultProcess = Convert.ToString(censoSelected.iCveConcentradoRaciones);
                }
            }
            else if (_semanaCicloActual == 3)
            {
                if (miCicloMenu == 1)
                {
                    fechaMinuta = CommonUtils.GetDateFirstDayWeek(dtSysDate).AddDays(-14);

                    censoSelected.Pca_ConcentradoRacionesDto.bPlaneado = false;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaInicio = null;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaFin = null;

                    censoSelected.iCveConcentradoRaciones =
                        pca_ConcentradoRacionesDao.INSERT_CONCENTRADO_RACIONES(censoSelected
                            .Pca_ConcentradoRacionesDto);
                    censoSelected.iCveCenso = pca_CensoDao.INSERTAR_CENSO(censoSelected);
                    censoSelected.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(censoSelected
                        .iCveCenso);
                    foreach (var censoDetalle in censoSelected.Lista_Pca_Censo_Detalle)
                    {
                        pca_Censo_DetalleDao.INSERTAR_CENSO_DETALLE(censoDetalle);
                    }
                    pca_MinutaDesarrolladaDao.INSERT_MINUTAS_DESARROLLADAS(miCicloMenu, fechaMinuta, censoSelected);
                    miCicloMenu = miCicloMenu + 10;
                }

                // Reached either directly from a start at 11 or after the position 1 block; still
                // unplanned for week 3.
                if (miCicloMenu == 11)
                {
                    fechaMinuta = CommonUtils.GetDateFirstDayWeek(dtSysDate);

                    censoSelected.Pca_ConcentradoRacionesDto.bPlaneado = false;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaInicio = null;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaFin = null;

                    censoSelected.iCveConcentradoRaciones =
                        pca_ConcentradoRacionesDao.INSERT_CONCENTRADO_RACIONES(censoSelected
                            .Pca_ConcentradoRacionesDto);
                    censoSelected.iCveCenso = pca_CensoDao.INSERTAR_CENSO(censoSelected);
                    censoSelected.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(censoSelected
                        .iCveCenso);
                    foreach (var censoDetalle in censoSelected.Lista_Pca_Censo_Detalle)
                    {
                        pca_Censo_DetalleDao.INSERTAR_CENSO_DETALLE(censoDetalle);
                    }
                    pca_MinutaDesarrolladaDao.INSERT_MINUTAS_DESARROLLADAS(miCicloMenu, fechaMinuta, censoSelected);
                    miCicloMenu = miCicloMenu + 10;
                }

                if (miCicloMenu == 21)
                {
                    fechaMinuta = CommonUtils.GetDateFirstDayWeek(dtSysDate).AddDays(14);

                    censoSelected.Pca_ConcentradoRacionesDto.bPlaneado = true;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaInicio =
                        _censo.Pca_ConcentradoRacionesDto.dFechaInicio;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaFin = _censo.Pca_ConcentradoRacionesDto.dFechaFin;

                    censoSelected.iCveConcentradoRaciones =
                        pca_ConcentradoRacionesDao.INSERT_CONCENTRADO_RACIONES(censoSelected
                            .Pca_ConcentradoRacionesDto);
                    censoSelected.iCveCenso = pca_CensoDao.INSERTAR_CENSO(censoSelected);
                    censoSelected.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConAsistencias(censoSelected.iCveCenso);
                    foreach (var censoDetalle in censoSelected.Lista_Pca_Censo_Detalle)
                    {
                        pca_Censo_DetalleDao.INSERTAR_CENSO_DETALLE(censoDetalle);
                    }
                    pca_MinutaDesarrolladaDao.INSERT_MINUTAS_DESARROLLADAS(miCicloMenu, fechaMinuta, censoSelected);

                    _resultProcess = Convert.ToString(censoSelected.iCveConcentradoRaciones);
                }
            }
            else if (_semanaCicloActual == 5)
            {
                if (miCicloMenu == 1)
                {
                    fechaMinuta = CommonUtils.GetDateFirstDayWeek(dtSysDate).AddDays(-28);

                    censoSelected.Pca_ConcentradoRacionesDto.bPlaneado = false;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaInicio = null;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaFin = null;

                    censoSelected.iCveConcentradoRaciones =
                        pca_ConcentradoRacionesDao.INSERT_CONCENTRADO_RACIONES(censoSelected
                            .Pca_ConcentradoRacionesDto);
                    censoSelected.iCveCenso = pca_CensoDao.INSERTAR_CENSO(censoSelected);
                    censoSelected.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(censoSelected
                        .iCveCenso);
                    foreach (var censoDetalle in censoSelected.Lista_Pca_Censo_Detalle)
                    {
                        pca_Censo_DetalleDao.INSERTAR_CENSO_DETALLE(censoDetalle);
                    }
                    pca_MinutaDesarrolladaDao.INSERT_MINUTAS_DESARROLLADAS(miCicloMenu, fechaMinuta, censoSelected);
                    miCicloMenu = miCicloMenu + 10;
                }
                if (miCicloMenu == 11)
                {
                    fechaMinuta = CommonUtils.GetDateFirstDayWeek(dtSysDate).AddDays(-14);

                    censoSelected.Pca_ConcentradoRacionesDto.bPlaneado = false;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaInicio = null;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaFin = null;

                    censoSelected.iCveConcentradoRaciones =
                        pca_ConcentradoRacionesDao.INSERT_CONCENTRADO_RACIONES(censoSelected
                            .Pca_ConcentradoRacionesDto);
                    censoSelected.iCveCenso = pca_CensoDao.INSERTAR_CENSO(censoSelected);
                    censoSelected.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(censoSelected
                        .iCveCenso);
                    foreach (var censoDetalle in censoSelected.Lista_Pca_Censo_Detalle)
                    {
                        pca_Censo_DetalleDao.INSERTAR_CENSO_DETALLE(censoDetalle);
                    }
                    pca_MinutaDesarrolladaDao.INSERT_MINUTAS_DESARROLLADAS(miCicloMenu, fechaMinuta, censoSelected);
                    miCicloMenu = miCicloMenu + 10;
                }

                if (miCicloMenu == 21)
                {
                    fechaMinuta = CommonUtils.GetDateFirstDayWeek(dtSysDate);

                    censoSelected.Pca_ConcentradoRacionesDto.bPlaneado = false;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaInicio = null;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaFin = null;

                    censoSelected.iCveConcentradoRaciones =
                        pca_ConcentradoRacionesDao.INSERT_CONCENTRADO_RACIONES(censoSelected
                            .Pca_ConcentradoRacionesDto);
                    censoSelected.iCveCenso = pca_CensoDao.INSERTAR_CENSO(censoSelected);
                    censoSelected.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(censoSelected
                        .iCveCenso);
                    foreach (var censoDetalle in censoSelected.Lista_Pca_Censo_Detalle)
                    {
                        pca_Censo_DetalleDao.INSERTAR_CENSO_DETALLE(censoDetalle);
                    }
                    pca_MinutaDesarrolladaDao.INSERT_MINUTAS_DESARROLLADAS(miCicloMenu, fechaMinuta, censoSelected);
                    miCicloMenu = miCicloMenu + 10;
                }

                // Only this last block of week 5 uses the caller's dates and attendances.
                if (miCicloMenu == 31)
                {
                    fechaMinuta = CommonUtils.GetDateFirstDayWeek(dtSysDate).AddDays(14);

                    censoSelected.Pca_ConcentradoRacionesDto.bPlaneado = true;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaInicio =
                        _censo.Pca_ConcentradoRacionesDto.dFechaInicio;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaFin = _censo.Pca_ConcentradoRacionesDto.dFechaFin;

                    censoSelected.iCveConcentradoRaciones =
                        pca_ConcentradoRacionesDao.INSERT_CONCENTRADO_RACIONES(censoSelected
                            .Pca_ConcentradoRacionesDto);
                    censoSelected.iCveCenso = pca_CensoDao.INSERTAR_CENSO(censoSelected);
                    censoSelected.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConAsistencias(censoSelected.iCveCenso);
                    foreach (var censoDetalle in censoSelected.Lista_Pca_Censo_Detalle)
                    {
                        pca_Censo_DetalleDao.INSERTAR_CENSO_DETALLE(censoDetalle);
                    }
                    pca_MinutaDesarrolladaDao.INSERT_MINUTAS_DESARROLLADAS(miCicloMenu, fechaMinuta, censoSelected);
                    _resultProcess = Convert.ToString(censoSelected.iCveConcentradoRaciones);
                }
            }
            else if (_semanaCicloActual == 7)
            {
                if (miCicloMenu == 1)
                {
                    fechaMinuta = CommonUtils.GetDateFirstDayWeek(dtSysDate).AddDays(14);

                    censoSelected.Pca_ConcentradoRacionesDto.bPlaneado = true;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaInicio = _censo.Pca_ConcentradoRacionesDto.dFechaInicio;
                    censoSelected.Pca_ConcentradoRacionesDto.dFechaFin = _censo.Pca_ConcentradoRacionesDto.dFechaFin;

                    censoSelected.iCveConcentradoRaciones =
                        pca_ConcentradoRacionesDao.INSERT_CONCENTRADO_RACIONES(censoSelected
                            .Pca_ConcentradoRacionesDto);
                    censoSelected.iCveCenso = pca_CensoDao.INSERTAR_CENSO(censoSelected);
                    censoSelected.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConAsistencias(censoSelected.iCveCenso);
                    foreach (var censoDetalle in censoSelected.Lista_Pca_Censo_Detalle)
                    {
                        pca_Censo_DetalleDao.INSERTAR_CENSO_DETALLE(censoDetalle);
                    }
                    pca_MinutaDesarrolladaDao.INSERT_MINUTAS_DESARROLLADAS(miCicloMenu, fechaMinuta, censoSelected);

                    _resultProcess = Convert.ToString(censoSelected.iCveConcentradoRaciones);
                }
            }

            // Returns true on every path, so refusals are reported only through the text in
            // _resultProcess.
            return true;
        }

        /// <summary>
        /// Returns the caller's own list after setting iCveCenso on each item, so the caller's
        /// detail objects change too. An empty list yields no detail inserts.
        /// </summary>
        private List<Pca_Censo_DetalleDto> GetListaCensoDetalleConAsistencias(int iCveCenso)
        {
            foreach (var detalle in _censo.Lista_Pca_Censo_Detalle)
            {
                detalle.iCveCenso = iCveCenso;
            }

            return _censo.Lista_Pca_Censo_Detalle;
        }

        /// <summary>
        /// Builds fresh detail objects with only the census key and iCveHorarioAlimentacion copied,
        /// leaving every other property at its default; the caller's list is not modified.
        /// </summary>
        private List<Pca_Censo_DetalleDto> GetListaCensoDetalleConCeroAsistencias(int iCveCenso)
        {
            var lista = new List<Pca_Censo_DetalleDto>();

            foreach (var detalle in _censo.Lista_Pca_Censo_Detalle)
            {
                lista.Add(new Pca_Censo_DetalleDto
                {
                    iCveCenso = iCveCenso,
                    iCveHorarioAlimentacion = detalle.iCveHorarioAlimentacion
                });
            }

            return lista;
        }

        /// <summary>
        /// A number string means the final planned record was written, other text is a refusal
        /// message, and null means no final planned record was written.
        /// </summary>
        public string GetResult()
        {
            return _resultProcess;
        }
    }
}
