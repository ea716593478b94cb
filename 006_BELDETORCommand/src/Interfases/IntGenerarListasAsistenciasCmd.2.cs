/*
 * Builds the monthly attendance list for the unit and delegation set in Constants. IsValidInput
 * uses BitacoraCierreDao to check that the month in the constructor DTO's sMesInfo has been
 * closed. PerformOperation loads all shifts and the unit's rooms and queries the attendance report
 * once per shift and room pair for that month. Every row with an attendance date is copied into
 * listResultAsistenciaDto. Each failure (month not closed, no shifts, no rooms, no rows) adds a
 * Spanish validation error and returns false.
 */
using System;
using System.Collections.Generic;

using BELDETOR.Dto;
using BELDETOR.Dto.Administracion;
using BELDETOR.Framework.Exceptions;

using BELDETOR.Dao;
using BELDETOR.Dao.Administracion.Consultas;
using System.Data.SqlClient;
using BELDETOR.Dto.WebServices;
using BELDETOR.Dto.Administracion.Consultas;
using BELDETOR.Dao.WebServices;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Interfases
{
    public class IntGenerarListasAsistenciasCmd : AbstractCmd
    {
        /// <summary>
        /// The caller's request; only its sMesInfo is read, both as the month to check and as the
        /// month to query.
        /// </summary>
        private EnvioDocumentoDto envioDocumentoDto;
        private List<ListaAsistenciaDto> listResultAsistenciaDto = new List<ListaAsistenciaDto>();

        public IntGenerarListasAsistenciasCmd(EnvioDocumentoDto dto)
        {
            this.envioDocumentoDto = dto;
            bIsEncrypted = true;
        }


        protected override string GetName()
        {
            return "IntGenerarListasAsistenciasCmd";
        }

        protected override string GetArgumentString()
        {
            return this.envioDocumentoDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            BitacoraCierreDao iBitacoraCierreDao = new BitacoraCierreDao(this.sqlConnection, this.sqlTransaction);
            BitacoraCierreDto bitacoraCierreDto = new BitacoraCierreDto();
            bool bEstatus = false;

            // Only the month is set on the lookup DTO; the null check below covers a month with no
            // closure record.
            bitacoraCierreDto.sMesCierre = this.envioDocumentoDto.sMesInfo;
            bitacoraCierreDto = iBitacoraCierreDao.GET_ESTATUS_CIERRE_MES(bitacoraCierreDto);

            // A null result leaves bEstatus false, so a month never closed is rejected the same
            // way as one whose closure flag is false.
            if (bitacoraCierreDto != null)
                bEstatus = bitacoraCierreDto.bEstatus;
            if (!bEstatus) {
                AddValidationError("Por favor corra el proceso de Cierre de Mes para el mes que seleccionó.");
                return false;
            }
            else
                return true;
        }

        protected override bool PerformOperation()
        {
            bool bRespuesta = true;

            TurnoDao turnoDao = new TurnoDao(this.sqlConnection, this.sqlTransaction);
            SalaDao salaDao = new SalaDao(this.sqlConnection, this.sqlTransaction);
            ReporteDao reporteDao = new ReporteDao(this.sqlConnection, this.sqlTransaction);
            List<SalaExtendedDto> listSalaDto = new List<SalaExtendedDto>();
            List<TurnoDto> listTurnoDto = new List<TurnoDto>();
            SalaExtendedDto salaExtendedDto = new SalaExtendedDto();
            // The room filter is limited to the unit and delegation from Constants, and the same
            // values go into every report request below.
            salaExtendedDto.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad;
            salaExtendedDto.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion;

            listTurnoDto = turnoDao.SEARCH_TURNO();
            listSalaDto = salaDao.SEARCH_SALA(salaExtendedDto);

            // Checked before the loops, because without shifts or rooms no report query would run.
            // A specific message is given instead of the generic empty-result one.
            if (listTurnoDto.Count == 0)
            {
                AddValidationError("No hay turnos registrados.");
                return false;
            }

            if (listSalaDto.Count == 0)
            {
                AddValidationError("No hay salas registradas.");
                return false;
            }

            // Clearing here keeps a second run from adding to the rows of an earlier run.
            listResultAsistenciaDto.Clear();
            
            // Example: with 2 shifts and 3 rooms, the report DAO is called 6 times, each with one
            // room, one shift and the requested month.
            foreach (TurnoDto turnoDto in listTurnoDto)
            {
                // Rooms are fetched again for each shift with the same filter, so the list from
                // before the loop serves only the emptiness check.
                listSalaDto = salaDao.SEARCH_SALA(salaExtendedDto); //la trae por unidad y delegacion            

                // This local hides the field of the same name, so the month is read through
                // this.envioDocumentoDto.
                EnvioDocumentoDto envioDocumentoDto;
                List<ListaAsistenciaDto> listConsultaAsistenciaDto = new List<ListaAsistenciaDto>();

                foreach (SalaExtendedDto salaDto in listSalaDto)
                {
                    envioDocumentoDto = new EnvioDocumentoDto();
                    envioDocumentoDto.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad;
                    envioDocumentoDto.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion; 
                    envioDocumentoDto.sMesConsulta = this.envioDocumentoDto.sMesInfo;
                    envioDocumentoDto.sCveNumeroSala = salaDto.sCveNumeroSala;
                    envioDocumentoDto.sCveTurno = turnoDto.sCveTurno;

                    listConsultaAsistenciaDto = reporteDao.SEARCH_REPORTE_ASISTENCIA_ENVEST(envioDocumentoDto);

                    foreach (ListaAsistenciaDto item in listConsultaAsistenciaDto)
                    {
                        ListaAsistenciaDto listaAsistenciaLitDto;
                        // Rows whose dFechaAsistencia equals DateTime.MinValue are skipped, so
                        // only rows with an actual attendance date reach the result.
                        if (!item.dFechaAsistencia.Equals(DateTime.MinValue))
                        {
                            listaAsistenciaLitDto = new ListaAsistenciaDto();

                            listaAsistenciaLitDto.sCveNumeroSala = item.sCveNumeroSala;
                            listaAsistenciaLitDto.sCveTurno = item.sCveTurno;
                            listaAsistenciaLitDto.sTipoAsistencia = item.sTipoAsistencia;
                            listaAsistenciaLitDto.sCURPNino = item.sCURPNino;
                            listaAsistenciaLitDto.dFechaInscripcion = item.dFechaInscripcion;
                            // The report's dFechaAsistencia becomes dFecha on the copy; the other
                            // fields keep their own names.
                            listaAsistenciaLitDto.dFecha = item.dFechaAsistencia;
                            //datos necesario solo en asistencia
                            if (item.bEsAseguradoDRARONO) listaAsistenciaLitDto.bEsAseguradoDRARONO = true; else listaAsistenciaLitDto.bEsAseguradoDRARONO = false;
                            listaAsistenciaLitDto.sSalaAnterior = item.sSalaAnterior;
                            listaAsistenciaLitDto.sHoraEntrada = item.sHoraEntrada;
                            listaAsistenciaLitDto.sHoraSalida = item.sHoraSalida;
                            listaAsistenciaLitDto.fFactorNino = item.fFactorNino;

                            listaAsistenciaLitDto.iCveTipoPersonaEntrada = item.iCveTipoPersonaEntrada;
                            listaAsistenciaLitDto.iEsManualEntrada = item.iEsManualEntrada;
                            listaAsistenciaLitDto.cCvePersonaAutorizadaEntrada = item.cCvePersonaAutorizadaEntrada;

                            listaAsistenciaLitDto.iCveTipoPersonaSalida = item.iCveTipoPersonaSalida;
                            listaAsistenciaLitDto.iEsManualSalida = item.iEsManualSalida;
                            listaAsistenciaLitDto.cCvePersonaAutorizadaSalida = item.cCvePersonaAutorizadaSalida;

                            listaAsistenciaLitDto.iTipoTutorInicio = item.iTipoTutorInicio;
                            listaAsistenciaLitDto.iTipoTutorFinal = item.iTipoTutorFinal;
                            listaAsistenciaLitDto.dFechaCambioTipoTutor = item.dFechaCambioTipoTutor;
                            
                            listaAsistenciaLitDto.bContinuidadInicio = item.bContinuidadInicio;
                            listaAsistenciaLitDto.bContinuidadFinal = item.bContinuidadFinal;
                            listaAsistenciaLitDto.dFechaContinuidad = item.dFechaContinuidad;

                            listResultAsistenciaDto.Add(listaAsistenciaLitDto);
                        }
                    }
                }
            }

            // Reached after every pair has been queried. If no query returned rows, or every row
            // was skipped, the command fails with a validation error instead of returning an empty
            // list.
            if (listResultAsistenciaDto.Count == 0)
            {
                AddValidationError("No hay información para generar el reporte de lista de asistencia.");
                return false;
            }

            return bRespuesta;
        }

        /// <summary>
        /// Returns the filtered rows of the last PerformOperation; the list is empty before the
        /// first run.
        /// </summary>
        public List<ListaAsistenciaDto> GetResultListaAsistencias()
        {
            return listResultAsistenciaDto;
        }
    }
}
