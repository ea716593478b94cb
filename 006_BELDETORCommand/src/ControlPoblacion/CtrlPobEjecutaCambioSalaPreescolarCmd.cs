/*
 * Applies a batch of proposed room changes for children, writing one SalaNino row per accepted
 * child through insert-or-update. PerformOperation first reads the last send month from the send
 * log. When none is recorded, or when the registration date falls after that month's end, each
 * child old enough for the proposed room is written for the month after dFechaRegistro, unless
 * that month is closed. For three listed send months, with a registration date inside that month,
 * children are first filtered by validaFechasCambioSala and then written without a closed-month
 * check. Every outcome, success included, is reported through AddValidationError.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using Constants = BELDETOR.Framework.Util.Constants;
using Microsoft.VisualBasic;

using BELDETOR.Dao.WebServices;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.ControlPoblacion
{
    /// <summary>
    /// One run handles a whole batch, and every DAO built here receives the base class's
    /// sqlConnection and sqlTransaction, so all reads and writes of a run share that transaction.
    /// </summary>
    public class CtrlPobEjecutaCambioSalaPreescolarCmd : AbstractCmd
    {
        /// <summary>
        /// Registration date. The change is recorded for the month after it: 2006-11-15 gives
        /// "200612", and any December date rolls into January of the next year.
        /// </summary>
        DateTime dFechaRegistro;
        /// <summary>
        /// Rows from the caller, visited in order. Each supplies the CURP, the proposed room key,
        /// the shift key and the birth date.
        /// </summary>
        List<SalaNinoExtendedDto> listCargaDatosGrid;

        /// <summary>
        /// These DTOs are fields, not locals, so they are reused across loop iterations and helper
        /// calls. dtoSalasNino in particular keeps the earlier child's values until each field is
        /// reassigned.
        /// </summary>
        NinoDto returnDtoNino = new NinoDto();
        NumeroSalaDto returnDtoNumeroSala = new NumeroSalaDto();
        /// <summary>
        /// Only sMesInfo is set on this DTO, before each closed-month lookup.
        /// </summary>
        BitacoraEnviosDto dtoBitacoraEnvio = new BitacoraEnviosDto();
        BitacoraEnviosDto resultdtoBitacoraEnvio = new BitacoraEnviosDto();
        SalaNinoDto dtoSalasNino = new SalaNinoDto();
        TurnoDto resultTurnoDto = new TurnoDto();
        /// <summary>
        /// Filled for each child with its CURP and new inscription date before the previous
        /// inscription date is requested.
        /// </summary>
        HistorialFechaInscripcionDto dtoFecInscAnterior = new HistorialFechaInscripcionDto();
        HistorialFechaInscripcionDto resultFecInscAnterior = new HistorialFechaInscripcionDto();

        public CtrlPobEjecutaCambioSalaPreescolarCmd(DateTime dFechaRegistro, List<SalaNinoExtendedDto> listSalasExtendedDto)
        {
            this.dFechaRegistro = dFechaRegistro;
            listCargaDatosGrid = listSalasExtendedDto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobEjecutaCambioSalaPreescolarCmd";
        }

        protected override string GetArgumentString()
        {
            // List<T>.ToString() yields the type name, so the argument string shows the date and
            // the list's type, not its rows.
            return dFechaRegistro.ToString() + " " + listCargaDatosGrid.ToString();
        }

        protected override bool IsTransactional()
        {
            // Declared transactional. Every DAO below is built with sqlTransaction, so the inserts
            // and updates for all children of one run belong to one transaction.
            return true;
        }

        protected override bool IsValidInput()
        {
            // No input is checked. With an empty list, the first and last paths still report
            // success, and the three-month path reports the closed-month message.
            return true;
        }

        protected override bool PerformOperation()
        {
            // Stays true unless an exception is caught in one of the two try blocks. The
            // closed-month early returns give false directly, and the rejection messages of the
            // middle paths leave it true.
            bool bRes = true;
            BitacoraEnviosDao BitacoraEnvioDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
            NinoDao NinoDaoc = new NinoDao(sqlConnection, sqlTransaction);
            NumeroSalaDao NumberSalaDao = new NumeroSalaDao(sqlConnection, sqlTransaction);            
            String dtMesMinimoCap = "";
            DateTime? fNacimientoNino;            
            String sMesInsc="";
            double dEdadMinima;
            bool estatusMesYaCerradoAct = false;
            // Starts as DateTime's default value. In the three-month path it is replaced for each
            // child by the previous inscription date.
            DateTime? dFechaDefault = new DateTime? (new DateTime());
            long iCountSalas = 0;
            String sUltimoMesInscrito = "";

            // Returns the last send month as "YYYYMM", or an empty string when none is recorded.
            // An empty value selects the first path; any other value is parsed below.
            dtMesMinimoCap = BitacoraEnvioDao.GET_ULTIMO_MES_ENVIO(1, 3, 4, 5);
            if (dtMesMinimoCap == "")
            {                
                try
                {
                    // Each child is handled on its own, but sMesInsc depends only on
                    // dFechaRegistro, so every child in the loop targets the same month.
                    for (int x = 0; x < listCargaDatosGrid.Count; x++)
                    {
                        fNacimientoNino = listCargaDatosGrid[x].dFechaNacimiento;
                        returnDtoNumeroSala.sCveNumeroSala = listCargaDatosGrid[x].sCveSalaPropuesta;
                        // The returned DTO's iEdadMinima is the proposed room's minimum, which is
                        // compared below against the child's age in whole months.
                        returnDtoNumeroSala = NumberSalaDao.GET_EDAD_MINIMA_BY_CVE_NUM_SALA(returnDtoNumeroSala);
                        dEdadMinima = returnDtoNumeroSala.iEdadMinima;
                        // A stored minimum of 43 is replaced by 1.5 before the comparison.
                        if (dEdadMinima == 43.0)
                        {
                            dEdadMinima = 1.5;
                        }
                        // DateDiff by month counts calendar-month boundaries between birth and now
                        // and ignores the day. A child born 2006-01-31 gives 2 on 2006-03-01.
                        long edadAux = DateAndTime.DateDiff(DateInterval.Month, Convert.ToDateTime(fNacimientoNino), DateTime.Now, FirstDayOfWeek.System, FirstWeekOfYear.System);
                        // A child qualifies at one below the room minimum: a minimum of 12 needs
                        // edadAux of 11 or more, and 1.5 needs 1 or more. Children that fail are
                        // skipped with no message.
                        if (edadAux >= (dEdadMinima - 1))
                        {
                            // A December registration makes the next month January of the
                            // following year.
                            if (DateAndTime.Month(dFechaRegistro) + 1 == 13)
                            {
                                // The year string serves as the format and has no placeholders, so
                                // String.Format returns it unchanged. A registration in December
                                // 2006 gives "2007" and sMesInsc "200701".
                                sMesInsc = String.Format((Convert.ToString(DateAndTime.Year(dFechaRegistro) + 1)), "0000") + "01";
                                dtoBitacoraEnvio.sMesInfo = sMesInsc;
                                // Asks whether the target month is already closed. A true answer
                                // stops the whole batch.
                                estatusMesYaCerradoAct = BitacoraEnvioDao.GET_ESTATUS_MES_ENVIO(dtoBitacoraEnvio);
                                //estatus del mes a capturar
                                if (estatusMesYaCerradoAct == false)
                                {
                                    // guarda los datos del cambio de sala
                                    dtoSalasNino.sCURPNino = listCargaDatosGrid[x].sCURPNino;
                                    dtoSalasNino.sMesIngreso = sMesInsc;
                                    dtoSalasNino.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                                    dtoSalasNino.sCveDelegacion = Constants.gsCveDelegacion;
                                    dtoSalasNino.sCveNumeroSala = listCargaDatosGrid[x].sCveSalaPropuesta;
                                    dtoSalasNino.dFechaRegistro = System.DateTime.Now;
                                    dtoSalasNino.sCveTurno = listCargaDatosGrid[x].sCveTurno;
                                    // Inserts a SalaNino row or updates the existing one. Insert
                                    // or update errors there become messages and do not reach the
                                    // catch below.
                                    InsertUpdateCambioSala(dtoSalasNino);
                                }
                                else
                                {
                                    // Returns at once. Children handled before this one have
                                    // already been written through the same transaction.
                                    AddValidationError("No puede agregar cambios de sala para un mes cerrado.");
                                    return false;
                                }
                            }
                            else
                            {
                                String mes = "";
                                // String.Format leaves the month number as it is, and PadLeft adds
                                // the zero: a March registration gives "4" and then "04".
                                mes = String.Format((Convert.ToString(DateAndTime.Month(dFechaRegistro) + 1)), "00").PadLeft(2, '0');
                                // For a registration in March 2007 this yields "200704".
                                sMesInsc = String.Format((Convert.ToString(DateAndTime.Year(dFechaRegistro))), "0000") + mes;
                                dtoBitacoraEnvio.sMesInfo = sMesInsc;
                                estatusMesYaCerradoAct = BitacoraEnvioDao.GET_ESTATUS_MES_ENVIO(dtoBitacoraEnvio);
                                if (estatusMesYaCerradoAct == false)
                                {
                                    dtoSalasNino.sCURPNino = listCargaDatosGrid[x].sCURPNino;
                                    dtoSalasNino.sMesIngreso = sMesInsc;
                                    dtoSalasNino.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                                    dtoSalasNino.sCveDelegacion = Constants.gsCveDelegacion;
                                    dtoSalasNino.sCveNumeroSala = listCargaDatosGrid[x].sCveSalaPropuesta;
                                    dtoSalasNino.dFechaRegistro = System.DateTime.Now;
                                    dtoSalasNino.sCveTurno = listCargaDatosGrid[x].sCveTurno;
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
                    // Success and failure are both reported through AddValidationError. An
                    // exception caught below becomes a message, and the method returns false.
                    AddValidationError("El proceso se efectuó satisfactoriamente!");
                }
                catch (Exception ex)
                {
                    // ex.ToString() puts the exception type, message and stack trace into the text
                    // shown to the user.
                    AddValidationError("Error al ejecutar el cambio de sala." + ex.ToString());
                    bRes = false;
                }
            }
            else
            {
                // Turns "YYYYMM" into the last day of that month: "200702" gives 2007-02-28, and
                // "200612" gives 2006-12-31. A value not in that shape throws here, outside any
                // try.
                DateTime dFechaLimiteAux = new DateTime (Int32.Parse(dtMesMinimoCap.Substring(0, 4)), Int32.Parse(dtMesMinimoCap.Substring(4)), DateTime.DaysInMonth(Int32.Parse(dtMesMinimoCap.Substring(0, 4)), Int32.Parse(dtMesMinimoCap.Substring(4))));

                // Collects copies of the children that pass validaFechasCambioSala. They are
                // written in a second pass.
                List<SalaNinoExtendedDto> lisCambios = new List<SalaNinoExtendedDto>();
                // Only the three listed months enter this path, and each of their month ends falls
                // before 2007-03-01. The registration date must also be on or before that month
                // end.
                if ((dtMesMinimoCap =="200702" || dtMesMinimoCap=="200701" || dtMesMinimoCap== "200612") && (dFechaLimiteAux < new DateTime(2007, 3, 1)) && dFechaRegistro <= dFechaLimiteAux)
                {
                    for (int i = 0; i < listCargaDatosGrid.Count; i++)
                    {
                        dtoFecInscAnterior.sCURPNino = listCargaDatosGrid[i].sCURPNino;
                        dtoFecInscAnterior.dFechaInscripcionNueva = listCargaDatosGrid[i].dFechaInscripcion;
                        resultFecInscAnterior = FechaInscripcionanteior(dtoFecInscAnterior);
                        dFechaDefault = resultFecInscAnterior.dFechaInscripcionAnterior;

                        dtoSalasNino.sCURPNino = listCargaDatosGrid[i].sCURPNino;
                        // Only the CURP is set on dtoSalasNino before the child's rooms are
                        // counted and its last inscribed month is read.
                        iCountSalas = CuantasSalas(dtoSalasNino);
                        sUltimoMesInscrito = UltimoMesInscrito(dtoSalasNino);
                        // Each case compares the previous inscription date with the first day of
                        // the month after the last send month, and the last inscribed month with
                        // that month's code.
                        switch (dtMesMinimoCap)
                        {
                            case "200702":
                                // A previous inscription of 2007-03-01 with two rooms passes. With
                                // one room whose last month is "200703", the child is rejected,
                                // and any other inscription date is rejected too. A dFechaDefault
                                // with no value converts to DateTime.MinValue, so it is rejected.
                                if (validaFechasCambioSala(Convert.ToDateTime(dFechaDefault), Convert.ToInt32(iCountSalas), sUltimoMesInscrito, new DateTime(2007, 3, 1), "200703"))
                                {
                                    // A fresh DTO for each accepted child, so later iterations
                                    // cannot alter entries already in lisCambios.
                                    SalaNinoExtendedDto dtoAux = new SalaNinoExtendedDto();
                                    dtoAux.sCURPNino = listCargaDatosGrid[i].sCURPNino;
                                    dtoAux.sCveSalaPropuesta = listCargaDatosGrid[i].sCveSalaPropuesta;
                                    dtoAux.sCveTurno = listCargaDatosGrid[i].sCveTurno;
                                    dtoAux.sNombreMenor = listCargaDatosGrid[i].sNombreMenor;
                                    dtoAux.dFechaNacimiento = listCargaDatosGrid[i].dFechaNacimiento;
                                    dtoAux.sSalaPropuesta = listCargaDatosGrid[i].sSalaPropuesta;
                                    dtoAux.sSalaPropuesta2 = listCargaDatosGrid[i].sSalaPropuesta2;
                                    dtoAux.sDescripcionTurno = listCargaDatosGrid[i].sDescripcionTurno;
                                    lisCambios.Add(dtoAux);
                                }
                                break;    
                            case "200701":
                                if (validaFechasCambioSala(Convert.ToDateTime(dFechaDefault), Convert.ToInt32(iCountSalas), sUltimoMesInscrito, new DateTime(2007, 2, 1), "200702"))
                                {
                                    SalaNinoExtendedDto dtoAux = new SalaNinoExtendedDto();
                                    dtoAux.sCURPNino = listCargaDatosGrid[i].sCURPNino;
                                    dtoAux.sCveSalaPropuesta = listCargaDatosGrid[i].sCveSalaPropuesta;
                                    dtoAux.sNombreMenor = listCargaDatosGrid[i].sNombreMenor;
                                    dtoAux.dFechaNacimiento = listCargaDatosGrid[i].dFechaNacimiento;
                                    dtoAux.sSalaPropuesta = listCargaDatosGrid[i].sSalaPropuesta;
                                    dtoAux.sSalaPropuesta2 = listCargaDatosGrid[i].sSalaPropuesta2;
                                    dtoAux.sDescripcionTurno = listCargaDatosGrid[i].sDescripcionTurno;
                                    dtoAux.sCveTurno = listCargaDatosGrid[i].sCveTurno;
                                    lisCambios.Add(dtoAux);
                                }
                                break;
                            case "200612":
                                if (validaFechasCambioSala(Convert.ToDateTime(dFechaDefault), Convert.ToInt32(iCountSalas), sUltimoMesInscrito, new DateTime(2007, 1, 1), "200701"))
                                {
                                    SalaNinoExtendedDto dtoAux = new SalaNinoExtendedDto();
                                    dtoAux.sCURPNino = listCargaDatosGrid[i].sCURPNino;
                                    dtoAux.sCveSalaPropuesta = listCargaDatosGrid[i].sCveSalaPropuesta;
                                    dtoAux.sNombreMenor = listCargaDatosGrid[i].sNombreMenor;
                                    dtoAux.dFechaNacimiento = listCargaDatosGrid[i].dFechaNacimiento;
                                    dtoAux.sSalaPropuesta = listCargaDatosGrid[i].sSalaPropuesta;
                                    dtoAux.sSalaPropuesta2 = listCargaDatosGrid[i].sSalaPropuesta2;
                                    dtoAux.sDescripcionTurno = listCargaDatosGrid[i].sDescripcionTurno;
                                    dtoAux.sCveTurno = listCargaDatosGrid[i].sCveTurno;
                                    lisCambios.Add(dtoAux);
                                }
                                break;
                        }
                    }
                    // When no child passed, the closed-month message is reported and bRes stays
                    // true.
                    if (lisCambios.Count == 0)
                    {
                        AddValidationError("No puede agregar cambios de sala para un mes cerrado");
                    }
                    else
                    {
                        // The second pass uses the same age rule and month calculation as the
                        // first path, but it has no closed-month lookup and no try/catch, so an
                        // exception here leaves the method.
                        foreach (SalaNinoExtendedDto dtoCambios in lisCambios)
                        {                            
                            fNacimientoNino = dtoCambios.dFechaNacimiento;                            
                            returnDtoNumeroSala.sCveNumeroSala = dtoCambios.sCveSalaPropuesta;
                            returnDtoNumeroSala = NumberSalaDao.GET_EDAD_MINIMA_BY_CVE_NUM_SALA(returnDtoNumeroSala);
                            dEdadMinima = returnDtoNumeroSala.iEdadMinima;
                            if (dEdadMinima == 43.0)
                            {
                                dEdadMinima = 1.5;
                            }
                            long edadAux = DateAndTime.DateDiff(DateInterval.Month, Convert.ToDateTime(fNacimientoNino), DateTime.Now, FirstDayOfWeek.System, FirstWeekOfYear.System);
                            if (edadAux >= (dEdadMinima - 1))
                            {
                                if (DateAndTime.Month(dFechaRegistro) + 1 == 13)
                                {
                                    sMesInsc = String.Format((Convert.ToString(DateAndTime.Year(dFechaRegistro) + 1)), "0000") + "01";
                                    dtoSalasNino.sCURPNino = dtoCambios.sCURPNino;
                                    dtoSalasNino.sMesIngreso = sMesInsc;
                                    dtoSalasNino.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                                    dtoSalasNino.sCveDelegacion = Constants.gsCveDelegacion;
                                    dtoSalasNino.sCveNumeroSala = dtoCambios.sCveSalaPropuesta;
                                    dtoSalasNino.dFechaRegistro = System.DateTime.Now;
                                    dtoSalasNino.sCveTurno = dtoCambios.sCveTurno;
                                    InsertUpdateCambioSala(dtoSalasNino);
                                }
                                else
                                {
                                    String mes = "";
                                    mes = String.Format((Convert.ToString(DateAndTime.Month(dFechaRegistro) + 1)), "00").PadLeft(2, '0');
                                    sMesInsc = String.Format((Convert.ToString(DateAndTime.Year(dFechaRegistro))), "0000") + mes;
                                    dtoSalasNino.sCURPNino = dtoCambios.sCURPNino;
                                    dtoSalasNino.sMesIngreso = sMesInsc;
                                    dtoSalasNino.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                                    dtoSalasNino.sCveDelegacion = Constants.gsCveDelegacion;
                                    dtoSalasNino.sCveNumeroSala = dtoCambios.sCveSalaPropuesta;
                                    dtoSalasNino.dFechaRegistro = System.DateTime.Now;
                                    dtoSalasNino.sCveTurno = dtoCambios.sCveTurno;
                                    InsertUpdateCambioSala(dtoSalasNino);
                                }
                            }
                        }
                        // Reported once after all accepted children. Children skipped by the age
                        // rule are not mentioned.
                        AddValidationError("Se han efectuado los cambios solicitados. Recuerde que en mes cerrado usted ya no podrá hacer otra modificación");
                    }
                }
                else
                {
                    // Outside the three-month case, a registration date on or before the end of
                    // the last send month is rejected without writing anything.
                    if (dFechaRegistro <= dFechaLimiteAux)
                    {
                        AddValidationError("No puede agregar cambios de sala para un mes cerrado.");
                    }
                    else
                    {
                        try
                        {
                            // The same per-child processing as the path with no send month
                            // recorded.
                            for (int x = 0; x < listCargaDatosGrid.Count; x++)
                            {
                                fNacimientoNino = listCargaDatosGrid[x].dFechaNacimiento;
                                returnDtoNumeroSala.sCveNumeroSala = listCargaDatosGrid[x].sCveSalaPropuesta;
                                returnDtoNumeroSala = NumberSalaDao.GET_EDAD_MINIMA_BY_CVE_NUM_SALA(returnDtoNumeroSala);
                                dEdadMinima = returnDtoNumeroSala.iEdadMinima;
                                if (dEdadMinima == 43.0)
                                {
                                    dEdadMinima = 1.5;
                                }
                                long edadAux = DateAndTime.DateDiff(DateInterval.Month, Convert.ToDateTime(fNacimientoNino), DateTime.Now, FirstDayOfWeek.System, FirstWeekOfYear.System);
                                if (edadAux >= (dEdadMinima - 1))
                                {
                                    if (DateAndTime.Month(dFechaRegistro) + 1 == 13)
                                    {
                                        sMesInsc = String.Format((Convert.ToString(DateAndTime.Year(dFechaRegistro) + 1)), "0000") + "01";
                                        dtoBitacoraEnvio.sMesInfo = sMesInsc;
                                        estatusMesYaCerradoAct = BitacoraEnvioDao.GET_ESTATUS_MES_ENVIO(dtoBitacoraEnvio);
                                        //estatus del mes a capturar
                                        if (estatusMesYaCerradoAct == false)
                                        {
                                            // guarda los datos del cambio de sala
                                            dtoSalasNino.sCURPNino = listCargaDatosGrid[x].sCURPNino;
                                            dtoSalasNino.sMesIngreso = sMesInsc;
                                            dtoSalasNino.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                                            dtoSalasNino.sCveDelegacion = Constants.gsCveDelegacion;
                                            dtoSalasNino.sCveNumeroSala = listCargaDatosGrid[x].sCveSalaPropuesta;
                                            dtoSalasNino.dFechaRegistro = System.DateTime.Now;
                                            dtoSalasNino.sCveTurno = listCargaDatosGrid[x].sCveTurno;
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
                                        String mes = "";
                                        mes = String.Format((Convert.ToString(DateAndTime.Month(dFechaRegistro) + 1)), "00").PadLeft(2, '0');
                                        sMesInsc = String.Format((Convert.ToString(DateAndTime.Year(dFechaRegistro))), "0000") + mes;
                                        dtoBitacoraEnvio.sMesInfo = sMesInsc;
                                        estatusMesYaCerradoAct = BitacoraEnvioDao.GET_ESTATUS_MES_ENVIO(dtoBitacoraEnvio);
                                        if (estatusMesYaCerradoAct == false)
                                        {
                                            dtoSalasNino.sCURPNino = listCargaDatosGrid[x].sCURPNino;
                                            dtoSalasNino.sMesIngreso = sMesInsc;
                                            dtoSalasNino.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                                            dtoSalasNino.sCveDelegacion = Constants.gsCveDelegacion;
                                            dtoSalasNino.sCveNumeroSala = listCargaDatosGrid[x].sCveSalaPropuesta;
                                            dtoSalasNino.dFechaRegistro = System.DateTime.Now;
                                            dtoSalasNino.sCveTurno = listCargaDatosGrid[x].sCveTurno;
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
                            bRes = false;
                        }
                    }
                }
            }            
            // True on success and for the rejection messages of the middle paths. False only after
            // a caught exception; the early returns above give false themselves.
            return bRes;
        }


        /// <summary>
        /// A null result from GET_REALIZO_CAMBIO_SALA_NINO leads to an insert, and any other result
        /// to an update. Only the insert and the update are wrapped: their failures become messages
        /// and the caller moves on to the next child, while an exception from the lookup reaches
        /// the caller.
        /// </summary>
        private void InsertUpdateCambioSala(SalaNinoDto dto)
        {
            SalaNinoDto resultDTo = new SalaNinoDto();
            SalaNinoDao SalaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            resultDTo = SalaNinoDao.GET_REALIZO_CAMBIO_SALA_NINO(dto);
            if (resultDTo == null)
            {
                try
                {
                    SalaNinoDao.INSERT_SALANINO(dto);
                }
                catch (Exception ex)
                {
                    AddValidationError("Ocurrio un error al insertat en SalasNino. " + ex.ToString());
                }
            }
            else
            {
                try
                {
                    SalaNinoDao.UPDATE_SALANINO(dto);
                }
                catch (Exception ex)
                {
                    AddValidationError("Ocurrio un error al actualizar en SalasNino. " + ex.ToString());
                }
            }
        }

        /// <summary>
        /// Looks up a shift key from its description. The DAO result is also kept in the
        /// resultTurnoDto field.
        /// </summary>
        private String CveTurno(TurnoDto dtoTurno)
        {
            String respuesta = "";
            TurnoDao turnoDao = new TurnoDao(sqlConnection, sqlTransaction);
            resultTurnoDto = turnoDao.GET_CVE_TURNO_BY_DESC(dtoTurno);
            respuesta = resultTurnoDto.sCveTurno;
            return respuesta;
        }

        /// <summary>
        /// Fetches a child by CURP, keeping it in returnDtoNino as well as returning it.
        /// </summary>
        private NinoDto GetAllNino(NinoDto dto)
        {
            NinoDao NinoDao = new NinoDao(sqlConnection, sqlTransaction);
            returnDtoNino = NinoDao.GET_NINO_BY_CURP(dto);            
            return returnDtoNino;
        }

        /// <summary>
        /// Returns the previous inscription date record and also overwrites the
        /// resultFecInscAnterior field with it.
        /// </summary>
        private HistorialFechaInscripcionDto FechaInscripcionanteior(HistorialFechaInscripcionDto dto)
        {
            HistorialFechaInscripcionDao historialFechaInscripcionDao = new HistorialFechaInscripcionDao(sqlConnection, sqlTransaction);
            resultFecInscAnterior = historialFechaInscripcionDao.GET_FECHA_INSC_ANTERIOR(dto);
            return resultFecInscAnterior;
        }

        /// <summary>
        /// Number of rooms the DAO counts for the DTO. On the calling path, only the CURP is set.
        /// </summary>
        private long CuantasSalas(SalaNinoDto dto)
        {
            long count;
            SalaNinoDao SalaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            count = SalaNinoDao.COUNT_SALAS_INSCRITO(dto);
            return count;
        }

        /// <summary>
        /// The child's last inscribed month as a string, which is compared against "YYYYMM" codes
        /// in validaFechasCambioSala.
        /// </summary>
        private String UltimoMesInscrito(SalaNinoDto dto)
        {
            String respuesta = "";
            SalaNinoDao SalaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            respuesta = SalaNinoDao.GET_ULTIMO_MES_INSCRITO(dto);
            return respuesta;
        }

        /// <summary>
        /// True only when the inscription date equals fechaErrorInscripcion and the child is not in
        /// exactly one room whose last month is mesLimiteSalaInscrito. With 2007-02-01 and
        /// "200702": date 2007-02-01, one room and last month "200701" gives true; the same with
        /// last month "200702" gives false.
        /// </summary>
        private bool validaFechasCambioSala(DateTime fechaInscripcion, int cuantasSalas, String ultimoMesInscrito, DateTime fechaErrorInscripcion, String mesLimiteSalaInscrito)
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
