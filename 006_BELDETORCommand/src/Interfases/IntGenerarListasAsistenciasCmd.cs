/*
 * Builds the month's attendance list for every turn and room of this unit and delegation, without
 * a transaction. IsValidInput first checks in the closing log that the requested month (sMesInfo)
 * is closed. PerformOperation then loads turns and rooms and runs one attendance report query per
 * turn and room pair. It copies each row that has an attendance date into the result that
 * GetResultListaAsistencias returns. Each failure path records a message through
 * AddValidationError and returns false.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dao.WebServices;
using BELDETOR.Dto.WebServices;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Interfases
{
    /// <summary>
    /// Clase que Lista de Asistencias
    /// </summary>
    public class IntGenerarListasAsistenciasCmd : AbstractCmd
    {
        /// <summary>
        /// Propiedades
        /// </summary>
        EnvioDocumentoDto envioDocumentoDto;
        /// <summary>
        /// Holds the copied attendance rows; it stays empty until a run gets past the turn and room
        /// checks.
        /// </summary>
        List<ListaAsistenciaDto> listResultAsistenciaDto = new List<ListaAsistenciaDto>();

        /// <summary>
        /// Constuctor
        /// </summary>
        /// <param name="dto"></param>
        public IntGenerarListasAsistenciasCmd(EnvioDocumentoDto dto)
        {
            this.envioDocumentoDto = dto;
            this.bIsEncrypted = true;
        }

        /// <summary>
        /// Obtiene el nombre de la clase
        /// </summary>
        /// <returns></returns>
        protected override string GetName()
        {
            return "IntGenerarListasAsistenciasCmd";
        }

        /// <summary>
        ///  parámetros enviados  en el comando
        /// </summary>
        /// <returns></returns>
        protected override string GetArgumentString()
        {
            return this.envioDocumentoDto.ToString();
        }

        /// <summary>
        /// Indica si el comando es transaccional
        /// </summary>
        /// <returns></returns>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Indica si la entrada al comando es válida
        /// </summary>
        /// <returns></returns>
        protected override bool IsValidInput()
        {
            BitacoraCierreDao bitacoraCierreDao = new BitacoraCierreDao(sqlConnection, sqlTransaction);
            // Looks up the closing status of the requested month through the command's connection.
            BitacoraCierreDto bitacoraCierreDto = bitacoraCierreDao.GET_ESTATUS_CIERRE_MES(new BitacoraCierreDto
                                                                                            {
                                                                                                sMesCierre = envioDocumentoDto.sMesInfo
                                                                                            });
            // A missing log entry counts as not closed, so a month with no closing record fails
            // validation just like one marked open.
            bool mesCerrado = (bitacoraCierreDto != null) ? bitacoraCierreDto.bEstatus : false;

            if (!mesCerrado)
            {
                AddValidationError("Por favor corra el proceso de Cierre de Mes para el mes que seleccionó.");
                return false;
            }
            else
                return true;
        }

        /// <summary>
        /// Indica si la operación fue realizada
        /// </summary>
        /// <returns></returns>
        protected override bool PerformOperation()
        {
            bool banderaReturn = true;
            TurnoDao turnoDao = new TurnoDao(sqlConnection, sqlTransaction);
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            ReporteDao reporteDao = new ReporteDao(sqlConnection, sqlTransaction);

            List<SalaExtendedDto> listSalasDto = new List<SalaExtendedDto>();
            List<TurnoDto> listTurnoDto = new List<TurnoDto>();


            SalaExtendedDto salaExtenDto = new SalaExtendedDto();
            // Rooms are filtered by the unit and delegation keys from Constants, and the same keys
            // go on every report query below.
            salaExtenDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
            salaExtenDto.sCveDelegacion = Constants.gsCveDelegacion;

            //Listado de Turnos
            listTurnoDto = turnoDao.SEARCH_TURNO();
            //Listado de salas
            listSalasDto = salaDao.SEARCH_SALA(salaExtenDto);

            //Valida que existan turnos y salas registrados
            if (listTurnoDto.Count == 0)
            {
                // Turns are checked before rooms, so when both lists are empty only the turn
                // message is recorded.
                AddValidationError("No hay turnos registrados.");
                return false;
            }
            else if (listSalasDto.Count == 0)
            {
                AddValidationError("No hay salas registradas.");
                return false;
            }
            else
            {
                // Cleared only after both lists proved non-empty, so an early return leaves any
                // earlier result in place.
                listResultAsistenciaDto.Clear();

                //Listado por turno
                foreach (TurnoDto turnoDto in listTurnoDto)
                {
                    //Listado de salas
                    listSalasDto = salaDao.SEARCH_SALA(salaExtenDto);

                    // Rooms are queried again inside the turn loop with the same filter. Each turn
                    // and room pair gets its own report query, so 2 turns and 3 rooms give 6
                    // queries.
                    foreach (SalaExtendedDto salaDto in listSalasDto)
                    {
                        // A new query DTO per pair combines the fixed unit and delegation, the
                        // requested month as sMesConsulta, and the current room and turn.
                        EnvioDocumentoDto envioDocumentoDtoAux = new EnvioDocumentoDto();
                        envioDocumentoDtoAux.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                        envioDocumentoDtoAux.sCveDelegacion = Constants.gsCveDelegacion;
                        envioDocumentoDtoAux.sMesConsulta = envioDocumentoDto.sMesInfo;
                        envioDocumentoDtoAux.sCveNumeroSala = salaDto.sCveNumeroSala;
                        envioDocumentoDtoAux.sCveTurno = turnoDto.sCveTurno;

                        List<ListaAsistenciaDto> listRepAsiTotal = new List<ListaAsistenciaDto>();
                        listRepAsiTotal = reporteDao.SEARCH_REPORTE_ASISTENCIA_ENVEST(envioDocumentoDtoAux);

                        foreach (ListaAsistenciaDto listaAsistenciaDto in listRepAsiTotal)
                        {
                            // Rows whose attendance date equals DateTime.MinValue, the default of
                            // an unset DateTime, are skipped, so only rows with a real attendance
                            // date reach the result.
                            if (!listaAsistenciaDto.dFechaAsistencia.Equals(DateTime.MinValue))
                            {
                                // Copies the row field by field into a new DTO rather than keeping
                                // the report object.
                                ListaAsistenciaDto lasTemp = new ListaAsistenciaDto();

                                lasTemp.sCveNumeroSala = listaAsistenciaDto.sCveNumeroSala;
                                lasTemp.sCveTurno = listaAsistenciaDto.sCveTurno;
                                lasTemp.sTipoAsistencia = listaAsistenciaDto.sTipoAsistencia;
                                lasTemp.sCURPNino = listaAsistenciaDto.sCURPNino;
                                lasTemp.dFechaInscripcion = listaAsistenciaDto.dFechaInscripcion;
                                // The attendance date is stored in dFecha, not in a field of the
                                // same name.
                                lasTemp.dFecha = listaAsistenciaDto.dFechaAsistencia;
                                // Sets the flag to exactly the source value; the branch works the
                                // same as a direct copy.
                                if (listaAsistenciaDto.bEsAseguradoDRARONO)
                                    lasTemp.bEsAseguradoDRARONO = true;
                                else
                                    lasTemp.bEsAseguradoDRARONO = false;
                                lasTemp.sSalaAnterior = listaAsistenciaDto.sSalaAnterior;
                                lasTemp.sHoraEntrada = listaAsistenciaDto.sHoraEntrada;
                                lasTemp.sHoraSalida = listaAsistenciaDto.sHoraSalida;
                                lasTemp.fFactorNino = listaAsistenciaDto.fFactorNino;
                                lasTemp.iCveTipoPersonaEntrada = listaAsistenciaDto.iCveTipoPersonaEntrada;
                                lasTemp.iEsManualEntrada = listaAsistenciaDto.iEsManualEntrada;
                                lasTemp.cCvePersonaAutorizadaEntrada = listaAsistenciaDto.cCvePersonaAutorizadaEntrada;
                                lasTemp.iCveTipoPersonaSalida = listaAsistenciaDto.iCveTipoPersonaSalida;
                                lasTemp.iEsManualSalida = listaAsistenciaDto.iEsManualSalida;
                                lasTemp.cCvePersonaAutorizadaSalida = listaAsistenciaDto.cCvePersonaAutorizadaSalida;


                                listResultAsistenciaDto.Add(lasTemp);
                            }
                        }
                    }
                }

                // Turns and rooms existed but no row had an attendance date, so the command fails
                // with a message instead of returning an empty list.
                if (listResultAsistenciaDto.Count == 0)
                {
                    AddValidationError("No hay información para generar el reporte de lista de asistencia.");
                    return false;
                }
            }
            return banderaReturn;
        }

        /// <summary>
        /// Obtiene el resultado del comando
        /// </summary>
        /// <returns></returns>
        public List<ListaAsistenciaDto> GetResultListaAsistencias()
        {
            // Returns the list instance the command fills, so a later run of this command changes
            // what an earlier caller holds.
            return listResultAsistenciaDto;
        }

    }

}
