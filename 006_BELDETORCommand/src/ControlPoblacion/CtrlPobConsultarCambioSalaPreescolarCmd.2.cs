/*
 * Checks whether children in a preschool room can move up a room and fetches the proposed moves,
 * reading the room held in the constructor's DTO. PerformOperation first looks up room "111" in
 * the unit and delegation taken from Constants, gets that room's capacity and the unit's cycle
 * data, and records a validation error when the registration date falls after the cycle end. It
 * then calls GetSalasPropuestas, which works out the target room, checks it against the highest
 * room numbers, builds a search DTO and stores the matching children for
 * GetSalasPropuestasPreescolar. Problems are only recorded through AddValidationError; none of
 * them stops the search.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using Microsoft.VisualBasic;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.ControlPoblacion
{
    /// <summary>
    /// Clase CtrlPobConsultarCambioSalaPreescolarCmd.
    /// </summary>
    public class CtrlPobConsultarCambioSalaPreescolarCmd : AbstractCmd
    {
        /// <summary>
        /// Input DTO from the constructor; every step reads its room, shift, intake month and
        /// registration date.
        /// </summary>
        SalaNinoDto dtoSalasNino = null;

        /// <summary>
        /// Working DTOs overwritten inside PerformOperation, so they hold lookup results only after
        /// it runs.
        /// </summary>
        SalaNinoDto dtoSalasNinoConstant = new SalaNinoDto();

        SalaDto dtoSala = new SalaDto();
        
        SalaDto returnDtoSala = new SalaDto();

        UnidadDto dtoUnidad = new UnidadDto();

        SalaNinoExtendedDto dtoSalasNinoExtended = new SalaNinoExtendedDto();

        /// <summary>
        /// Starts as an empty list, so GetSalasPropuestasPreescolar returns an empty list, not
        /// null, before the command runs.
        /// </summary>
        List<SalaNinoExtendedDto> listSalasNinoExtended = new List<SalaNinoExtendedDto>();
        
        /// <summary>
        /// Método Constructor de CtrlPobConsultarCambioSalaPreescolarCmd.
        /// </summary>
        /// <param name="dtoSalaNinoDto">Parámetros de CtrlPobConsultarCambioSalaPreescolarCmd.</param>
        public CtrlPobConsultarCambioSalaPreescolarCmd(SalaNinoDto dtoSalaNinoDto)
        {
            this.dtoSalasNino = dtoSalaNinoDto;
            this.bIsEncrypted = true;
        }

        /// <summary>
        /// Obtiene Nombre de CtrlPobConsultarCambioSalaPreescolarCmd.
        /// </summary>
        /// <returns>Retorna el nombre de CtrlPobConsultarCambioSalaPreescolarCmd.</returns>
        protected override string GetName()
        {
            return "CtrlPobConsultarCambioSalaPreescolarCmd";
        }

        /// <summary>
        /// Obtiene argumentos de CtrlPobConsultarCambioSalaPreescolarCmd.
        /// </summary>
        /// <returns>Retorna los argumentos de CtrlPobConsultarCambioSalaPreescolarCmd.</returns>
        protected override string GetArgumentString()
        {
            return this.dtoSalasNino.ToString();
        }

        /// <summary>
        /// Obtiene si es transaccional CtrlPobConsultarCambioSalaPreescolarCmd.
        /// </summary>
        /// <returns>Regresa falso para indicar que no es transaccional.</returns>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Valida las entradas de CtrlPobConsultarCambioSalaPreescolarCmd.
        /// </summary>
        /// <returns>Retorna falso, si se produce un error.</returns>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Realiza la operación de CtrlPobConsultarCambioSalaPreescolarCmd.
        /// </summary>
        /// <returns>Retorna si fue exitosa o no.</returns>
        protected override bool PerformOperation()
        {
            bool bExito = true;
            Int64 iExisteSala;

            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            UnidadDao unidadDao = new UnidadDao(sqlConnection, sqlTransaction);

            // The existence check and the capacity query both use the literal room "111" in the
            // configured unit, not the input room.
            dtoSalasNinoConstant.sCveNumeroSala = "111";
            dtoSalasNinoConstant.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
            dtoSalasNinoConstant.sCveDelegacion = Constants.gsCveDelegacion;

            dtoSala.sCveNumeroSala = "111";
            dtoSala.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
            dtoSala.sCveDelegacion = Constants.gsCveDelegacion;
            
            iExisteSala = salaDao.GET_EXISTE_SALA_EN_UNIDAD(dtoSalasNinoConstant);
            returnDtoSala = salaDao.GET_CAPACIDAD_POR_SALA(dtoSala);
            // dtoUnidad goes in empty and is replaced by the DAO result, whose dFechaFinCiclo is
            // compared below.
            dtoUnidad = unidadDao.GET_VARIABLES_INFO(dtoUnidad);
            
            // The error is raised only when all four hold: room "111" exists, the input room is
            // "111", that room has capacity above zero, and the registration date is later than
            // the cycle end.
            if (iExisteSala == 1)
            {
                if (dtoSalasNino.sCveNumeroSala == "111")
                {
                    if (returnDtoSala.iCapacidad > 0)
                    {
                        if (dtoSalasNino.dFechaRegistro > dtoUnidad.dFechaFinCiclo)
                        {
                            AddValidationError("Su fecha de terminación de curso no es válida. Verifique la fecha para poder hacer los cambios de sala.");
                        }
                    }
                }
            }

            // bExito starts true and is only set to true here, so PerformOperation returns true on
            // every path; results and errors reach callers through the list and the validation
            // errors.
            if (GetSalasPropuestas())
            {
                bExito = true;
            }

            return bExito;
        }

        /// <summary>
        /// Obtiene los resultados para que la CtrlPobConsultarCambioSalaPreescolarCmd se ejecute.
        /// </summary>
        /// <returns>Retorna el resultado.</returns>
        private bool GetSalasPropuestas()
        {
            bool bExito = false;
            int modValue;
            string sCveSalaPorAsignar, sCveUltimaSalaConcacidad, cveSalaPrerrEscolar;

            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            SalaNinoDao salasNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);

            DateTime FechaRegistroAuxiliar = dtoSalasNino.dFechaRegistro;
            modValue = System.DateTime.DaysInMonth(FechaRegistroAuxiliar.Year, FechaRegistroAuxiliar.Month);
            // The last day of the registration month. Example: 15 Feb 2024 becomes 29 Feb 2024.
            FechaRegistroAuxiliar = new DateTime(FechaRegistroAuxiliar.Year, FechaRegistroAuxiliar.Month, modValue);

            DateTime sigFechaRegistro;
            // Adds one calendar month to the registration date; a day that does not exist in that
            // month becomes its last day, so 31 Jan 2024 gives 29 Feb 2024.
            sigFechaRegistro = Convert.ToDateTime(DateAndTime.DateAdd(DateInterval.Month, 1, dtoSalasNino.dFechaRegistro));
            string sMesIngresoSiguiente = "";
            string sAnio = sigFechaRegistro.Year.ToString();
            string sMes = sigFechaRegistro.Month.ToString();

            // Pads one-digit months so the key is always yyyymm: 15 Dec 2023 becomes 15 Jan 2024,
            // giving "2024" + "01" = "202401".
            if (sMes.Length == 1)
            {
                sMes = "0" + sMes;
            }

            sMesIngresoSiguiente = sAnio + sMes;

            sCveSalaPorAsignar = "";
            sCveUltimaSalaConcacidad = "";
            cveSalaPrerrEscolar = "";

            sCveSalaPorAsignar = Convert.ToString(salaDao.COUNT_MAX_SALA());
            sCveUltimaSalaConcacidad = Convert.ToString(salaDao.COUNT_MAX_SALA_CAP());
            // The proposed room is the next number after the child's room; for room "3" it is "4".
            // A non-numeric room key throws here.
            cveSalaPrerrEscolar = Convert.ToString((Convert.ToInt32(dtoSalasNino.sCveNumeroSala) + 1));

            // Caps the proposal at COUNT_MAX_SALA: if that returns 5 and the child is in room 5,
            // the proposal 6 becomes 5.
            if (Convert.ToInt32(cveSalaPrerrEscolar) > Convert.ToInt32(sCveSalaPorAsignar))
            {
                cveSalaPrerrEscolar = sCveSalaPorAsignar;
            }

            // The proposal is then checked against COUNT_MAX_SALA_CAP, and with a value of 4 a
            // proposal of 5 adds this error. The DTO is still built and the search still runs
            // afterward.
            if (Convert.ToInt32(cveSalaPrerrEscolar) > Convert.ToInt32(sCveUltimaSalaConcacidad))
            {
                AddValidationError("No se puede realizar el proceso de cambio de salas. \n \rVerifique la capacidad de sus salas, ya que tiene capacidad instalada insuficiente.");
            }

            // Search criteria: last day of the registration month, the input room, shift and
            // intake month, the capped proposal, the highest room with capacity, the fixed room
            // "111" and the following month's yyyymm key.
            dtoSalasNinoExtended.dUltimodDiaMes = FechaRegistroAuxiliar;
            dtoSalasNinoExtended.sCveNumeroSala = dtoSalasNino.sCveNumeroSala;
            dtoSalasNinoExtended.sCveTurno = dtoSalasNino.sCveTurno;
            dtoSalasNinoExtended.sMesIngreso = dtoSalasNino.sMesIngreso;
            dtoSalasNinoExtended.sCveSalaPorAsignar = cveSalaPrerrEscolar;
            dtoSalasNinoExtended.sCveUltimaSalaConcapacidad = sCveUltimaSalaConcacidad;
            dtoSalasNinoExtended.sSalaPC = "111";
            dtoSalasNinoExtended.sMesSiguiente = sMesIngresoSiguiente;

            // Replaces the stored list; success means at least one child was returned.
            listSalasNinoExtended = salasNinoDao.SEARCH_MENORES_CAMBIO_SALA_PREESCOLAR(dtoSalasNinoExtended);

            if (listSalasNinoExtended.Count > 0)
            {
                bExito = true;
            }
            
            return bExito;
        }

        /// <summary>
        /// Obtiene el resultado de la SalasNinoExtended.
        /// </summary>
        /// <returns>Regresa los resultados sobre SalasNinoExtended.</returns>
        public List<SalaNinoExtendedDto> GetSalasPropuestasPreescolar()
        {
            // Holds the children found by the last run, or the initial empty list.
            return this.listSalasNinoExtended;
        }
    }
}
