/*
 * Plans the next developed menu for a ration census. It works out which cycle week and menu number
 * apply, inserts any earlier menus still missing as unplanned records with zero-attendance rows,
 * and then inserts the planned menu with the caller's attendance and dates. PerformOperation first
 * reads the parameters and the newest developed menu. It then picks the week and menu number,
 * either from fixed day windows when the pilot flag is set or from that newest menu. Finally it
 * cascades through the block for the current week. Every insert goes concentrado, census, detail
 * rows, developed menus, in that order, because each call gets the DTO carrying the key returned
 * by the insert before it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    public class PlacaGenerarPlaneacionCmd : AbstractCmd
    {
        /// <summary>
        /// Cycle week given by the caller. PerformOperation may overwrite it with 7, 1, 3, 5, or
        /// with 0 to stop planning, and only 1, 3, 5 and 7 reach an insert block.
        /// </summary>
        private int _semanaCicloActual;
        /// <summary>
        /// Caller's census. Its creation date, automatic flag, start and end dates and detail rows
        /// are read, and GetListaCensoDetalleConAsistencias writes new census keys into its detail
        /// rows.
        /// </summary>
        private readonly BELDETOR.Dto.Pca_CensoDto _censo;
        /// <summary>
        /// Copied once from Constants.gbVersionPilotoPlaCA when the command is built. It switches
        /// PerformOperation to the fixed day-window table.
        /// </summary>
        private readonly bool _versionPiloto;
        /// <summary>
        /// Null unless a planned menu is inserted, which stores its concentrado key as text, or a
        /// date check stops planning, which stores a message.
        /// </summary>
        private string _resultProcess;

        public PlacaGenerarPlaneacionCmd(int semanaCicloActual, BELDETOR.Dto.Pca_CensoDto censo)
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

        protected override bool IsTransactional()
        {
            return true;
        }

        /// <summary>
        /// Accepts any input. A null _censo, or a census with a null Pca_ConcentradoRacionesDto,
        /// throws NullReferenceException as soon as PerformOperation builds its working DTO.
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {
            return _censo.ToString();
        }

        /// <summary>
        /// Always returns true, including when no block matches and nothing is inserted, so callers
        /// must look at GetResult to learn the outcome.
        /// </summary>
        protected override bool PerformOperation()
        {
            // Taken once so every day count and start date below refers to the same instant.
            DateTime dFechaActual = DateTime.Now;

            // All DAOs share the base command's sqlConnection and sqlTransaction, so every insert
            // below goes through that one transaction.
            BELDETOR.Dao.Pca_ConcentradoRacionesDao daoConcentradoRaciones = new BELDETOR.Dao.Pca_ConcentradoRacionesDao(sqlConnection, sqlTransaction);
            BELDETOR.Dao.Pca_CensoDao daoCenso = new BELDETOR.Dao.Pca_CensoDao(sqlConnection, sqlTransaction);
            BELDETOR.Dao.Pca_Censo_DetalleDao daoCensoDetalle = new BELDETOR.Dao.Pca_Censo_DetalleDao(sqlConnection, sqlTransaction);
            BELDETOR.Dao.Pca_MinutaDesarrolladaDao daoMinutaDesarrollada = new BELDETOR.Dao.Pca_MinutaDesarrolladaDao(sqlConnection, sqlTransaction);

            BELDETOR.Dao.Pca_ParametroDao daoParametro = new BELDETOR.Dao.Pca_ParametroDao(sqlConnection, sqlTransaction);
            // Only the last parameter row is used, for its dPrimeraMinuta. An empty list makes
            // Last() throw InvalidOperationException.
            List<BELDETOR.Dto.Pca_ParametroDto> lListaParametros = daoParametro.READ_PARAMETROS();
            bool bInsertarMinutasFaltantes = false;
            // Number and application date of the newest developed menu. It is read again after
            // filler menus are inserted.
            BELDETOR.Dto.Pca_MinutaDesarrolladaDto ultimaMinuta = daoMinutaDesarrollada.READ_ULTIMA_MINUTA_DESARROLLADA_NUMERO_Y_FECHA();
            // Working DTO that copies only the creation date and the automatic flag from the
            // caller. It is reused for every insert, so each insert overwrites its keys, start and
            // end dates, planned flag and detail list.
            var oCensoDto = new BELDETOR.Dto.Pca_CensoDto { Pca_ConcentradoRacionesDto = new BELDETOR.Dto.Pca_ConcentradoRacionesDto { dFechaCreacion = _censo.Pca_ConcentradoRacionesDto.dFechaCreacion, bAutomatico = _censo.Pca_ConcentradoRacionesDto.bAutomatico }};
            // 0 means nothing to plan, because every insert block below needs 1, 11, 21 or 31.
            int iNumeroMinutaPlaneacion = 0;
            DateTime dFechaInicio;
            if (_versionPiloto)
            {
                // Negative while today is before the first menu date. Example: a first menu 100
                // days ahead gives -100.
                var dias = (dFechaActual.Date - lListaParametros.Last().dPrimeraMinuta.Date).Days;
                // Seven-day windows start every 14 days and rotate through week 7/menu 1, week
                // 1/menu 11, week 3/menu 21 and week 5/menu 31. Example: -95 falls in -98..-92 and
                // plans week 7, menu 1. Days in the gaps between windows, or before -154, leave
                // the number at 0, so nothing is inserted.
                if (dias >= -154 && dias <= -148)
                {
                    _semanaCicloActual = 7;
                    iNumeroMinutaPlaneacion = 1;
                }
                else if (dias >= -140 && dias <= -134)
                {
                    _semanaCicloActual = 1;
                    iNumeroMinutaPlaneacion = 11;
                }
                else if (dias >= -126 && dias <= -120)
                {
                    _semanaCicloActual = 3;
                    iNumeroMinutaPlaneacion = 21;
                }
                else if (dias >= -112 && dias <= -106)
                {
                    _semanaCicloActual = 5;
                    iNumeroMinutaPlaneacion = 31;
                }
                else if (dias >= -98 && dias <= -92)
                {
                    _semanaCicloActual = 7;
                    iNumeroMinutaPlaneacion = 1;
                }
                else if (dias >= -84 && dias <= -78)
                {
                    _semanaCicloActual = 1;
                    iNumeroMinutaPlaneacion = 11;
                }
                else if (dias >= -70 && dias <= -64)
                {
                    _semanaCicloActual = 3;
                    iNumeroMinutaPlaneacion = 21;
                }
                else if (dias >= -56 && dias <= -50)
                {
                    _semanaCicloActual = 5;
                    iNumeroMinutaPlaneacion = 31;
                }
                else if (dias >= -42 && dias <= -36)
                {
                    _semanaCicloActual = 7;
                    iNumeroMinutaPlaneacion = 1;
                }
                else if (dias >= -28 && dias <= -22)
                {
                    _semanaCicloActual = 1;
                    iNumeroMinutaPlaneacion = 11;
                }
                else if (dias >= -14)
                {
                    // From 14 days before the first menu onward, with no upper bound, the pilot
                    // build stops. Week 0 matches no block, so the message becomes the result.
                    _semanaCicloActual = 0;
                    _resultProcess = "La versión de BELDETOR SmartClient que está ejecutando solo fue valida durante el periodo de pruebas piloto, Por favor instale la versión oficial liberada.";
                }
            }
            else
            {
                // Checked only when the last menu ends a block (10, 20 or 30) and was applied
                // after the first menu date. A null application date compares false here, so no
                // fillers are inserted.
                if (ultimaMinuta.dFechaAplicacion > lListaParametros.Last().dPrimeraMinuta.Date && (ultimaMinuta.iNumeroMinuta == 10 || ultimaMinuta.iNumeroMinuta == 20 || ultimaMinuta.iNumeroMinuta == 30))
                {
                    DateTime inicioDeSemancicloDesarrollado = new DateTime();
                    DateTime inicioDeSemancicloCalculado = new DateTime();
                    // Start of the cycle the last menu belongs to, from the week it is applied in (a
                    // holiday may move it off its Friday). Example: menu 20 applied in the week of
                    // Monday X gives X-21 as the start.
                    switch (ultimaMinuta.iNumeroMinuta)
                    {
                        case 10:
                            inicioDeSemancicloDesarrollado = CommonUtils.GetDateFirstDayWeek(ultimaMinuta.dFechaAplicacion.Value).AddDays(-7);
                            break;
                        case 20:
                            inicioDeSemancicloDesarrollado = CommonUtils.GetDateFirstDayWeek(ultimaMinuta.dFechaAplicacion.Value).AddDays(-21);
                            break;
                        case 30:
                            inicioDeSemancicloDesarrollado = CommonUtils.GetDateFirstDayWeek(ultimaMinuta.dFechaAplicacion.Value).AddDays(-35);
                            break;
                    }

                    // Cycle start implied by the caller's week. Week 3 began 14 days before this
                    // week's first day and week 5 began 28 days before; week 7 looks 14 days
                    // ahead. Any other week leaves the default DateTime, which never equals the
                    // developed start, so fillers are inserted.
                    switch (_semanaCicloActual)
                    {
                        case 1:
                            inicioDeSemancicloCalculado = CommonUtils.GetDateFirstDayWeek(dFechaActual).AddDays(0);
                            break;
                        case 3:
                            inicioDeSemancicloCalculado = CommonUtils.GetDateFirstDayWeek(dFechaActual).AddDays(-14);
                            break;
                        case 5:
                            inicioDeSemancicloCalculado = CommonUtils.GetDateFirstDayWeek(dFechaActual).AddDays(-28);
                            break;
                        case 7:
                            inicioDeSemancicloCalculado = CommonUtils.GetDateFirstDayWeek(dFechaActual).AddDays(14);
                            break;
                    }

                    // Example: menu 10 applied in the week starting W gives W-7. With today in
                    // week 3 starting W+7, the calculated start is W+7-14 = W-7, so the two starts
                    // match and no fillers are inserted.
                    if (inicioDeSemancicloDesarrollado.Date != inicioDeSemancicloCalculado.Date)
                    {
                        bInsertarMinutasFaltantes = true;
                    }
                }

                // Fillers complete the sequence up to 31 after the last menu: after 10 come 11, 21
                // and 31; after 20 come 21 and 31; after 30 comes 31. Each filler is unplanned,
                // has no start or end date, and gets zero-attendance detail rows.
                if (bInsertarMinutasFaltantes)
                {
                    oCensoDto.Pca_ConcentradoRacionesDto.bPlaneado = false;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaInicio = null;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaFin = null;
                    oCensoDto.bEditado = false;

                    switch (ultimaMinuta.iNumeroMinuta)
                    {
                        case 10:
                            iNumeroMinutaPlaneacion = 11;
                            // Offsets +3, +17 and +31 are 14 days apart, so the filler start weeks
                            // are two weeks apart. For a Friday application, +3 lands on the
                            // following Monday.
                            dFechaInicio = CommonUtils.GetDateFirstDayWeek(ultimaMinuta.dFechaAplicacion.Value.AddDays(3));
                            // The order matters here. The concentrado key goes into the DTO before
                            // the census insert, and the census key goes into each detail row
                            // before that row is inserted.
                            oCensoDto.iCveConcentradoRaciones = daoConcentradoRaciones.INSERT_CONCENTRADO_RACIONES(oCensoDto.Pca_ConcentradoRacionesDto);
                            oCensoDto.iCveCenso = daoCenso.INSERTAR_CENSO(oCensoDto);
                            // New zero-attendance rows are rebuilt for each filler so that they
                            // carry that filler's census key.
                            oCensoDto.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(oCensoDto.iCveCenso);
                            foreach (var daoDato in oCensoDto.Lista_Pca_Censo_Detalle)
                            {
                                daoCensoDetalle.INSERTAR_CENSO_DETALLE(daoDato);
                            }
                            // The developed menus for this number are stored with the start week
                            // and with the DTO now holding both keys.
                            daoMinutaDesarrollada.INSERT_MINUTAS_DESARROLLADAS(iNumeroMinutaPlaneacion, dFechaInicio, oCensoDto);
                            iNumeroMinutaPlaneacion = 21;
                            dFechaInicio = CommonUtils.GetDateFirstDayWeek(ultimaMinuta.dFechaAplicacion.Value.AddDays(17));
                            oCensoDto.iCveConcentradoRaciones = daoConcentradoRaciones.INSERT_CONCENTRADO_RACIONES(oCensoDto.Pca_ConcentradoRacionesDto);
                            oCensoDto.iCveCenso = daoCenso.INSERTAR_CENSO(oCensoDto);
                            oCensoDto.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(oCensoDto.iCveCenso);
                            foreach (var daoDato in oCensoDto.Lista_Pca_Censo_Detalle)
                            {
                                daoCensoDetalle.INSERTAR_CENSO_DETALLE(daoDato);
                            }
                            daoMinutaDesarrollada.INSERT_MINUTAS_DESARROLLADAS(iNumeroMinutaPlaneacion, dFechaInicio, oCensoDto);
                            iNumeroMinutaPlaneacion = 31;
                            dFechaInicio = CommonUtils.GetDateFirstDayWeek(ultimaMinuta.dFechaAplicacion.Value.AddDays(31));
                            oCensoDto.iCveConcentradoRaciones = daoConcentradoRaciones.INSERT_CONCENTRADO_RACIONES(oCensoDto.Pca_ConcentradoRacionesDto);
                            oCensoDto.iCveCenso = daoCenso.INSERTAR_CENSO(oCensoDto);
                            oCensoDto.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(oCensoDto.iCveCenso);
                            foreach (var daoDato in oCensoDto.Lista_Pca_Censo_Detalle)
                            {
                                daoCensoDetalle.INSERTAR_CENSO_DETALLE(daoDato);
                            }
                            daoMinutaDesarrollada.INSERT_MINUTAS_DESARROLLADAS(iNumeroMinutaPlaneacion, dFechaInicio, oCensoDto);
                            break;
                        case 20:
                            iNumeroMinutaPlaneacion = 21;
                            // Same steps as after menu 10, but starting at 21. The +3 and +17
                            // offsets give starts 14 days apart.
                            dFechaInicio = CommonUtils.GetDateFirstDayWeek(ultimaMinuta.dFechaAplicacion.Value.AddDays(3));
                            oCensoDto.iCveConcentradoRaciones = daoConcentradoRaciones.INSERT_CONCENTRADO_RACIONES(oCensoDto.Pca_ConcentradoRacionesDto);
                            oCensoDto.iCveCenso = daoCenso.INSERTAR_CENSO(oCensoDto);
                            oCensoDto.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(oCensoDto.iCveCenso);
                            foreach (var daoDato in oCensoDto.Lista_Pca_Censo_Detalle)
                            {
                                daoCensoDetalle.INSERTAR_CENSO_DETALLE(daoDato);
                            }
                            daoMinutaDesarrollada.INSERT_MINUTAS_DESARROLLADAS(iNumeroMinutaPlaneacion, dFechaInicio, oCensoDto);
                            iNumeroMinutaPlaneacion = 31;
                            dFechaInicio = CommonUtils.GetDateFirstDayWeek(ultimaMinuta.dFechaAplicacion.Value.AddDays(17));
                            oCensoDto.iCveConcentradoRaciones = daoConcentradoRaciones.INSERT_CONCENTRADO_RACIONES(oCensoDto.Pca_ConcentradoRacionesDto);
                            oCensoDto.iCveCenso = daoCenso.INSERTAR_CENSO(oCensoDto);
                            oCensoDto.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(oCensoDto.iCveCenso);
                            foreach (var daoDato in oCensoDto.Lista_Pca_Censo_Detalle)
                            {
                                daoCensoDetalle.INSERTAR_CENSO_DETALLE(daoDato);
                            }
                            daoMinutaDesarrollada.INSERT_MINUTAS_DESARROLLADAS(iNumeroMinutaPlaneacion, dFechaInicio, oCensoDto);
                            break;
                        case 30:
                            iNumeroMinutaPlaneacion = 31;
                            // Only 31 is still missing, starting in the week reached by the
                            // application date plus 3 days.
                            dFechaInicio = CommonUtils.GetDateFirstDayWeek(ultimaMinuta.dFechaAplicacion.Value.AddDays(3));
                            oCensoDto.iCveConcentradoRaciones = daoConcentradoRaciones.INSERT_CONCENTRADO_RACIONES(oCensoDto.Pca_ConcentradoRacionesDto);
                            oCensoDto.iCveCenso = daoCenso.INSERTAR_CENSO(oCensoDto);
                            oCensoDto.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(oCensoDto.iCveCenso);
                            foreach (var daoDato in oCensoDto.Lista_Pca_Censo_Detalle)
                            {
                                daoCensoDetalle.INSERTAR_CENSO_DETALLE(daoDato);
                            }
                            daoMinutaDesarrollada.INSERT_MINUTAS_DESARROLLADAS(iNumeroMinutaPlaneacion, dFechaInicio, oCensoDto);
                            break;
                    }

                    // Read again so the number chosen next follows the fillers just inserted, not
                    // the menu read at the start.
                    ultimaMinuta = daoMinutaDesarrollada.READ_ULTIMA_MINUTA_DESARROLLADA_NUMERO_Y_FECHA();

                }

                // On or after the first menu date, the next number follows the last menu: 10→11,
                // 20→21, 30→31, and 40→1, which starts a new cycle. Any other last number leaves
                // 0, so nothing is inserted.
                if (dFechaActual.Date >= lListaParametros.Last().dPrimeraMinuta.Date)
                {
                    // A null application date compares false and falls to the else, which starts
                    // at menu 1.
                    if (ultimaMinuta.dFechaAplicacion > lListaParametros.Last().dPrimeraMinuta.Date)
                    {
                        switch (ultimaMinuta.iNumeroMinuta)
                        {
                            case 10:
                                iNumeroMinutaPlaneacion = 11;
                                break;
                            case 20:
                                iNumeroMinutaPlaneacion = 21;
                                break;
                            case 30:
                                iNumeroMinutaPlaneacion = 31;
                                break;
                            case 40:
                                iNumeroMinutaPlaneacion = 1;
                                break;
                        }
                    }
                    else
                    {
                        // No menu has been applied after the first menu date yet, so the cycle
                        // starts at menu 1.
                        iNumeroMinutaPlaneacion = 1;
                    }
                }
                else
                {
                    // Before the first menu date. -15 or earlier stops planning with a message
                    // naming the date 14 days before the first menu. -14 to -8 plans week 7, menu
                    // 1; for example, today 10 days before gives -10. -7 to -1 sets nothing and
                    // leaves 0, so nothing is inserted.
                    var diasRestar = (dFechaActual.Date - lListaParametros.Last().dPrimeraMinuta.Date).Days;
                    if (diasRestar <= -15)
                    {
                        _semanaCicloActual = 0;
                        iNumeroMinutaPlaneacion = 0;
                        _resultProcess = "La versión de BELDETOR SmartClient que está ejecutando solo será funcional para realizar planeaciones de minutas desarrolladas a partir del " + lListaParametros.Last().dPrimeraMinuta.Date.AddDays(-14).ToShortDateString();
                    }
                    else if (diasRestar >= -14 && diasRestar <= -8)
                    {
                        _semanaCicloActual = 7;
                        iNumeroMinutaPlaneacion = 1;
                    }
                }
            }

            // Each week block starts at iNumeroMinutaPlaneacion and climbs by 10 through separate
            // if statements. Unplanned zero-attendance placeholders are dated back from this week
            // until the block reaches its planned menu: 11 for week 1, 21 for week 3, 31 for week
            // 5, and 1 for week 7. The planned menu starts 14 days after this week's first day. A
            // number above the week's planned menu matches nothing and inserts nothing.
            if (_semanaCicloActual == 1)
            {
                if (iNumeroMinutaPlaneacion == 1)
                {
                    // Placeholder for menu 1, dated at this week's first day, with no start or end
                    // date.
                    dFechaInicio = CommonUtils.GetDateFirstDayWeek(dFechaActual);
                    oCensoDto.Pca_ConcentradoRacionesDto.bPlaneado = false;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaInicio = null;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaFin = null;
                    oCensoDto.iCveConcentradoRaciones = daoConcentradoRaciones.INSERT_CONCENTRADO_RACIONES(oCensoDto.Pca_ConcentradoRacionesDto);
                    oCensoDto.iCveCenso = daoCenso.INSERTAR_CENSO(oCensoDto);
                    oCensoDto.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(oCensoDto.iCveCenso);
                    foreach (var daoDato in oCensoDto.Lista_Pca_Censo_Detalle)
                    {
                        daoCensoDetalle.INSERTAR_CENSO_DETALLE(daoDato);
                    }
                    daoMinutaDesarrollada.INSERT_MINUTAS_DESARROLLADAS(iNumeroMinutaPlaneacion, dFechaInicio, oCensoDto);
                    // Becomes 11 so that the next if runs in this same call.
                    iNumeroMinutaPlaneacion += 10;
                }

                if (iNumeroMinutaPlaneacion == 11)
                {
                    dFechaInicio = CommonUtils.GetDateFirstDayWeek(dFechaActual);
                    // The planned menu starts two weeks ahead: a week starting W gives W+14.
                    dFechaInicio = dFechaInicio.AddDays(14);
                    oCensoDto.Pca_ConcentradoRacionesDto.bPlaneado = true;
                    // Only planned menus take the caller's start and end dates.
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaInicio = _censo.Pca_ConcentradoRacionesDto.dFechaInicio;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaFin = _censo.Pca_ConcentradoRacionesDto.dFechaFin;
                    oCensoDto.iCveConcentradoRaciones = daoConcentradoRaciones.INSERT_CONCENTRADO_RACIONES(oCensoDto.Pca_ConcentradoRacionesDto);
                    oCensoDto.iCveCenso = daoCenso.INSERTAR_CENSO(oCensoDto);
                    // Planned menus use the caller's own detail rows, stamped with this census
                    // key.
                    oCensoDto.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConAsistencias(oCensoDto.iCveCenso);
                    foreach (var daoDato in oCensoDto.Lista_Pca_Censo_Detalle)
                    {
                        daoCensoDetalle.INSERTAR_CENSO_DETALLE(daoDato);
                    }
                    daoMinutaDesarrollada.INSERT_MINUTAS_DESARROLLADAS(iNumeroMinutaPlaneacion, dFechaInicio, oCensoDto);
                    // The result is the key of the planned menu's concentrado, not that of any
                    // placeholder.
                    _resultProcess = Convert.ToString(oCensoDto.iCveConcentradoRaciones);
                }
            }
            else if (_semanaCicloActual == 3)
            {
                // Week 3 places menu 1 at W-14, menu 11 at W and the planned menu 21 at W+14,
                // where W is this week's first day. Starting at 11 skips the first insert.
                if (iNumeroMinutaPlaneacion == 1)
                {
                    dFechaInicio = CommonUtils.GetDateFirstDayWeek(dFechaActual);
                    dFechaInicio = dFechaInicio.AddDays(-14);
                    oCensoDto.Pca_ConcentradoRacionesDto.bPlaneado = false;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaInicio = null;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaFin = null;
                    oCensoDto.iCveConcentradoRaciones = daoConcentradoRaciones.INSERT_CONCENTRADO_RACIONES(oCensoDto.Pca_ConcentradoRacionesDto);
                    oCensoDto.iCveCenso = daoCenso.INSERTAR_CENSO(oCensoDto);
                    oCensoDto.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(oCensoDto.iCveCenso);
                    foreach (var daoDato in oCensoDto.Lista_Pca_Censo_Detalle)
                    {
                        daoCensoDetalle.INSERTAR_CENSO_DETALLE(daoDato);
                    }
                    daoMinutaDesarrollada.INSERT_MINUTAS_DESARROLLADAS(iNumeroMinutaPlaneacion, dFechaInicio, oCensoDto);
                    iNumeroMinutaPlaneacion += 10;
                }

                if (iNumeroMinutaPlaneacion == 11)
                {
                    // Menu 11 falls in the current week.
                    dFechaInicio = CommonUtils.GetDateFirstDayWeek(dFechaActual);
                    oCensoDto.Pca_ConcentradoRacionesDto.bPlaneado = false;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaInicio = null;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaFin = null;
                    oCensoDto.iCveConcentradoRaciones = daoConcentradoRaciones.INSERT_CONCENTRADO_RACIONES(oCensoDto.Pca_ConcentradoRacionesDto);
                    oCensoDto.iCveCenso = daoCenso.INSERTAR_CENSO(oCensoDto);
                    oCensoDto.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(oCensoDto.iCveCenso);
                    foreach (var daoDato in oCensoDto.Lista_Pca_Censo_Detalle)
                    {
                        daoCensoDetalle.INSERTAR_CENSO_DETALLE(daoDato);
                    }
                    daoMinutaDesarrollada.INSERT_MINUTAS_DESARROLLADAS(iNumeroMinutaPlaneacion, dFechaInicio, oCensoDto);
                    iNumeroMinutaPlaneacion += 10;
                }

                if (iNumeroMinutaPlaneacion == 21)
                {
                    dFechaInicio = CommonUtils.GetDateFirstDayWeek(dFechaActual);
                    // Planned menu 21 starts at W+14.
                    dFechaInicio = dFechaInicio.AddDays(14);
                    oCensoDto.Pca_ConcentradoRacionesDto.bPlaneado = true;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaInicio = _censo.Pca_ConcentradoRacionesDto.dFechaInicio;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaFin = _censo.Pca_ConcentradoRacionesDto.dFechaFin;
                    oCensoDto.iCveConcentradoRaciones = daoConcentradoRaciones.INSERT_CONCENTRADO_RACIONES(oCensoDto.Pca_ConcentradoRacionesDto);
                    oCensoDto.iCveCenso = daoCenso.INSERTAR_CENSO(oCensoDto);
                    oCensoDto.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConAsistencias(oCensoDto.iCveCenso);
                    foreach (var daoDato in oCensoDto.Lista_Pca_Censo_Detalle)
                    {
                        daoCensoDetalle.INSERTAR_CENSO_DETALLE(daoDato);
                    }
                    daoMinutaDesarrollada.INSERT_MINUTAS_DESARROLLADAS(iNumeroMinutaPlaneacion, dFechaInicio, oCensoDto);
                    _resultProcess = Convert.ToString(oCensoDto.iCveConcentradoRaciones);
                }
            }
            else if (_semanaCicloActual == 5)
            {
                // Week 5 places menu 1 at W-28, 11 at W-14, 21 at W and the planned menu 31 at
                // W+14. Example: starting at 21 inserts only the last two.
                if (iNumeroMinutaPlaneacion == 1)
                {
                    dFechaInicio = CommonUtils.GetDateFirstDayWeek(dFechaActual);
                    dFechaInicio = dFechaInicio.AddDays(-28);
                    oCensoDto.Pca_ConcentradoRacionesDto.bPlaneado = false;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaInicio = null;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaFin = null;
                    oCensoDto.iCveConcentradoRaciones = daoConcentradoRaciones.INSERT_CONCENTRADO_RACIONES(oCensoDto.Pca_ConcentradoRacionesDto);
                    oCensoDto.iCveCenso = daoCenso.INSERTAR_CENSO(oCensoDto);
                    oCensoDto.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(oCensoDto.iCveCenso);
                    foreach (var daoDato in oCensoDto.Lista_Pca_Censo_Detalle)
                    {
                        daoCensoDetalle.INSERTAR_CENSO_DETALLE(daoDato);
                    }
                    daoMinutaDesarrollada.INSERT_MINUTAS_DESARROLLADAS(iNumeroMinutaPlaneacion, dFechaInicio, oCensoDto);
                    iNumeroMinutaPlaneacion += 10;
                }

                if (iNumeroMinutaPlaneacion == 11)
                {
                    dFechaInicio = CommonUtils.GetDateFirstDayWeek(dFechaActual);
                    // Menu 11 starts two weeks before this week.
                    dFechaInicio = dFechaInicio.AddDays(-14);
                    oCensoDto.Pca_ConcentradoRacionesDto.bPlaneado = false;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaInicio = null;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaFin = null;
                    oCensoDto.iCveConcentradoRaciones = daoConcentradoRaciones.INSERT_CONCENTRADO_RACIONES(oCensoDto.Pca_ConcentradoRacionesDto);
                    oCensoDto.iCveCenso = daoCenso.INSERTAR_CENSO(oCensoDto);
                    oCensoDto.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(oCensoDto.iCveCenso);
                    foreach (var daoDato in oCensoDto.Lista_Pca_Censo_Detalle)
                    {
                        daoCensoDetalle.INSERTAR_CENSO_DETALLE(daoDato);
                    }
                    daoMinutaDesarrollada.INSERT_MINUTAS_DESARROLLADAS(iNumeroMinutaPlaneacion, dFechaInicio, oCensoDto);
                    iNumeroMinutaPlaneacion += 10;
                }

                if (iNumeroMinutaPlaneacion == 21)
                {
                    // Menu 21 falls in the current week.
                    dFechaInicio = CommonUtils.GetDateFirstDayWeek(dFechaActual);
                    oCensoDto.Pca_ConcentradoRacionesDto.bPlaneado = false;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaInicio = null;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaFin = null;
                    oCensoDto.iCveConcentradoRaciones = daoConcentradoRaciones.INSERT_CONCENTRADO_RACIONES(oCensoDto.Pca_ConcentradoRacionesDto);
                    oCensoDto.iCveCenso = daoCenso.INSERTAR_CENSO(oCensoDto);
                    oCensoDto.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConCeroAsistencias(oCensoDto.iCveCenso);
                    foreach (var daoDato in oCensoDto.Lista_Pca_Censo_Detalle)
                    {
                        daoCensoDetalle.INSERTAR_CENSO_DETALLE(daoDato);
                    }
                    daoMinutaDesarrollada.INSERT_MINUTAS_DESARROLLADAS(iNumeroMinutaPlaneacion, dFechaInicio, oCensoDto);
                    iNumeroMinutaPlaneacion += 10;
                }

                if (iNumeroMinutaPlaneacion == 31)
                {
                    dFechaInicio = CommonUtils.GetDateFirstDayWeek(dFechaActual);
                    // Planned menu 31 starts at W+14.
                    dFechaInicio = dFechaInicio.AddDays(14);
                    oCensoDto.Pca_ConcentradoRacionesDto.bPlaneado = true;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaInicio = _censo.Pca_ConcentradoRacionesDto.dFechaInicio;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaFin = _censo.Pca_ConcentradoRacionesDto.dFechaFin;
                    oCensoDto.iCveConcentradoRaciones = daoConcentradoRaciones.INSERT_CONCENTRADO_RACIONES(oCensoDto.Pca_ConcentradoRacionesDto);
                    oCensoDto.iCveCenso = daoCenso.INSERTAR_CENSO(oCensoDto);
                    oCensoDto.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConAsistencias(oCensoDto.iCveCenso);
                    foreach (var daoDato in oCensoDto.Lista_Pca_Censo_Detalle)
                    {
                        daoCensoDetalle.INSERTAR_CENSO_DETALLE(daoDato);
                    }
                    daoMinutaDesarrollada.INSERT_MINUTAS_DESARROLLADAS(iNumeroMinutaPlaneacion, dFechaInicio, oCensoDto);
                    _resultProcess = Convert.ToString(oCensoDto.iCveConcentradoRaciones);
                }
            }
            else if (_semanaCicloActual == 7)
            {
                // Week 7 only plans menu 1, at W+14, with no placeholders. Any other number
                // inserts nothing.
                if (iNumeroMinutaPlaneacion == 1)
                {
                    dFechaInicio = CommonUtils.GetDateFirstDayWeek(dFechaActual);
                    dFechaInicio = dFechaInicio.AddDays(14);
                    oCensoDto.Pca_ConcentradoRacionesDto.bPlaneado = true;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaInicio = _censo.Pca_ConcentradoRacionesDto.dFechaInicio;
                    oCensoDto.Pca_ConcentradoRacionesDto.dFechaFin = _censo.Pca_ConcentradoRacionesDto.dFechaFin;
                    oCensoDto.iCveConcentradoRaciones = daoConcentradoRaciones.INSERT_CONCENTRADO_RACIONES(oCensoDto.Pca_ConcentradoRacionesDto);
                    oCensoDto.iCveCenso = daoCenso.INSERTAR_CENSO(oCensoDto);
                    oCensoDto.Lista_Pca_Censo_Detalle = GetListaCensoDetalleConAsistencias(oCensoDto.iCveCenso);
                    foreach (var daoDato in oCensoDto.Lista_Pca_Censo_Detalle)
                    {
                        daoCensoDetalle.INSERTAR_CENSO_DETALLE(daoDato);
                    }
                    daoMinutaDesarrollada.INSERT_MINUTAS_DESARROLLADAS(iNumeroMinutaPlaneacion, dFechaInicio, oCensoDto);
                    _resultProcess = Convert.ToString(oCensoDto.iCveConcentradoRaciones);
                }
            }
            // True even when no insert happened or a stop message was set.
            return true;
        }

        /// <summary>
        /// Reuses the caller's own list rather than copying it. Each row is stamped with the new
        /// census key in place, and the same list is returned, so _censo's rows keep the last key
        /// written. A null list throws on foreach.
        /// </summary>
        private List<BELDETOR.Dto.Pca_Censo_DetalleDto> GetListaCensoDetalleConAsistencias(int iCveCenso)
        {
            foreach (var daoDato in _censo.Lista_Pca_Censo_Detalle)
            {
                daoDato.iCveCenso = iCveCenso;
            }

            return _censo.Lista_Pca_Censo_Detalle;
        }

        /// <summary>
        /// Builds one new row for each caller row, holding only the new census key and that row's
        /// iCveHorarioAlimentacion. Every other field stays at its default, and the caller's rows
        /// are not changed.
        /// </summary>
        private List<BELDETOR.Dto.Pca_Censo_DetalleDto> GetListaCensoDetalleConCeroAsistencias(int iCveCenso)
        {
            List<BELDETOR.Dto.Pca_Censo_DetalleDto> lListaCensoDetalleDto = new List<BELDETOR.Dto.Pca_Censo_DetalleDto>();
            foreach (var daoDato in _censo.Lista_Pca_Censo_Detalle)
            {
                lListaCensoDetalleDto.Add(new BELDETOR.Dto.Pca_Censo_DetalleDto
                {
                    iCveCenso = iCveCenso,
                    iCveHorarioAlimentacion = daoDato.iCveHorarioAlimentacion
                });
            }
            return lListaCensoDetalleDto;
        }

        /// <summary>
        /// Null before PerformOperation runs and when no branch sets it. Otherwise it is the
        /// planned concentrado key as text, or a stop message.
        /// </summary>
        public string GetResult()
        {
            return _resultProcess;
        }
    }
}
