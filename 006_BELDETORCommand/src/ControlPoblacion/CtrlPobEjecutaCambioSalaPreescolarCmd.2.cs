/*
 * Applies a batch of proposed room changes for children. Each child whose age in months reaches
 * the proposed room's minimum minus one gets a SalaNino record for the month after dFechaRegistro,
 * which InsertUpdateCambioSala inserts or updates. The last sent month read from the bitácora
 * picks the path. If it is empty, every target month is checked for closure before writing. If it
 * is one of three listed months and dFechaRegistro falls inside it, children are filtered by
 * validaFechasCambioSala and written without that check. Otherwise dFechaRegistro must fall after
 * that month's end. The fields dtoSalasNino, returnDtoNumeroSala and dtoBitacoraEnvio are reused
 * across iterations, and every outcome is reported through AddValidationError.
 */
using System;
using System.Collections.Generic;

using Microsoft.VisualBasic;

using BELDETOR.Framework.Common;
using BELDETOR.Framework.Beans;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dao;

using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobEjecutaCambioSalaPreescolarCmd : AbstractCmd
    {
        //Variables
        //Lista que tiene el tipos ya conocidos.
        List<SalaNinoExtendedDto> listCargaDatosGrid;
        private NinoDto returnDtoNino = new NinoDto();
        /// <summary>
        /// Carries the proposed room key into GET_EDAD_MINIMA_BY_CVE_NUM_SALA and is then replaced
        /// by the object that call returns, so each later lookup sets its key on the previous
        /// result.
        /// </summary>
        private NumeroSalaDto returnDtoNumeroSala = new NumeroSalaDto();
        /// <summary>
        /// Only sMesInfo is set on this object, right before each GET_ESTATUS_MES_ENVIO call.
        /// </summary>
        private BitacoraEnviosDto dtoBitacoraEnvio = new BitacoraEnviosDto();
        private BitacoraEnviosDto resultdtoBitacoraEnvio = new BitacoraEnviosDto();
        /// <summary>
        /// One instance serves every child. Each write sets CURP, month, unit, delegation, room,
        /// timestamp and shift before InsertUpdateCambioSala, while CuantasSalas and
        /// UltimoMesInscrito receive it with only sCURPNino freshly set and the rest left from the
        /// previous write.
        /// </summary>
        private SalaNinoDto dtoSalasNino = new SalaNinoDto();
        private TurnoDto resultTurnoDto = new TurnoDto();
        /// <summary>
        /// Carries a child's CURP and new inscription date into the history lookup; the answer
        /// lands in resultFecInscAnterior, which FechaInscripcionanteior also assigns.
        /// </summary>
        private HistorialFechaInscripcionDto dtoFecInscAnterior = new HistorialFechaInscripcionDto();
        private HistorialFechaInscripcionDto resultFecInscAnterior = new HistorialFechaInscripcionDto();

        /// <summary>
        /// The month written is always the calendar month after this date, and in the non-empty
        /// paths this date is compared with the last day of the last sent month.
        /// </summary>
        DateTime dFechaRegistro;
        /// <summary>
        /// Keeps the caller's list reference instead of copying it, so changes the caller makes to
        /// the list before execution are seen by PerformOperation.
        /// </summary>
        public CtrlPobEjecutaCambioSalaPreescolarCmd(DateTime dFechaRegistro, List<SalaNinoExtendedDto> listSalasExtendedDto)
        {
            this.dFechaRegistro = dFechaRegistro;
            listCargaDatosGrid = listSalasExtendedDto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "CtrlPobEjecutaCambioSalaPreescolarCmd";
        }

        protected override string GetArgumentString()
        {
            // List<T>.ToString returns the type name, so this text shows the date and the list
            // type, not the children it holds.
            return this.dFechaRegistro.ToString() + " " + this.listCargaDatosGrid.ToString();
        }

        /// <summary>
        /// Every DAO built in this class receives the same sqlConnection and sqlTransaction, so the
        /// writes of one execution are issued on that one transaction.
        /// </summary>
        protected override bool IsTransactional()
        {
            return true;
        }

        /// <summary>
        /// No input checks. An empty list writes nothing; it still ends with the success message in
        /// the empty-month and late-registration paths, and with the closed-month message in the
        /// listed-months path.
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Reads the last sent month once, then runs one of three paths. It returns false only when
        /// a target month is found closed or when an exception is caught in the paths that have a
        /// try block.
        /// </summary>
        protected override bool PerformOperation()
        {
            // Stays true through validation messages such as the closed-month notice for an early
            // registration date; only the catch blocks set it to false.
            Boolean bResult = true;
            BitacoraEnviosDao dao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
            NinoDao oDaoNino = new NinoDao(sqlConnection, sqlTransaction);
            NumeroSalaDao oDaoNum = new NumeroSalaDao(sqlConnection, sqlTransaction);

            string sMesActual;
            DateTime? dFechaNacimiento;
            
            string sContenidoCampo;
            double edadmin;
            bool isMesCerrado = false;
            DateTime? dtFecInscAnterior = new DateTime?();
            long cuantasSalasNino = 0;
            string ultimoMesInscrito = "";

            // An empty result selects the first path; any other value is parsed below as year
            // digits followed by month digits.
            sMesActual = dao.GET_ULTIMO_MES_ENVIO(1, 3, 4, 5);
            if (sMesActual == "") //Si es diferente vacio es por que se visito la pantalla y el la mesa ya fue actualizada.
            {
                try
                {
                    // Children are processed in list order, so a closed month found for one child
                    // stops the loop after the earlier children were already written.
                    for (int i = 0; i < listCargaDatosGrid.Count; i++)
                    {                        
                        //Obtiene la fecha de nacimiento del niño
                        dFechaNacimiento = listCargaDatosGrid[i].dFechaNacimiento;

                        //Obtiene la edad mínima de la nueva sala
                        returnDtoNumeroSala.sCveNumeroSala = listCargaDatosGrid[i].sCveSalaPropuesta;
                        // Reassigns the shared field to the lookup result; edadmin is read from
                        // its iEdadMinima.
                        returnDtoNumeroSala = oDaoNum.GET_EDAD_MINIMA_BY_CVE_NUM_SALA(returnDtoNumeroSala);
                        edadmin = returnDtoNumeroSala.iEdadMinima;

                        // A stored minimum of 43 is compared as 1.5, so the threshold edadmin - 1
                        // becomes 0.5 and any month difference of 1 or more passes.
                        if (edadmin == 43)
                        {
                            edadmin = 1.5;
                        }
                        //Se calcula la diferencia en meses entre la fecha de naciemiento de niño y el dia de hoy
                        long dif = DateAndTime.DateDiff(DateInterval.Month, Convert.ToDateTime(dFechaNacimiento), DateTime.Now, FirstDayOfWeek.System
                                    , FirstWeekOfYear.System);
                        // DateDiff with DateInterval.Month counts calendar month boundaries
                        // crossed, not full months: a child born on the last day of a month counts
                        // 1 on the next day. With edadmin 12 the child needs dif of 11 or more,
                        // and children below the threshold are skipped with no message. A null
                        // birth date converts to DateTime.MinValue, which gives a very large dif.
                        if (dif >= (edadmin - 1))
                        {
                            // A registration date in month 12 rolls over to month 01 of the
                            // following year.
                            if (DateAndTime.Month(dFechaRegistro) + 1 == 13)
                            {
                                // The year string is passed as the format and "0000" as its
                                // argument, so the result is just the year digits, here the year
                                // plus one, followed by "01".
                                sContenidoCampo = string.Format(Convert.ToString(DateAndTime.Year(dFechaRegistro) + 1), "0000") + "01";

                                dtoBitacoraEnvio.sMesInfo = sContenidoCampo;

                                // The target month is checked again for each child; since all
                                // children share dFechaRegistro, the same month is asked about
                                // every time.
                                isMesCerrado = dao.GET_ESTATUS_MES_ENVIO(dtoBitacoraEnvio);

                                if (isMesCerrado == false)
                                {
                                    dtoSalasNino.sCURPNino = ((SalaNinoDto)listCargaDatosGrid[i]).sCURPNino;
                                    dtoSalasNino.sMesIngreso = sContenidoCampo;
                                    dtoSalasNino.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                                    dtoSalasNino.sCveDelegacion = Constants.gsCveDelegacion;

                                    dtoSalasNino.sCveNumeroSala = listCargaDatosGrid[i].sCveSalaPropuesta;
                                    dtoSalasNino.dFechaRegistro = DateTime.Now;
                                    dtoSalasNino.sCveTurno = ((SalaNinoDto)listCargaDatosGrid[i]).sCveTurno;
                                    InsertUpdateCambioSala(dtoSalasNino);
                                }
                                else
                                {
                                    // Returns at once, skipping the remaining children and the
                                    // success message; rows written earlier in this call were
                                    // issued on the same sqlTransaction.
                                    AddValidationError("No puede agregar cambios de sala para un mes cerrado.");
                                    return false;
                                }
                            }
                            else
                            {
                                String Month = "";
                                // The month digits come from PadLeft, not from the format call:
                                // registration month 3 gives "4" and then "04", while month 10
                                // gives "11" unchanged; the result is appended to the year digits.
                                Month = String.Format(Convert.ToString(DateAndTime.Month(dFechaRegistro) + 1), "00").PadLeft(2, '0');
                                sContenidoCampo = string.Format(Convert.ToString(DateAndTime.Year(dFechaRegistro)), "0000") + Month;

                                dtoBitacoraEnvio.sMesInfo = sContenidoCampo;

                                isMesCerrado = dao.GET_ESTATUS_MES_ENVIO(dtoBitacoraEnvio);

                                if (isMesCerrado == false)
                                {
                                    dtoSalasNino.sCURPNino = ((SalaNinoDto)listCargaDatosGrid[i]).sCURPNino;
                                    dtoSalasNino.sMesIngreso = sContenidoCampo;
                                    dtoSalasNino.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                                    dtoSalasNino.sCveDelegacion = Constants.gsCveDelegacion;
                                    dtoSalasNino.sCveNumeroSala = listCargaDatosGrid[i].sCveSalaPropuesta;
                                    dtoSalasNino.dFechaRegistro = DateTime.Now;
                                    dtoSalasNino.sCveTurno = ((SalaNinoDto)listCargaDatosGrid[i]).sCveTurno;
                                    InsertUpdateCambioSala(dtoSalasNino);
                                }
                                else
                                {
                                    AddValidationError("No puede agregar cambios de sala para un mes cerrado.");
                                    return false;
                                }
                            }
                        }
                    }
                    // Success is reported through the same validation-message channel as errors.
                    AddValidationError("El proceso se efectuó satisfactoriamente!");
                }
                catch (Exception ex)
                {
                    // Exceptions are turned into a validation message and do not propagate, and
                    // bResult is set to false.
                    AddValidationError("Error al ejecutar el cambio de sala." + ex.ToString());
                    // Exceptions, including those from the DAO lookups, end the loop here; this
                    // method does not undo children written before the failure.
                    bResult = false;
                }
            }
            else
            {
                // Builds the last day of the month named by sMesActual, reading the first four
                // characters as the year and the rest as the month; "200612" gives day 31 of month
                // 12. Text that does not parse as numbers throws here, outside any try block.
                DateTime dtMesActual = new DateTime(Int32.Parse(sMesActual.Substring(0, 4)), Int32.Parse(sMesActual.Substring(4)), DateTime.DaysInMonth(Int32.Parse(sMesActual.Substring(0, 4)), Int32.Parse(sMesActual.Substring(4))));
                // Holds copies of the children that pass validaFechasCambioSala in the
                // listed-months path.
                List<SalaNinoExtendedDto> listSalasExtendedDto = new List<SalaNinoExtendedDto>();


                // All three conditions must hold: sMesActual is one of the listed months, its last
                // day falls before the literal cutoff, and dFechaRegistro is on or before that
                // last day.
                if ((sMesActual == "200702" || sMesActual == "200701" || sMesActual == "200612") && (dtMesActual < new DateTime(2007, 3, 1)) && dFechaRegistro <= dtMesActual)
                {
                    for (int i = 0; i < listCargaDatosGrid.Count; i++)
                    {
                        dtoFecInscAnterior.sCURPNino = ((SalaNinoDto)listCargaDatosGrid[i]).sCURPNino;
                        dtoFecInscAnterior.dFechaInscripcionNueva = listCargaDatosGrid[i].dFechaInscripcion;

                        // Looks up the child's earlier inscription date in the history, using the
                        // CURP and the new inscription date.
                        resultFecInscAnterior = FechaInscripcionanteior(dtoFecInscAnterior);
                        // A null value here becomes DateTime.MinValue through Convert.ToDateTime
                        // below, which never equals the expected date, so such a child is left
                        // out.
                        dtFecInscAnterior = resultFecInscAnterior.dFechaInscripcionAnterior;

                        dtoSalasNino.sCURPNino = ((SalaNinoDto)listCargaDatosGrid[i]).sCURPNino;
                        // The room count and the last inscribed month are the other two inputs of
                        // validaFechasCambioSala.
                        cuantasSalasNino = CuantasSalas(dtoSalasNino);
                        ultimoMesInscrito = UltimoMesInscrito(dtoSalasNino);

                        // Each case passes the first day of the month after sMesActual as the
                        // expected earlier inscription date, and that same following month as
                        // text. For example, "200701" passes day 1 of month 2 of 2007 and
                        // "200702".
                        switch (sMesActual)
                        {
                            case "200702":
                                if (validaFechasCambioSala(Convert.ToDateTime(dtFecInscAnterior), Convert.ToInt32(cuantasSalasNino), ultimoMesInscrito, new DateTime(Convert.ToInt32(2007), Convert.ToInt32(3), Convert.ToInt32(1)), "200703"))
                                {
                                    // Copies CURP, proposed room key and name, birth date, shift
                                    // description and shift key; the writing loop below reads only
                                    // the CURP, room key, birth date and shift key.
                                    SalaNinoExtendedDto dto = new SalaNinoExtendedDto();
                                    dto.sCURPNino = ((SalaNinoDto)listCargaDatosGrid[i]).sCURPNino;
                                    dto.sCveSalaPropuesta = listCargaDatosGrid[i].sCveSalaPropuesta;
                                    dto.sNombreMenor = listCargaDatosGrid[i].sNombreMenor;
                                    dto.dFechaNacimiento = listCargaDatosGrid[i].dFechaNacimiento;
                                    dto.sSalaPropuesta = listCargaDatosGrid[i].sSalaPropuesta;
                                    dto.sSalaPropuesta2 = listCargaDatosGrid[i].sSalaPropuesta2;
                                    dto.sDescripcionTurno = listCargaDatosGrid[i].sDescripcionTurno;
                                    dto.sCveTurno = ((SalaNinoDto)listCargaDatosGrid[i]).sCveTurno;
                                    listSalasExtendedDto.Add(dto);
                                }
                                break;

                            case "200701":
                                if (validaFechasCambioSala(Convert.ToDateTime(dtFecInscAnterior), Convert.ToInt32(cuantasSalasNino), ultimoMesInscrito, new DateTime(Convert.ToInt32(2007), Convert.ToInt32(2), Convert.ToInt32(1)), "200702"))
                                {
                                    SalaNinoExtendedDto dto = new SalaNinoExtendedDto();
                                    dto.sCURPNino = ((SalaNinoDto)listCargaDatosGrid[i]).sCURPNino;
                                    dto.sCveSalaPropuesta = listCargaDatosGrid[i].sCveSalaPropuesta;
                                    dto.sNombreMenor = listCargaDatosGrid[i].sNombreMenor;
                                    dto.dFechaNacimiento = listCargaDatosGrid[i].dFechaNacimiento;
                                    dto.sSalaPropuesta = listCargaDatosGrid[i].sSalaPropuesta;
                                    dto.sSalaPropuesta2 = listCargaDatosGrid[i].sSalaPropuesta2;
                                    dto.sDescripcionTurno = listCargaDatosGrid[i].sDescripcionTurno;
                                    dto.sCveTurno = ((SalaNinoDto)listCargaDatosGrid[i]).sCveTurno;
                                    listSalasExtendedDto.Add(dto);
                                }
                                break;

                            case "200612":
                                if (validaFechasCambioSala(Convert.ToDateTime(dtFecInscAnterior), Convert.ToInt32(cuantasSalasNino), ultimoMesInscrito, new DateTime(Convert.ToInt32(2007), Convert.ToInt32(1), Convert.ToInt32(1)), "200701"))
                                {
                                    SalaNinoExtendedDto dto = new SalaNinoExtendedDto();
                                    dto.sCURPNino = ((SalaNinoDto)listCargaDatosGrid[i]).sCURPNino;
                                    dto.sCveSalaPropuesta = listCargaDatosGrid[i].sCveSalaPropuesta;
                                    dto.sNombreMenor = listCargaDatosGrid[i].sNombreMenor;
                                    dto.dFechaNacimiento = listCargaDatosGrid[i].dFechaNacimiento;
                                    dto.sSalaPropuesta = listCargaDatosGrid[i].sSalaPropuesta;
                                    dto.sSalaPropuesta2 = listCargaDatosGrid[i].sSalaPropuesta2;
                                    dto.sDescripcionTurno = listCargaDatosGrid[i].sDescripcionTurno;
                                    dto.sCveTurno = ((SalaNinoDto)listCargaDatosGrid[i]).sCveTurno;
                                    listSalasExtendedDto.Add(dto);
                                }
                                break;
                        }
                    }//Fin del for

                    //Si ningún elemento de la lista cumple las validaciones sale 
                    if (listSalasExtendedDto.Count == 0)
                    {
                        // Reached when no child passed validation, including when the input list
                        // is empty; bResult stays true.
                        AddValidationError("No puede agregar cambios de sala para un mes cerrado");
                    }
                    else
                    {
                        // Writes each selected child without checking month status and without a
                        // try block, so an exception here propagates out of PerformOperation.
                        for (int j = 0; j < listSalasExtendedDto.Count; j++)
                        {
                            dFechaNacimiento = listSalasExtendedDto[j].dFechaNacimiento;

                            // This reads sCveSalaPropuesta from the copied dto.
                            returnDtoNumeroSala.sCveNumeroSala = listSalasExtendedDto[j].sCveSalaPropuesta;
                            returnDtoNumeroSala = oDaoNum.GET_EDAD_MINIMA_BY_CVE_NUM_SALA(returnDtoNumeroSala);
                            edadmin = returnDtoNumeroSala.iEdadMinima;

                            if (edadmin == 43)
                            {
                                edadmin = 1.5;
                            }

                            long dif = DateAndTime.DateDiff(DateInterval.Month, Convert.ToDateTime(dFechaNacimiento), DateTime.Now, FirstDayOfWeek.System
                                        , FirstWeekOfYear.System);

                            // Applies the same age rule as the first path to the selected
                            // children.
                            if (dif >= (edadmin - 1))
                            {
                                if (DateAndTime.Month(dFechaRegistro) + 1 == 13)
                                {
                                    // Uses the same December rollover as above.
                                    sContenidoCampo = string.Format(Convert.ToString(DateAndTime.Year(dFechaRegistro) + 1), "0000") + "01";

                                    dtoSalasNino.sCURPNino = ((SalaNinoDto)listSalasExtendedDto[j]).sCURPNino;
                                    dtoSalasNino.sMesIngreso = sContenidoCampo;
                                    dtoSalasNino.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                                    dtoSalasNino.sCveDelegacion = Constants.gsCveDelegacion;
                                    
                                    dtoSalasNino.sCveNumeroSala = listSalasExtendedDto[j].sCveSalaPropuesta;
                                    dtoSalasNino.dFechaRegistro = DateTime.Now;
                                    dtoSalasNino.sCveTurno = ((SalaNinoDto)listSalasExtendedDto[j]).sCveTurno;
                                    InsertUpdateCambioSala(dtoSalasNino);
                                }
                                else
                                {
                                    String Month = "";
                                    Month = String.Format(Convert.ToString(DateAndTime.Month(dFechaRegistro) + 1), "00").PadLeft(2, '0');
                                    sContenidoCampo = string.Format(Convert.ToString(DateAndTime.Year(dFechaRegistro)), "0000") + Month;

                                    dtoSalasNino.sCURPNino = ((SalaNinoDto)listSalasExtendedDto[j]).sCURPNino;
                                    dtoSalasNino.sMesIngreso = sContenidoCampo;
                                    dtoSalasNino.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                                    dtoSalasNino.sCveDelegacion = Constants.gsCveDelegacion;
                                    
                                    dtoSalasNino.sCveNumeroSala = listSalasExtendedDto[j].sCveSalaPropuesta;
                                    dtoSalasNino.dFechaRegistro = DateTime.Now;
                                    dtoSalasNino.sCveTurno = ((SalaNinoDto)listSalasExtendedDto[j]).sCveTurno;
                                    InsertUpdateCambioSala(dtoSalasNino);
                                }
                            }
                        }
                        // Reported once after all selected children, whether or not any of them
                        // passed the age rule.
                        AddValidationError("Se han efectuado los cambios solicitados. Recuerde que en mes cerrado usted ya no podrá hacer otra modificación");
                    }
                }
                else
                {
                    //la fecha del registro debe ser mayor a la del mes actual para que realice el trabajo.
                    if (dFechaRegistro <= dtMesActual)
                    {
                        // Adds the closed-month notice but still returns true, because bResult is
                        // untouched on this branch.
                        AddValidationError("No puede agregar cambios de sala para un mes cerrado.");
                    }
                    else
                    {
                        try
                        {
                            // Uses the same per-child steps as the empty-month path: age check,
                            // month rollover, closed-month check, then insert or update.
                            for (int i = 0; i < listCargaDatosGrid.Count; i++)
                            {

                                //Obtiene la fecha de nacimiento del niño
                                dFechaNacimiento = listCargaDatosGrid[i].dFechaNacimiento;

                                //Obtiene la edad mínima de la nueva sala
                                returnDtoNumeroSala.sCveNumeroSala = listCargaDatosGrid[i].sCveSalaPropuesta;
                                returnDtoNumeroSala = oDaoNum.GET_EDAD_MINIMA_BY_CVE_NUM_SALA(returnDtoNumeroSala);
                                edadmin = returnDtoNumeroSala.iEdadMinima;

                                if (edadmin == 43)
                                {
                                    edadmin = 1.5;
                                }

                                //Se calcula la diferencia en meses entre la fecha de naciemiento de niño y el dia de hoy
                                long dif = DateAndTime.DateDiff(DateInterval.Month, Convert.ToDateTime(dFechaNacimiento), DateTime.Now, FirstDayOfWeek.System
                                            , FirstWeekOfYear.System);

                                if (dif >= (edadmin - 1))
                                {
                                    if (DateAndTime.Month(dFechaRegistro) + 1 == 13)
                                    {
                                        sContenidoCampo = string.Format(Convert.ToString(DateAndTime.Year(dFechaRegistro) + 1), "0000") + "01";

                                        dtoBitacoraEnvio.sMesInfo = sContenidoCampo;
                                        isMesCerrado = dao.GET_ESTATUS_MES_ENVIO(dtoBitacoraEnvio);

                                        if (isMesCerrado == false)
                                        {
                                            dtoSalasNino.sCURPNino = ((SalaNinoDto)listCargaDatosGrid[i]).sCURPNino;
                                            dtoSalasNino.sMesIngreso = sContenidoCampo;

                                            dtoSalasNino.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                                            dtoSalasNino.sCveDelegacion = Constants.gsCveDelegacion;
                                            
                                            dtoSalasNino.sCveNumeroSala = listCargaDatosGrid[i].sCveSalaPropuesta;
                                            dtoSalasNino.dFechaRegistro = DateTime.Now;
                                            dtoSalasNino.sCveTurno = ((SalaNinoDto)listCargaDatosGrid[i]).sCveTurno;
                                            InsertUpdateCambioSala(dtoSalasNino);
                                        }
                                        else
                                        {
                                            AddValidationError("No puede agregar cambios de sala para un mes cerrado.");
                                            return false;
                                        }

                                    }
                                    else
                                    {
                                        string Month = "";
                                        Month = String.Format(Convert.ToString(DateAndTime.Month(dFechaRegistro) + 1), "00").PadLeft(2, '0');
                                        sContenidoCampo = string.Format(Convert.ToString(DateAndTime.Year(dFechaRegistro)), "0000") + Month;

                                        dtoBitacoraEnvio.sMesInfo = sContenidoCampo;
                                        isMesCerrado = dao.GET_ESTATUS_MES_ENVIO(dtoBitacoraEnvio);

                                        if (isMesCerrado == false)
                                        {
                                            dtoSalasNino.sCURPNino = ((SalaNinoDto)listCargaDatosGrid[i]).sCURPNino;
                                            dtoSalasNino.sMesIngreso = sContenidoCampo;
                                            dtoSalasNino.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                                            dtoSalasNino.sCveDelegacion = Constants.gsCveDelegacion;
                                            
                                            dtoSalasNino.sCveNumeroSala = listCargaDatosGrid[i].sCveSalaPropuesta;
                                            dtoSalasNino.dFechaRegistro = DateTime.Now;
                                            dtoSalasNino.sCveTurno = ((SalaNinoDto)listCargaDatosGrid[i]).sCveTurno;
                                            InsertUpdateCambioSala(dtoSalasNino);
                                        }
                                        else
                                        {
                                            AddValidationError("No puede agregar cambios de sala para un mes cerrado.");
                                            return false;
                                        }
                                    }
                                }
                            }
                            AddValidationError("El proceso se efectuó satisfactoriamente!");
                        }
                        catch (Exception ex)
                        {
                            AddValidationError("Error al ejecutar el cambio de sala." + ex.ToString());
                            bResult = false;
                        }
                    }
                }
            }
            // True unless a catch block ran; the closed-month returns leave the method before this
            // line.
            return bResult;
        }

        /// <summary>
        /// Looks for an existing room-change row via GET_REALIZO_CAMBIO_SALA_NINO, inserts when the
        /// lookup returns null, and updates otherwise. Insert or update failures are caught and
        /// turned into validation messages, so the calling loop keeps going and may still add the
        /// success message.
        /// </summary>
        private void InsertUpdateCambioSala(SalaNinoDto dto)
        {
            SalaNinoDto dtoResult = new SalaNinoDto();
            SalaNinoDao dao = new SalaNinoDao(sqlConnection, sqlTransaction);
            //Se busca que exista un registro
            dtoResult = dao.GET_REALIZO_CAMBIO_SALA_NINO(dto);
            if (dtoResult == null)
            {
                //Si no existe se inserta
                try 
                {
                    dao.INSERT_SALANINO(dto);
                }
                catch (Exception ex)
                {
                    AddValidationError("Ocurrio un error al insertat en SalasNino. " + ex.ToString());
                }
            }
            else
            {
                //Si existe se actualiza
                try 
                {
                    dao.UPDATE_SALANINO(dto);
                }
                catch (Exception ex)
                {
                    AddValidationError("Ocurrio un error al actualizar en SalasNino. " + ex.ToString());
                }
            }
        }

        //Busca la clave de un turno
        private string CveTurno(TurnoDto dtoTurno)
        {
            string strResulta = "";
            TurnoDao tDao = new TurnoDao(sqlConnection, sqlTransaction);
            // Stores the lookup result in the resultTurnoDto field as well as returning its
            // sCveTurno.
            resultTurnoDto = tDao.GET_CVE_TURNO_BY_DESC(dtoTurno);
            strResulta =  resultTurnoDto.sCveTurno;
            return strResulta;
        }

        private NinoDto GetAllNino(NinoDto dto)
        {
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            // Also keeps the result in the returnDtoNino field.
            returnDtoNino = ninoDao.GET_NINO_BY_CURP(dto);
            return returnDtoNino;
        }

        private HistorialFechaInscripcionDto FechaInscripcionanteior(HistorialFechaInscripcionDto dto)
        {
            HistorialFechaInscripcionDao oDao = new HistorialFechaInscripcionDao(sqlConnection, sqlTransaction);
            // Assigns the field resultFecInscAnterior, which the caller assigns again with the
            // same returned object.
            resultFecInscAnterior = oDao.GET_FECHA_INSC_ANTERIOR(dto);
            return resultFecInscAnterior;
        }
        private long CuantasSalas(SalaNinoDto dto)
        {
            long result;
            SalaNinoDao oDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            result = oDao.COUNT_SALAS_INSCRITO(dto);
            return result;
        }
        private string UltimoMesInscrito(SalaNinoDto dto)
        {
            string result = "";
            SalaNinoDao oDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            result = oDao.GET_ULTIMO_MES_INSCRITO(dto);
            return result;
        }

        /// <summary>
        /// Returns true only when fechaInscripcion equals fechaErrorInscripcion exactly, time
        /// included, and the child is not in the single-room case whose last month equals
        /// mesLimiteSalaInscrito. For "200701" the expected date is day 1 of month 2 of 2007 and
        /// the limit is "200702": a matching date with 2 rooms gives true, with 1 room last
        /// inscribed in "200702" gives false, and any other date gives false.
        /// </summary>
        private Boolean validaFechasCambioSala(DateTime fechaInscripcion, int cuantasSalas, string ultimoMesInscrito,
                                                DateTime fechaErrorInscripcion, string mesLimiteSalaInscrito)
        {
            if (fechaInscripcion == fechaErrorInscripcion)
            {
                if (cuantasSalas == 1 && ultimoMesInscrito == mesLimiteSalaInscrito)
                {
                    return false;
                }
                else
                {
                    return true;
                }
            }
            else
            {
                return false;
            }
        }
    }
}
