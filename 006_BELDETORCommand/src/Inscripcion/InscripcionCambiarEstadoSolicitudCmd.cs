/*
 * Handles a status change on an enrollment request, except status 1, which only reads what the
 * child still needs. For status 1 it loads the documents to deliver and the authorized persons for
 * the child's CURP, exposed by two getters, and writes nothing. Any other status updates the
 * request and then inserts a bitacora entry. It then updates the insured person and the child, and
 * finally the room's availability. The chain stops at the first step returning false. This is the
 * one command here whose IsTransactional returns true, and GetResult reports the outcome flag.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using System;
using System.Collections.Generic;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionCambiarEstadoSolicitudCmd:AbstractCmd
    {
        #region CmdResults
        private BELDETOR.Dto.Inscripcion.InscripcionDto inscripcionDto;
        private BELDETOR.Dto.AseguradoDto aseguradoDto;
        private BELDETOR.Dto.BitacoraDto bitacoraDto;
        #endregion
        #region Variables
        private List<BELDETOR.Dto.DocumentoDto> listDocumentoDto;
        private List<BELDETOR.Dto.PersonaAutorizadaDto> listPersonaAutorizadaDto;
        DocumentoExtendedDto documentoExtendedDto = new DocumentoExtendedDto();
        NinoResponsableDto ninoResponsableDto = new NinoResponsableDto();
        private List<SalaNinoExtendedDto> listSalaNinoExtendedDto;
        SalaNinoDto salaNinoDto = new SalaNinoDto();
        SolicitudDto solicitudDto = new SolicitudDto();
        /// <summary>
        /// OID obtained from BitacoraDao in InsertarBitacora and copied onto the bitacora dto.
        /// </summary>
        String sOID = "";
        AseguradoDto aseguradoNullDto = new AseguradoDto();
        NinoDto ninoDto = new NinoDto();
        /// <summary>
        /// Outcome flag. It starts false and is set true only by the status-1 branch or by a fully
        /// successful update chain.
        /// </summary>
        bool exitoConsultarSolicitud = false;

        #endregion
        #region Construction
        public InscripcionCambiarEstadoSolicitudCmd(BELDETOR.Dto.Inscripcion.InscripcionDto dtoInscripcion, BELDETOR.Dto.AseguradoDto dtoAsegurado, BELDETOR.Dto.BitacoraDto dtoBitacora)
        {
            inscripcionDto = dtoInscripcion;
            aseguradoDto = dtoAsegurado;
            bitacoraDto = dtoBitacora;
            bIsEncrypted = true;
        }
        #endregion
        #region AbstractCommand implementation
        protected override string GetName()
        {
            return "InscripcionCambiarEstadoSolicitudCmd";
        }

        protected override string GetArgumentString()
        {
            return inscripcionDto.ToString() + aseguradoDto.ToString() + bitacoraDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            //verificar si el estado es de entregar documentacion-- > se sacan lo requisitos necesarios
            
                //Actualiza estatus de solicitud
                //Inserta registro en bitacora
                //Actualiza estatus de asegurado
                //Actualiza estatus de niño
                //Actualiza estatus de sala
                //Actualiza fecha probable
            if (inscripcionDto.iCveEstatus == 1)
            {
                // Status 1 counts as success without checking DocumentosCompletos' return value,
                // which is true in every case anyway.
                DocumentosCompletos();
                exitoConsultarSolicitud = true;

            }
            else
            {
                // Each step runs only if the previous one returned true, so the order is request,
                // log entry, insured person, child, room. For example, if ActualizarAsegurado
                // returns false, the child and room updates are not attempted and the flag stays
                // false.
                if (ActualizarSolicitud())
                {
                    if (InsertarBitacora())
                    {
                        if (ActualizarAsegurado())
                        {
                            if (ActualizarNino())
                            {
                                if (ActualizaDisponibilidadSalas())
                                {
                                    exitoConsultarSolicitud = true;
                                }
                            }
                        }
                    }
                }
            }
            
            // Any false in the update chain leads to one generic validation message; the status-1
            // branch never reaches this.
            if (!exitoConsultarSolicitud)
            {
                AddValidationError("Error al intertar cambiar el estado de la Solicitud.");
            }

            return exitoConsultarSolicitud;
        }

         /// <summary>
         /// Updates the authorized availability of the room identified by delegation, unit number
         /// and room number taken from the request. No status value is sent, only these keys.
         /// </summary>
         private bool ActualizaDisponibilidadSalas()
        {
            bool x = false;
            //Actualiza lugar disponible de sala.
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            SalaDto salaDto = new SalaDto();
            salaDto.sCveDelegacion = inscripcionDto.sCveDelegacion;
            salaDto.sCveNumeroUnidad = inscripcionDto.sCveNumUnidad;
            salaDto.sCveNumeroSala = inscripcionDto.sCveNumeroSala;
            x= salaDao.UPDATE_SALA_DISP_AUTORIZADA(salaDto);
            return x;
        }
            
         
        /// <summary>
        /// Fills the two lists read by GetResultDocuementos and GetResultPersonaAturizada, both
        /// keyed by the request's child CURP. It returns true whatever the DAOs return.
        /// </summary>
        private bool DocumentosCompletos()
        {
            bool x = true;
            DocumentoDao documentoDao = new DocumentoDao(sqlConnection, sqlTransaction);
            NinoResponsableDao ninoResponsableDao = new NinoResponsableDao(sqlConnection, sqlTransaction);

            documentoExtendedDto.sCURPNino = inscripcionDto.sCURPNino;
            listDocumentoDto = documentoDao.SEARCH_DOCUMENTOS_ENTREGAR(documentoExtendedDto);
            ninoResponsableDto.sCURPNino = inscripcionDto.sCURPNino;
            listPersonaAutorizadaDto = ninoResponsableDao.SEARCH_AUTORIZADOS_BY_CURP(ninoResponsableDto);
            return x;
        }
    
        /// <summary>
        /// Searches room-change rows for the request's entry month and room number and stores them
        /// for GetResultCambioSala. It returns true only when the list has entries, so the list
        /// must be non-null.
        /// </summary>
        private bool CambioSalaDto()
        {
            bool x = false;
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            salaNinoDto.sMesIngreso = inscripcionDto.sMesIngreso;
            salaNinoDto.sCveNumeroSala = inscripcionDto.sCveNumeroSala;
            listSalaNinoExtendedDto = salaNinoDao.SEARCH_CAMBIO_SALA(salaNinoDto);
            if (listSalaNinoExtendedDto.Count > 0)
            {

                x = true;
            }
            else
            {
                x = false;
            }
            return x;
        }

        /// <summary>
        /// Writes the new status and the probable enrollment date onto the request identified by
        /// year and folio. It also stamps the processing date with the local DateTime.Now.
        /// </summary>
        private bool ActualizarSolicitud()
        {
            bool x = false;
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            // solicitudDto is a field reused across runs; StartNullDto is called on it before only
            // these four fields are assigned.
            solicitudDto.StartNullDto();
            solicitudDto.siAnio = inscripcionDto.siAnio;
            solicitudDto.dcFolio = inscripcionDto.dcFolio;
            solicitudDto.iCveEstatus = inscripcionDto.iCveEstatus;
            solicitudDto.dFechaProbableInscripcion = inscripcionDto.dFechaProbableInscripcion;
            solicitudDto.dFechaTramite = DateTime.Now;
            x = solicitudDao.UPDATE_SOLICITUD(solicitudDto);
            return x;
        }

        /// <summary>
        /// Requests a new OID first and stores it on the caller's bitacoraDto before inserting. The
        /// passed-in dto is therefore changed and still carries that OID after the command.
        /// </summary>
        private bool InsertarBitacora()
        {
            bool x = false;
            BitacoraDao bitacoraDao = new BitacoraDao(sqlConnection, sqlTransaction);
            sOID = bitacoraDao.CREATE_OID();
            bitacoraDto.sOIDBitacora = sOID;
            x = bitacoraDao.INSERT_BITACORA(bitacoraDto);
            return x;
        }

        /// <summary>
        /// Gives the insured person the request's status code, keyed by the NSS of the separately
        /// passed AseguradoDto rather than anything in the request. It also copies that dto's
        /// bVerificarDerecho.
        /// </summary>
        private bool ActualizarAsegurado()
        {
            bool x = false;
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            aseguradoNullDto.StartNullDto();
            aseguradoNullDto.sNSS = aseguradoDto.sNSS;
            aseguradoNullDto.siCveEstatus = inscripcionDto.iCveEstatus;
            aseguradoNullDto.bVerificarDerecho = aseguradoDto.bVerificarDerecho;
            x = aseguradoDao.UPDATE_ASEGURADO(aseguradoNullDto);
            return x;
        }

        /// <summary>
        /// Sets the child, keyed by the request's CURP, to the same status code written to the
        /// request and the insured person.
        /// </summary>
        private bool ActualizarNino()
        {
            bool x = false;
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            ninoDto.StartNullDto();
            ninoDto.sCURPNino = inscripcionDto.sCURPNino;
            ninoDto.siCveEstatus = inscripcionDto.iCveEstatus;
            x = ninoDao.UPDATE_NINO(ninoDto);
            return x;
        }

        /// <summary>
        /// Holds a list only after the status-1 branch has run; before that it is null.
        /// </summary>
        public List<BELDETOR.Dto.DocumentoDto> GetResultDocuementos()
        {

            return listDocumentoDto;
        }
        public List<BELDETOR.Dto.PersonaAutorizadaDto>  GetResultPersonaAturizada()
        {

            return listPersonaAutorizadaDto;
        }
        public List<SalaNinoExtendedDto> GetResultCambioSala()
        {

            return listSalaNinoExtendedDto;
        }
        /// <summary>
        /// Returns the same flag that PerformOperation returned.
        /// </summary>
        public bool GetResult()
        {
            return exitoConsultarSolicitud;
        }
        #endregion
    }
}
