/*
 * Records a new enrollment request together with the insured person, the child and the employer
 * link, after checking the child's current status and the employer's modality. PerformOperation
 * first calls ValidaSolicitud, which adds validation errors and returns false instead of throwing.
 * When validation passes, each of the three records is looked up and then updated if found or
 * inserted if not. A new id is generated and set as the request folio before the request is
 * inserted. When the request status is Aceptado, a room is calculated for the child and that
 * room's authorized availability is updated, all through DAOs that share sqlConnection and
 * sqlTransaction.
 */
using System;
using System.Collections.Generic;

using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Framework.Dto;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionAceptarAgregarCmd : AbstractCmd
    {
        public delegate void Alert(string sMensaje);
        public event Alert Alerta;
        AseguradoDto aseguradoDto = new AseguradoDto();
        NinoDto ninoDto = new NinoDto();
        EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
        SolicitudDto solicitudDto = new SolicitudDto();
        SalaNinoDto salaNinoDto = new SalaNinoDto();
        List<SalaNinoDto> listSalaNinoDto = new List<SalaNinoDto>();

        /// <summary>
        /// Keeps the caller's DTOs by reference and replaces the default instances from the field
        /// initializers. PerformOperation later writes sCveEstadoCivil and dcFolio into these
        /// objects, so the caller's objects carry those values afterward.
        /// </summary>
        public InscripcionAceptarAgregarCmd(AseguradoDto asegDto, NinoDto ninDto, EmpresaAseguradoDto empAseguradoDto, SolicitudDto solDto)
        {
            this.aseguradoDto = asegDto;
            this.ninoDto = ninDto;
            this.empAsegDto = empAseguradoDto;
            this.solicitudDto = solDto;

            bIsEncrypted = true; //Data is sensitive and needs to be Encrypted
        }

        protected override String GetName() { return "InscripcionAceptarAgregarCmd"; }

        protected override String GetArgumentString() { return ""; }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput() { return true; }

        protected override bool PerformOperation()
        {
            bool bRes = false;
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            EmpresaAseguradoDao empresaAseguradoDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);

            AseguradoDto validaAseguradoDto = new AseguradoDto();
            NinoDto validaNinoDto = new NinoDto();
            EmpresaAseguradoDto validaEmpAsegDto = new EmpresaAseguradoDto();

            UnidadConvenioDto convenioDto = new UnidadConvenioDto();
            UnidadConvenioDao convenioDao = new UnidadConvenioDao(sqlConnection, sqlTransaction);

            // The assignment stores the validation result in bRes. A rejected request therefore
            // returns false without any write, and each later step can only lower the flag with
            // &=.
            if (bRes = ValidaSolicitud())
            {
                validaAseguradoDto = aseguradoDao.GET_ASEGURADO_BY_NSS(aseguradoDto);
                // The marital status code is overwritten after the lookup. The NSS search uses the
                // caller's record, but whichever write follows stores "00".
                this.aseguradoDto.sCveEstadoCivil = "00";
                if (validaAseguradoDto != null)
                {                    
                    bRes &= aseguradoDao.UPDATE_ASEGURADO(this.aseguradoDto);
                }
                else
                {
                    bRes &= aseguradoDao.INSERT_ASEGURADO(this.aseguradoDto);
                }


                validaNinoDto = ninoDao.GET_NINO_BY_CURP(this.ninoDto);
                if (validaNinoDto != null)
                {
                    bRes &= ninoDao.UPDATE_NINO(this.ninoDto);                    
                }
                else
                {
                    bRes &= ninoDao.INSERT_NINO(this.ninoDto);
                }
                

                validaEmpAsegDto = empresaAseguradoDao.GET_EMPRESA_ASEGURADO_BY_NSS(this.empAsegDto);
                if (validaEmpAsegDto != null)
                {
                    bRes &= empresaAseguradoDao.UPDATE_EMPRESA_ASEGURADO(this.empAsegDto);
                } else 
                {
                    bRes &= empresaAseguradoDao.INSERT_EMPRESA_ASEGURADO(this.empAsegDto);
                }


                // The generated id is converted to Int32 and placed on the request before
                // INSERT_SOLICITUD, so the inserted row carries it. Convert.ToInt32 throws if the
                // value cannot be converted, which ends the operation with an exception rather
                // than a false result.
                solicitudDto.dcFolio = Convert.ToInt32(solicitudDao.CREATE_OID(this.solicitudDto));
                // Each DAO call is combined into bRes, so a false result from any step is
                // returned.
                bRes &= solicitudDao.INSERT_SOLICITUD(solicitudDto);


                // Only an accepted request changes room availability; other statuses finish after
                // the request insert.
                if (this.solicitudDto.iCveEstatus == (int)Constants.EstadoSolicitudInscripcion.Aceptado)
                {
                    SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
                    SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
                    
                    SalaDto salaDto = new SalaDto();

                    BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto salaNinoFilter = new BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto();
                    salaNinoFilter.sCveDelegacion = Constants.gsCveDelegacion;
                    salaNinoFilter.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                    // dFechaNacimiento is nullable, so .Value throws InvalidOperationException
                    // when the child has no birth date.
                    salaNinoFilter.dFechaNacimiento = ninoDto.dFechaNacimiento.Value;
                    salaNinoFilter.sCURPNino = ninoDto.sCURPNino;
                    // The room is calculated from the unit constants, the birth date and the CURP.
                    // A null result makes the next line throw, because sCveNumeroSala is read from
                    // it.
                    SalaNinoDto salaCalculada = salaNinoDao.GET_CALCULA_SALA_NINO_SOLICITUD(salaNinoFilter);

                    salaDto.sCveNumeroSala = salaCalculada.sCveNumeroSala;
                    salaDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                    salaDto.sCveDelegacion = Constants.gsCveDelegacion;

                    bRes &= salaDao.UPDATE_SALA_DISP_AUTORIZADA(salaDto);
                }
            }

            return bRes;
        }        

        /// <summary>
        /// Collects every failing condition instead of stopping at the first one, so the caller can
        /// receive several validation messages at once. It returns false if any check failed.
        /// </summary>
        private Boolean ValidaSolicitud()
        {
            bool isValid = true;

            Int64 resultado = 0;

            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            ModalidadAseguramientoDao modalidadDao = new ModalidadAseguramientoDao(sqlConnection, sqlTransaction);
            NinoDto ninDto = new NinoDto();
            ModalidadAseguramientoDto modDto = new ModalidadAseguramientoDto();

            // The child's status is checked only when this count is above zero. With a count of
            // zero, the three status checks and the missing-child message are all skipped.
            resultado = solicitudDao.COUNT_NOT_ESTATUS_CURSO(solicitudDto);
            if (resultado > 0)
            {
                ninDto = ninoDao.GET_NINO_BY_CURP(ninoDto);
                if (ninDto != null)
                {
                    // These are three separate ifs, but a child has a single status code, so at
                    // most one of the three messages is added.
                    if (ninDto.siCveEstatus == (int)Constants.EstadoNino.PendienteInscribir)
                    {
                        AddValidationError("No se puede registrar la solicitud porque el niño tiene una solicitud pendiente.");
                        isValid = false;
                    }

                    if (ninDto.siCveEstatus == (int)Constants.EstadoNino.EnProceso)
                    {
                        AddValidationError("No se puede registrar la solicitud porque el niño tiene una solicitud en trámite.");
                        isValid = false;
                    }

                    if (ninDto.siCveEstatus == (int)Constants.EstadoNino.Inscrito)
                    {
                        AddValidationError("No se puede registrar la solicitud porque el niño está inscrito.");
                        isValid = false;
                    }
                }
                else 
                {
                    AddValidationError("No se pudo obtener el estatus del niño.");
                    isValid = false;
                }
            }

            // The modality check runs regardless of the earlier result, so a request can fail with
            // a status message and a modality message together.
            modDto.sCveModalidad = empAsegDto.sCveModalidad;
            modDto = modalidadDao.GET_MODALIDADA_BY_CVEMODALIDAD(modDto);
            if(modDto == null)
            {
                AddValidationError("Modalidad inválida, verifique el número de registro patronal.");
                isValid = false;
            }

            return isValid;
        }

    }
}
