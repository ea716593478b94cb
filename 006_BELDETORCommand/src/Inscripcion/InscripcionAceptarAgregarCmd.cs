/*
 * Registers a new enrollment request inside one transaction. PerformOperation first runs
 * ValidaSolicitud, and it writes nothing when that returns false. It then upserts the insured
 * person, the child and the employer link, inserting a record when its lookup returns null and
 * updating it otherwise. Next it inserts the request under a newly created folio. For a request
 * with status 2, it calls UPDATE_SALA_DISP_AUTORIZADA on the room computed for the child. The
 * caller's DTOs are used directly, so values set here, such as the folio, are visible to the
 * caller afterwards.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionAceptarAgregarCmd : AbstractCmd
    {
        public event Alert Alerta;
        public delegate void Alert(String sMensaje);
        private AseguradoDto aseguradoDto = new AseguradoDto();
        private NinoDto ninoDto = new NinoDto();
        private EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
        private SolicitudDto solicitudDto = new SolicitudDto();
        private SalaNinoDto salaNinoDto = new SalaNinoDto();
        private List<SalaNinoDto> listSalaNinoDto = new List<SalaNinoDto>();

        /// <summary>
        /// Stores the caller's DTO references as they are, so the field initializers above are
        /// always replaced. PerformOperation later writes sCveEstadoCivil and dcFolio onto these
        /// same objects.
        /// </summary>
        public InscripcionAceptarAgregarCmd(AseguradoDto asegDto, NinoDto ninDto, EmpresaAseguradoDto empAseguradoDto, SolicitudDto solDto)
        {
            aseguradoDto = asegDto;
            ninoDto = ninDto;
            empAsegDto = empAseguradoDto;
            solicitudDto = solDto;
            this.bIsEncrypted = true;
         }

        protected override String GetName()
        {
            return "InscripcionAceptarAgregarCmd";
        }

        protected override String GetArgumentString()
        {
            return "";
        }
        /// <summary>
        /// Returning true marks the command as transactional. Every DAO in this class is built on
        /// the inherited sqlConnection and sqlTransaction, so all the reads and writes share that
        /// transaction.
        /// </summary>
        protected override bool IsTransactional()
        {
            return true;
        }

        /// <summary>
        /// Always passes. The real checks run in ValidaSolicitud, which is called at the start of
        /// PerformOperation.
        /// </summary>
        protected override bool IsValidInput()
        {            
            return true;
        }

        protected override bool PerformOperation()
        {
            bool bIsPerformed = false;
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            EmpresaAseguradoDao empAsegDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            AseguradoDto aseguradoDtoTemp = new AseguradoDto();
            NinoDto ninoDtoTemp = new NinoDto();
            EmpresaAseguradoDto empAsegDtoTemp = new EmpresaAseguradoDto();
            UnidadConvenioDto unidadConvenioDto = new UnidadConvenioDto();
            UnidadConvenioDao unidadConvenioDao = new UnidadConvenioDao(sqlConnection, sqlTransaction);

            // The assignment inside the condition stores the validation result. When validation
            // fails, the method returns false without touching the database.
            if (bIsPerformed = ValidaSolicitud())
            {

                // Each step below is combined into bIsPerformed, so the value returned is false
                // when any call made fails.
                aseguradoDtoTemp = aseguradoDao.GET_ASEGURADO_BY_NSS(aseguradoDto);
                // Forces the marital status code to "00" on the caller's DTO before either the
                // update or the insert, replacing whatever value was passed in.
                aseguradoDto.sCveEstadoCivil = "00";
                if (aseguradoDtoTemp != null)
                    bIsPerformed &= aseguradoDao.UPDATE_ASEGURADO(aseguradoDto);
                else
                    bIsPerformed &= aseguradoDao.INSERT_ASEGURADO(aseguradoDto);


                // The child is looked up by CURP and is updated when found or inserted when
                // absent, the same pattern as the NSS lookup above.
                ninoDtoTemp = ninoDao.GET_NINO_BY_CURP(ninoDto);
                if (ninoDtoTemp != null)
                    bIsPerformed &= ninoDao.UPDATE_NINO(ninoDto);
                else
                    bIsPerformed &= ninoDao.INSERT_NINO(ninoDto);


                empAsegDtoTemp = empAsegDao.GET_EMPRESA_ASEGURADO_BY_NSS(empAsegDto);
                if (empAsegDtoTemp != null)
                    bIsPerformed &= empAsegDao.UPDATE_EMPRESA_ASEGURADO(empAsegDto);
                else
                    bIsPerformed &= empAsegDao.INSERT_EMPRESA_ASEGURADO(empAsegDto);

                // The folio must be assigned before INSERT_SOLICITUD. Convert.ToInt32 throws if
                // the OID value can't be converted or doesn't fit in an Int32.
                solicitudDto.dcFolio = Convert.ToInt32(solicitudDao.CREATE_OID(solicitudDto));
                bIsPerformed &= solicitudDao.INSERT_SOLICITUD(solicitudDto);

                /*Descontar la disponibilidad de la sala en caso de autorización*/
                if (solicitudDto.iCveEstatus == 2)
                {
                    // This block runs only for status 2. It computes the child's room and then
                    // updates that room's authorized availability.
                    SalaDao sd = new SalaDao(sqlConnection, sqlTransaction);
                    SalaNinoDao snd = new SalaNinoDao(sqlConnection, sqlTransaction);
                    SalaDto salaDto = new SalaDto();

                    BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto salaNinoNew = new BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto();
                    salaNinoNew.sCveDelegacion = Constants.gsCveDelegacion;
                    salaNinoNew.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                    // The cast requires a birth date; a null dFechaNacimiento throws here.
                    salaNinoNew.dFechaNacimiento = (DateTime)ninoDto.dFechaNacimiento;
                    salaNinoNew.sCURPNino = ninoDto.sCURPNino;

                    // Only sCveNumeroSala is taken from the computed room. The lookup is keyed by
                    // delegation, unit, birth date and CURP.
                    salaDto.sCveNumeroSala = snd.GET_CALCULA_SALA_NINO_SOLICITUD(salaNinoNew).sCveNumeroSala;
                    salaDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                    salaDto.sCveDelegacion = Constants.gsCveDelegacion;
                    bIsPerformed &= sd.UPDATE_SALA_DISP_AUTORIZADA(salaDto);

                }

            }
            return bIsPerformed;
        }
        /// <summary>
        /// Checks every rule instead of stopping at the first failure, so several validation errors
        /// can be added in one call. It returns false if any check fails.
        /// </summary>
        private bool ValidaSolicitud()
        {
            bool bIsValido = true;
            long iNumDeSol = 0;
            SolicitudDao solDao = new SolicitudDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            ModalidadAseguramientoDao modAsegDao = new ModalidadAseguramientoDao(sqlConnection, sqlTransaction);
            NinoDto ninoDtoTemp = new NinoDto();
            ModalidadAseguramientoDto modAsegDto = new ModalidadAseguramientoDto();
            // The child's status is checked only when this count is above zero. With a count of
            // zero, the child lookup is skipped entirely.
            iNumDeSol = solDao.COUNT_NOT_ESTATUS_CURSO(solicitudDto);
            if (iNumDeSol > 0)
            {
                ninoDtoTemp = ninoDao.GET_NINO_BY_CURP(ninoDto);    
                if (ninoDtoTemp != null)
                {
                    // Statuses 1, 2 and 3 each add the error shown and reject the request. Any
                    // other status value passes.
                    if (ninoDtoTemp.siCveEstatus == 1)
                    {
                        AddValidationError("No se puede registrar la solicitud porque el niño tiene una solicitud pendiente.");
                        bIsValido = false;
                    }
                    if (ninoDtoTemp.siCveEstatus == 2)
                    {
                        AddValidationError("No se puede registrar la solicitud porque el niño tiene una solicitud en trámite.");
                        bIsValido = false;
                    }
                    if (ninoDtoTemp.siCveEstatus == 3) 
                    {
                        AddValidationError("No se puede registrar la solicitud porque el niño está inscrito.");
                        bIsValido = false;
                    }
                }
                else
                {
                    // A positive count with no child found for the CURP is also treated as
                    // invalid.
                    AddValidationError("No se pudo obtener el estatus del niño.");
                    bIsValido = false;
                }                
            }

            //Validación de Modalidad de Aseguramiento
            modAsegDto.sCveModalidad = empAsegDto.sCveModalidad;
            // The modality check always runs and uses the employer link's sCveModalidad. A null
            // lookup result means the modality is unknown.
            modAsegDto = modAsegDao.GET_MODALIDADA_BY_CVEMODALIDAD(modAsegDto);
            if (modAsegDto == null)
            {
                AddValidationError("Modalidad inválida, verifique el número de registro patronal.");
                bIsValido = false;
            }
            return bIsValido;
        }
    }
}
