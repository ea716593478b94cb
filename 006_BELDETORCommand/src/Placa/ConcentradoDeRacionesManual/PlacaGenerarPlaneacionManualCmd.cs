/*
 * Plans the next developed minutas for a date. It reads the latest base record and works out which
 * week of a six-week cycle the date's Monday falls in. For the allowed weeks it inserts rows
 * through INSERT_CONCENTRADO_RACIONES, each followed by an INSERT_MINUTAS_DESARROLLADAS call that
 * receives the new key and a number of 1, 11 or 21. Weeks 2, 4 and 6 write nothing and leave a
 * message in the result. In weeks 1, 3 and 5 it may first write unplanned rows with empty counts,
 * then the planned row with the constructor's counts, and it keeps that row's key as the result.
 * All writes use the command's connection and transaction.
 */
using System;

using BELDETOR.Dao.Placa;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.ConcentradoDeRacionesManual
{
    public class PlacaGenerarPlaneacionManualCmd : AbstractCmd
    {
        #region Methods

        #region Constructors

        /// <summary>
        /// A tipoOperacion of 1 selects manual planning and any other value selects automatic. The
        /// eight counts reach the database only in the planned row, where ObtenerConteosManuales
        /// copies each one into every field of its group.
        /// </summary>
        public PlacaGenerarPlaneacionManualCmd(DateTime fechaActual, int tipoOperacion, int ninosLacteoI, int ninosLacteoII, int ninosComplementariaI, int ninosComplementariaII, int ninosComplementariaIII, int ninosTransicionalI, int ninosTransicionalII, int ninosNormalI)
        {
            this._fechaActual = fechaActual;
            this._tipoOperacion = tipoOperacion;
            this._ninosLacteoI = ninosLacteoI;
            this._ninosLacteoII = ninosLacteoII;
            this._ninosComplementariaI = ninosComplementariaI;
            this._ninosComplementariaII = ninosComplementariaII;
            this._ninosComplementariaIII = ninosComplementariaIII;
            this._ninosTransicionalI = ninosTransicionalI;
            this._ninosTransicionalII = ninosTransicionalII;
            this._ninosNormalI = ninosNormalI;
            this.bIsEncrypted = true;
        }

        #endregion Constructors

        #region Overwrited Methods

        protected override string  GetName()
        {
            return "PlacaGenerarPlaneacionManualCmd";
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool  IsValidInput()
        {
            return true;
        }

        protected override string  GetArgumentString()
        {
            // Joins the values with no separator, with the date in the current culture's format.
            // For example, counts 12 and 3 and counts 1 and 23 both contribute "123".
            return this._fechaActual.ToString() + this._tipoOperacion.ToString() + this._ninosLacteoI.ToString() + this._ninosLacteoII.ToString() + this._ninosComplementariaI.ToString() + this._ninosComplementariaII.ToString() + this._ninosComplementariaIII.ToString() + this._ninosTransicionalI.ToString() + this._ninosTransicionalII.ToString() + this._ninosNormalI.ToString();
        }

        /// <summary>
        /// Always returns true, so the outcome is read only from _resultProcess. The order matters:
        /// the cycle week is computed before anything is written. Any automatic-mode fill-in runs
        /// next, and only then is the number to insert chosen from the latest record, which may
        /// have been re-read.
        /// </summary>
        protected override bool  PerformOperation()
        {
            DateTime _fechaPivote = this._fechaActual;
            ConcentradoRacionesDao daoConcentradoRacion = new ConcentradoRacionesDao(this.sqlConnection, this.sqlTransaction);
            MinutaRdsDao daoMinuta = new MinutaRdsDao(this.sqlConnection, this.sqlTransaction);

            // Manual mode uses only dFechaPivoteMinutas. Automatic mode uses iNumeroMinuta and
            // dFechaAplicacion, and dFechaAplicacion.Value throws InvalidOperationException if it
            // is null.
            Pca_MinutaDesarrolladaExtendedDto dtoInformacionBasePlaca = daoConcentradoRacion.READ_INFORMATION_BASE_PLACA();

            bool isPlaneacionManual = this._tipoOperacion == 1 ? true : false;
            int diferenciaSemanalAInsertarMinuta = 0;
            int semanaDelCiclo = 0;

            #region Calculo semana actual del ciclo
            if (isPlaneacionManual)
            {
                // Manual mode counts whole weeks from the date's Monday back to the pivot date
                // plus 14 days. Integer division truncates toward zero, so any difference from -6
                // to 6 days gives 0, and 21 days gives 3.
                diferenciaSemanalAInsertarMinuta = (this.ObtenerPrimerDiaSemana(_fechaPivote) - dtoInformacionBasePlaca.dFechaPivoteMinutas.AddDays(14)).Days / 7;
            }
            else
            {
                DateTime dFechaInicioMinuta = default(DateTime);
                // The cycle start is backed out of the latest number's application date: 10 sits
                // 14 days in, 20 sits 28 days in, and 30 starts the cycle. Any other number leaves
                // the start at default(DateTime).
                switch (dtoInformacionBasePlaca.iNumeroMinuta) //Inicio del ciclo
                {
                    case 10:
                        dFechaInicioMinuta = dtoInformacionBasePlaca.dFechaAplicacion.Value.AddDays(-14);
                        break;
                    case 20:
                        dFechaInicioMinuta = dtoInformacionBasePlaca.dFechaAplicacion.Value.AddDays(-28);
                        break;
                    case 30:
                        dFechaInicioMinuta = dtoInformacionBasePlaca.dFechaAplicacion.Value;
                        break;
                }

                // The +3 offset moves the week boundary to a Thursday. With a cycle starting on a
                // Monday, that Monday gives -3 days and the next Monday 4 days, both 0, so both
                // are week 1. The Monday after that gives 11 days, which is 1, so week 2.
                diferenciaSemanalAInsertarMinuta = (this.ObtenerPrimerDiaSemana(_fechaPivote) - dFechaInicioMinuta.AddDays(3)).Days / 7;
            }
            // A difference of -1 maps to week 6, the week before the cycle start. Otherwise C# %
            // keeps the dividend's sign: -2 gives -2 % 6 + 1 = -1, which becomes 5. A difference
            // of 0 gives 1, 5 gives 6, and 6 wraps back to 1.
            if (diferenciaSemanalAInsertarMinuta == -1)
            {
                semanaDelCiclo = 6;
            }
            else
            {
                semanaDelCiclo = (diferenciaSemanalAInsertarMinuta % 6) + 1;
                semanaDelCiclo = semanaDelCiclo == -1 ? 5 : semanaDelCiclo;
            }
            #endregion

            // For even weeks nothing is written and the result holds the message, yet the method
            // still returns true.
            if (semanaDelCiclo == 2 || semanaDelCiclo == 4 || semanaDelCiclo == 6)
            {
                this._resultProcess = "Se encuentra en la semana " + semanaDelCiclo  + " del ciclo actual, por lo cual no es posible realizar la planeación hasta la próxima semana.";
            }
            else
            {
                int iNumeroMinutaAInsertar = 0;
                // This one DTO is reused for every insert below, with bPlaneado and
                // iCveConcentradoRaciones overwritten each time. After the last insert it holds
                // that row's key, and its creation date is the date part of the input.
                tbl_Pca_ConcentradoRacionesDto dtoConcentradoRaciones = new tbl_Pca_ConcentradoRacionesDto()
                {
                    dFechaCreacion = _fechaPivote.Date,
                    dFechaInicio = null,
                    dFechaFin = null,
                    bAutomatico = false
                };
                bool flagSaltarSemana = false;
                if (!isPlaneacionManual)
                {
                    // Runs only in automatic mode when the latest number is 10 or 20. The expected
                    // Monday is the application date minus 11 or 25 days, which is the cycle start
                    // plus the same 3-day offset used in the week formula. It is compared with the
                    // Monday this week would insert on, and a mismatch sets flagSaltarSemana.
                    if (dtoInformacionBasePlaca.iNumeroMinuta == 10 || dtoInformacionBasePlaca.iNumeroMinuta == 20)
                    {
                        DateTime dateInicioMinutaFechaPivote = default(DateTime), dateInicioMinutaInsertar = default(DateTime);

                        if (dtoInformacionBasePlaca.iNumeroMinuta == 10)
                        {
                            dateInicioMinutaFechaPivote = dtoInformacionBasePlaca.dFechaAplicacion.Value.AddDays(-11);
                        }
                        else if (dtoInformacionBasePlaca.iNumeroMinuta == 20)
                        {
                            dateInicioMinutaFechaPivote = dtoInformacionBasePlaca.dFechaAplicacion.Value.AddDays(-25);
                        }

                        // The insert Monday depends on the week: week 1 uses the current Monday,
                        // week 3 the Monday two weeks earlier, and week 5 the Monday two weeks
                        // later. Any other week value leaves the date at default(DateTime).
                        if (semanaDelCiclo == 1) 
                        { dateInicioMinutaInsertar = this.ObtenerPrimerDiaSemana(_fechaPivote).AddDays(0); }
                        else if (semanaDelCiclo == 3) 
                        { dateInicioMinutaInsertar = this.ObtenerPrimerDiaSemana(_fechaPivote).AddDays(-14); }
                        else if (semanaDelCiclo == 5) 
                        { dateInicioMinutaInsertar = this.ObtenerPrimerDiaSemana(_fechaPivote).AddDays(14); }

                        if (dateInicioMinutaFechaPivote.Date != dateInicioMinutaInsertar.Date) 
                        {
                            flagSaltarSemana = true;
                        }
                    }

                    if (flagSaltarSemana)
                    {
                        // The fill-in rows are unplanned, carry empty counts, and are dated on the
                        // Monday of the week holding the application date plus 3 days, or plus 17
                        // days for the second one. From 10, both 11 and 21 are written; from 20,
                        // only 21.
                        switch(dtoInformacionBasePlaca.iNumeroMinuta)
                        {
                            case 10:
                                iNumeroMinutaAInsertar = 11;
                                dtoConcentradoRaciones.bPlaneado = false;
                                dtoConcentradoRaciones.dFechaInicio = null;
                                dtoConcentradoRaciones.dFechaFin = null;
                                DateTime dFechaSiguienteMinuta = this.ObtenerPrimerDiaSemana(dtoInformacionBasePlaca.dFechaAplicacion.Value.AddDays(3));
                                Pca_ConteosConcentradoRacionesDto dtoConteosConcentradoRaciones = new Pca_ConteosConcentradoRacionesDto();

                                // The key returned by the first insert is stored on the DTO and
                                // passed to INSERT_MINUTAS_DESARROLLADAS as its first argument.
                                dtoConcentradoRaciones.iCveConcentradoRaciones = daoConcentradoRacion.INSERT_CONCENTRADO_RACIONES(dtoConcentradoRaciones);

                                daoMinuta.INSERT_MINUTAS_DESARROLLADAS(dtoConcentradoRaciones.iCveConcentradoRaciones, iNumeroMinutaAInsertar, dFechaSiguienteMinuta, dtoConteosConcentradoRaciones);

                                iNumeroMinutaAInsertar = 21;
                                dFechaSiguienteMinuta = this.ObtenerPrimerDiaSemana(dtoInformacionBasePlaca.dFechaAplicacion.Value.AddDays(17));
                                dtoConcentradoRaciones.bPlaneado = false;
                                dtoConcentradoRaciones.dFechaInicio = null;
                                dtoConcentradoRaciones.dFechaFin = null;
                                dtoConteosConcentradoRaciones = new Pca_ConteosConcentradoRacionesDto();
                                dtoConcentradoRaciones.iCveConcentradoRaciones = daoConcentradoRacion.INSERT_CONCENTRADO_RACIONES(dtoConcentradoRaciones);
                                daoMinuta.INSERT_MINUTAS_DESARROLLADAS(dtoConcentradoRaciones.iCveConcentradoRaciones, iNumeroMinutaAInsertar, dFechaSiguienteMinuta, dtoConteosConcentradoRaciones);
                                break;
                            case 20:
                                iNumeroMinutaAInsertar = 21;
                                dFechaSiguienteMinuta = this.ObtenerPrimerDiaSemana(dtoInformacionBasePlaca.dFechaAplicacion.Value.AddDays(3));
                                dtoConcentradoRaciones.bPlaneado = false;
                                dtoConcentradoRaciones.dFechaInicio = null;
                                dtoConcentradoRaciones.dFechaFin = null;
                                dtoConteosConcentradoRaciones = new Pca_ConteosConcentradoRacionesDto();
                                dtoConcentradoRaciones.iCveConcentradoRaciones = daoConcentradoRacion.INSERT_CONCENTRADO_RACIONES(dtoConcentradoRaciones);
                                daoMinuta.INSERT_MINUTAS_DESARROLLADAS(dtoConcentradoRaciones.iCveConcentradoRaciones, iNumeroMinutaAInsertar, dFechaSiguienteMinuta, dtoConteosConcentradoRaciones);
                                break;
                            case 30:
                                break;
                        }

                        #region Calculo semana actual del ciclo
                        // Re-reads the latest record after the fill-in writes and recomputes the
                        // difference and the week with the automatic formula. The new week is not
                        // checked against 2, 4 or 6 again, and any value other than 1, 3 or 5
                        // passes through the branches below without writing.
                        dtoInformacionBasePlaca = daoConcentradoRacion.READ_INFORMATION_BASE_PLACA();

                        DateTime dFechaInicioMinuta1 = default(DateTime);
                        switch (dtoInformacionBasePlaca.iNumeroMinuta) //Inicio del ciclo
                        {
                            case 10:
                                dFechaInicioMinuta1 = dtoInformacionBasePlaca.dFechaAplicacion.Value.AddDays(-14);
                                break;
                            case 20:
                                dFechaInicioMinuta1 = dtoInformacionBasePlaca.dFechaAplicacion.Value.AddDays(-28);
                                break;
                            case 30:
                                dFechaInicioMinuta1 = dtoInformacionBasePlaca.dFechaAplicacion.Value;
                                break;
                        }

                        diferenciaSemanalAInsertarMinuta = (this.ObtenerPrimerDiaSemana(_fechaPivote) - dFechaInicioMinuta1.AddDays(3)).Days / 7;
                        if (diferenciaSemanalAInsertarMinuta == -1)
                        {
                            semanaDelCiclo = 6;
                        }
                        else
                        {
                            semanaDelCiclo = (diferenciaSemanalAInsertarMinuta % 6) + 1;
                            semanaDelCiclo = semanaDelCiclo == -1 ? 5 : semanaDelCiclo;
                        }
                        #endregion
                    }
                }
                    

                // Recoger minuta a insertar y no se hayan hecho saltos de minutas //
                if (!isPlaneacionManual && diferenciaSemanalAInsertarMinuta >= 6)
                {
                    // In automatic mode, a difference of 6 or more weeks restarts at number 1,
                    // whatever the latest number is.
                    iNumeroMinutaAInsertar = 1;
                }
                else
                {
                    // The next number follows the latest one: 10 gives 11, 20 gives 21 and 30
                    // gives 1. Any other number leaves 0, for which weeks 1 and 3 write nothing.
                    switch (dtoInformacionBasePlaca.iNumeroMinuta)
                    {
                        case 10:
                            iNumeroMinutaAInsertar = 11;
                            break;
                        case 20:
                            iNumeroMinutaAInsertar = 21;
                            break;
                        case 30:
                            iNumeroMinutaAInsertar = 1;
                            break;
                    }
                }

                // In week 1, a number of 1 writes 1 unplanned on this Monday and then 11 planned
                // two weeks later. A number of 11 writes only the planned 11. A number of 21
                // writes nothing, and the result stays null.
                if (semanaDelCiclo == 1)
                {
                    if (iNumeroMinutaAInsertar == 1)
                    {
                        dtoConcentradoRaciones.bPlaneado = false;

                        DateTime dFechaSiguienteMinuta = this.ObtenerPrimerDiaSemana(_fechaPivote);
                        Pca_ConteosConcentradoRacionesDto dtoConteosConcentradoRaciones = new Pca_ConteosConcentradoRacionesDto();

                        dtoConcentradoRaciones.iCveConcentradoRaciones = daoConcentradoRacion.INSERT_CONCENTRADO_RACIONES(dtoConcentradoRaciones);

                        daoMinuta.INSERT_MINUTAS_DESARROLLADAS(dtoConcentradoRaciones.iCveConcentradoRaciones, iNumeroMinutaAInsertar, dFechaSiguienteMinuta, dtoConteosConcentradoRaciones);
                        // Adding 10 lets the following if pick up the next number within the same
                        // call.
                        iNumeroMinutaAInsertar = iNumeroMinutaAInsertar + 10;
                    }

                    if (iNumeroMinutaAInsertar == 11)
                    {
                        dtoConcentradoRaciones.bPlaneado = true;
                        DateTime dFechaSiguienteMinuta = this.ObtenerPrimerDiaSemana(_fechaPivote).AddDays(14);
                        // Only the planned row takes the constructor counts; the rows written
                        // before it use a fresh, empty counts DTO.
                        Pca_ConteosConcentradoRacionesDto dtoConteosConcentradoRaciones = this.ObtenerConteosManuales();

                        dtoConcentradoRaciones.iCveConcentradoRaciones = daoConcentradoRacion.INSERT_CONCENTRADO_RACIONES(dtoConcentradoRaciones);

                        daoMinuta.INSERT_MINUTAS_DESARROLLADAS(dtoConcentradoRaciones.iCveConcentradoRaciones, iNumeroMinutaAInsertar, dFechaSiguienteMinuta, dtoConteosConcentradoRaciones);

                        // The result is the new key as text; for example, key 42 gives "42".
                        this._resultProcess = dtoConcentradoRaciones.iCveConcentradoRaciones.ToString();
                    }
                }
                else if(semanaDelCiclo == 3)
                {
                    // Week 3 cascades through 1, 11 and 21. From a latest number of 30, it writes
                    // 1 unplanned on the Monday two weeks back, 11 unplanned on this Monday and 21
                    // planned two weeks ahead, three pairs in all. From 10, it writes 11 and 21;
                    // from 20, only the planned 21.
                    if (iNumeroMinutaAInsertar == 1)
                    {
                        dtoConcentradoRaciones.bPlaneado = false;

                        DateTime dFechaSiguienteMinuta = this.ObtenerPrimerDiaSemana(_fechaPivote).AddDays(-14);
                        Pca_ConteosConcentradoRacionesDto dtoConteosConcentradoRaciones = new Pca_ConteosConcentradoRacionesDto();

                        dtoConcentradoRaciones.iCveConcentradoRaciones = daoConcentradoRacion.INSERT_CONCENTRADO_RACIONES(dtoConcentradoRaciones);

                        daoMinuta.INSERT_MINUTAS_DESARROLLADAS(dtoConcentradoRaciones.iCveConcentradoRaciones, iNumeroMinutaAInsertar, dFechaSiguienteMinuta, dtoConteosConcentradoRaciones);
                        iNumeroMinutaAInsertar = iNumeroMinutaAInsertar + 10;
                    }

                    if (iNumeroMinutaAInsertar == 11)
                    {
                        dtoConcentradoRaciones.bPlaneado = false;

                        DateTime dFechaSiguienteMinuta = this.ObtenerPrimerDiaSemana(_fechaPivote);
                        Pca_ConteosConcentradoRacionesDto dtoConteosConcentradoRaciones = new Pca_ConteosConcentradoRacionesDto();

                        dtoConcentradoRaciones.iCveConcentradoRaciones = daoConcentradoRacion.INSERT_CONCENTRADO_RACIONES(dtoConcentradoRaciones);

                        daoMinuta.INSERT_MINUTAS_DESARROLLADAS(dtoConcentradoRaciones.iCveConcentradoRaciones, iNumeroMinutaAInsertar, dFechaSiguienteMinuta, dtoConteosConcentradoRaciones);
                        iNumeroMinutaAInsertar = iNumeroMinutaAInsertar + 10;
                    }

                    if (iNumeroMinutaAInsertar == 21)
                    {
                        dtoConcentradoRaciones.bPlaneado = true;
                        DateTime dFechaSiguienteMinuta = this.ObtenerPrimerDiaSemana(_fechaPivote).AddDays(14);
                        Pca_ConteosConcentradoRacionesDto dtoConteosConcentradoRaciones = this.ObtenerConteosManuales();

                        dtoConcentradoRaciones.iCveConcentradoRaciones = daoConcentradoRacion.INSERT_CONCENTRADO_RACIONES(dtoConcentradoRaciones);

                        daoMinuta.INSERT_MINUTAS_DESARROLLADAS(dtoConcentradoRaciones.iCveConcentradoRaciones, iNumeroMinutaAInsertar, dFechaSiguienteMinuta, dtoConteosConcentradoRaciones);

                        this._resultProcess = dtoConcentradoRaciones.iCveConcentradoRaciones.ToString();
                    }
                }
                else if (semanaDelCiclo == 5)
                {
                    // Week 5 replaces the chosen number with 1 and plans it two weeks ahead with
                    // the constructor counts, writing no rows before it.
                    iNumeroMinutaAInsertar = 1;

                    dtoConcentradoRaciones.bPlaneado = true;

                    DateTime dFechaSiguienteMinuta = this.ObtenerPrimerDiaSemana(_fechaPivote).AddDays(14);
                    Pca_ConteosConcentradoRacionesDto dtoConteosConcentradoRaciones = this.ObtenerConteosManuales();

                    dtoConcentradoRaciones.iCveConcentradoRaciones = daoConcentradoRacion.INSERT_CONCENTRADO_RACIONES(dtoConcentradoRaciones);

                    daoMinuta.INSERT_MINUTAS_DESARROLLADAS(dtoConcentradoRaciones.iCveConcentradoRaciones, iNumeroMinutaAInsertar , dFechaSiguienteMinuta, dtoConteosConcentradoRaciones);

                    this._resultProcess = dtoConcentradoRaciones.iCveConcentradoRaciones.ToString();
                }
            }
             
            return true;
        }

        #endregion Overwrited Methods

        #region Private Methods

        /// <summary>
        /// Steps back one day at a time from midnight of the given date until it reaches a Monday,
        /// taking at most six steps. A Monday returns itself, a Wednesday goes two days back, and a
        /// Sunday goes six days back.
        /// </summary>
        private DateTime ObtenerPrimerDiaSemana(DateTime diaSemana)
        {
            DateTime dFechaPimerDia = diaSemana.Date;

            while (dFechaPimerDia.DayOfWeek != DayOfWeek.Monday)
                dFechaPimerDia = dFechaPimerDia.AddDays(-1);

            return dFechaPimerDia;
        }

        /// <summary>
        /// Builds the counts for a planned row by giving every field in a group the same
        /// constructor count. For example, _ninosLacteoI fills all six iRacLact1 fields and
        /// _ninosNormalI fills all seven iRacNorm1 fields.
        /// </summary>
        private Pca_ConteosConcentradoRacionesDto ObtenerConteosManuales()
        {
            return new Pca_ConteosConcentradoRacionesDto()
            {
                iRacLact1_Tom1 = this._ninosLacteoI,
                iRacLact1_Tom2 = this._ninosLacteoI,
                iRacLact1_Hid1 = this._ninosLacteoI,
                iRacLact1_Tom3 = this._ninosLacteoI,
                iRacLact1_Tom4 = this._ninosLacteoI,
                iRacLact1_Tom5 = this._ninosLacteoI,

                iRacLact2_Tom1 = this._ninosLacteoII,
                iRacLact2_Tom2 = this._ninosLacteoII,
                iRacLact2_Hid1 = this._ninosLacteoII,
                iRacLact2_Tom3 = this._ninosLacteoII,
                iRacLact2_Tom4 = this._ninosLacteoII,
                iRacLact2_Tom5 = this._ninosLacteoII,

                iRacComp1_Des = this._ninosComplementariaI,
                iRacComp1_Tom1 = this._ninosComplementariaI,
                iRacComp1_Hid1 = this._ninosComplementariaI,
                iRacComp1_Com = this._ninosComplementariaI,
                iRacComp1_Tom2 = this._ninosComplementariaI,
                iRacComp1_Hid2 = this._ninosComplementariaI,
                iRacComp1_Tom3 = this._ninosComplementariaI,
                iRacComp1_Tom4 = this._ninosComplementariaI,

                iRacComp2_Des = this._ninosComplementariaII,
                iRacComp2_Tom1 = this._ninosComplementariaII,
                iRacComp2_Hid1 = this._ninosComplementariaII,
                iRacComp2_Com = this._ninosComplementariaII,
                iRacComp2_Tom2 = this._ninosComplementariaII,
                iRacComp2_Hid2 = this._ninosComplementariaII,
                iRacComp2_Mer = this._ninosComplementariaII,
                iRacComp2_Tom3 = this._ninosComplementariaII,
                iRacComp2_Tom4 = this._ninosComplementariaII,

                iRacComp3_Des = this._ninosComplementariaIII,
                iRacComp3_Tom1 = this._ninosComplementariaIII,
                iRacComp3_Hid1 = this._ninosComplementariaIII,
                iRacComp3_Com = this._ninosComplementariaIII,
                iRacComp3_Tom2 = this._ninosComplementariaIII,
                iRacComp3_Hid2 = this._ninosComplementariaIII,
                iRacComp3_Mer = this._ninosComplementariaIII,
                iRacComp3_Tom3 = this._ninosComplementariaIII,
                iRacComp3_Tom4 = this._ninosComplementariaIII,

                iRacTran1_Des = this._ninosTransicionalI,
                iRacTran1_Tom1 = this._ninosTransicionalI,
                iRacTran1_Hid1 = this._ninosTransicionalI,
                iRacTran1_Com = this._ninosTransicionalI,
                iRacTran1_Tom2 = this._ninosTransicionalI,
                iRacTran1_Hid2 = this._ninosTransicionalI,
                iRacTran1_ColRef1 = this._ninosTransicionalI,
                iRacTran1_Mer = this._ninosTransicionalI,
                iRacTran1_Tom3 = this._ninosTransicionalI,
                iRacTran1_ColRef2 = this._ninosTransicionalI,

                iRacTran2_Des = this._ninosTransicionalII,
                iRacTran2_Tom1 = this._ninosTransicionalII,
                iRacTran2_Hid1 = this._ninosTransicionalII,
                iRacTran2_Com = this._ninosTransicionalII,
                iRacTran2_Tom2 = this._ninosTransicionalII,
                iRacTran2_Hid2 = this._ninosTransicionalII,
                iRacTran2_ColRef1 = this._ninosTransicionalII,
                iRacTran2_Mer = this._ninosTransicionalII,
                iRacTran2_Tom3 = this._ninosTransicionalII,
                iRacTran2_ColRef2 = this._ninosTransicionalII,

                iRacNorm1_Des = this._ninosNormalI,
                iRacNorm1_ColMat = this._ninosNormalI,
                iRacNorm1_Com = this._ninosNormalI,
                iRacNorm1_ColVes = this._ninosNormalI,
                iRacNorm1_ColRef1 = this._ninosNormalI,
                iRacNorm1_Mer = this._ninosNormalI,
                iRacNorm1_ColRef2 = this._ninosNormalI
            };
        }

        #endregion Private Methods

        #endregion Methods

        #region Attributes

        private readonly DateTime _fechaActual;
        /// <summary>
        /// A value of 1 selects manual planning; every other value selects automatic.
        /// </summary>
        private readonly int _tipoOperacion;
        private readonly int _ninosLacteoI;
        private readonly int _ninosLacteoII;
        private readonly int _ninosComplementariaI;
        private readonly int _ninosComplementariaII;
        private readonly int _ninosComplementariaIII;
        private readonly int _ninosTransicionalI;
        private readonly int _ninosTransicionalII;
        private readonly int _ninosNormalI;
        /// <summary>
        /// Null until PerformOperation sets it to the week-blocking message or to the key of the
        /// planned row.
        /// </summary>
        private string _resultProcess;

        #endregion Attributes

        #region Indexers

        #endregion Indexers

        #region Getters & Setters
        /// <summary>
        /// After a run, holds the message for weeks 2, 4 and 6, the key as text when a planned row
        /// was written, or null when neither happened.
        /// </summary>
        public string GetResultProcess() { return this._resultProcess; }

        #endregion Getters & Setters
    }
}
