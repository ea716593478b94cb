/*
 * Runs the inscription commands on top of AbstractCmd. Each class takes its input DTO in the
 * constructor and, inside PerformOperation, builds DAOs on the inherited sqlConnection and
 * sqlTransaction. It stores what they return in fields and exposes them through getters, so a
 * getter only holds data after PerformOperation has run. The state-change command is the only one
 * reporting itself as transactional; for status 1 it only reads documents and authorized persons,
 * and otherwise it runs a fixed chain of writes that stops at the first DAO call returning false.
 * The list searches return true only for a non-empty list, while the three single-record lookups
 * always return true.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Exception;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Command;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
    /// <summary>
    /// Changes the status of a request and applies the same status value to the insured person and
    /// the child, or, when the status is 1, only collects the child's documents and authorized
    /// persons without writing anything.
    /// </summary>
    public class InscripcionCambiarEstadoSolicitudCmd:AbstractCmd
    {
        private InscripcionDto inscripcionDto;
        private AseguradoDto aseguradoDto;
        private BitacoraDto bitacoraDto;
        /// <summary>
        /// Filled only by DocumentosCompletos on the status-1 path and read back through
        /// GetResultDocuementos; the write path never assigns it.
        /// </summary>
        private List<DocumentoDto> listDocumentoDto;
        private List<PersonaAutorizadaDto> listPersonaAutorizadaDto;
        /// <summary>
        /// Filled only by CambioSalaDto and read back through GetResultCambioSala.
        /// </summary>
        private List<SalaNinoExtendedDto> listSalaNinoExtendedDto;
        
        /// <summary>
        /// These instances are created once per command and reused as query arguments; each helper
        /// sets the fields it needs on them just before its DAO call.
        /// </summary>
        private DocumentoExtendedDto documentoExtendedDto = new DocumentoExtendedDto();
        private NinoResponsableDto ninoResponsableDto = new NinoResponsableDto();
        private SalaNinoDto salaNinoDto = new SalaNinoDto();
        /// <summary>
        /// Single outcome flag: set true by either branch of PerformOperation, returned by
        /// PerformOperation and exposed by GetResult. It starts false, so a write chain that stops
        /// early leaves it false.
        /// </summary>
        private bool exitoConsultarSolicitud = false;
        private SolicitudDto solicitudDto = new SolicitudDto();
        /// <summary>
        /// Holds the OID generated in InsertarBitacora, the same value written onto bitacoraDto
        /// before the insert.
        /// </summary>
        private String sOID = "";
        /// <summary>
        /// A separate DTO handed to UPDATE_ASEGURADO, so the asegurado passed to the constructor is
        /// only read, never sent to the update.
        /// </summary>
        private AseguradoDto aseguradoNullDto = new AseguradoDto();
        private NinoDto ninoDto = new NinoDto();

        /// <summary>
        /// Keeps the three input DTOs by reference and sets the inherited bIsEncrypted flag to
        /// true, as the other insured-data commands here do.
        /// </summary>
        public InscripcionCambiarEstadoSolicitudCmd(InscripcionDto dtoInscripcion, AseguradoDto dtoAsegurado, BitacoraDto dtoBitacora)
        {
            this.inscripcionDto = dtoInscripcion;
            this.aseguradoDto = dtoAsegurado;
            this.bitacoraDto = dtoBitacora;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionCambiarEstadoSolicitudCmd";
        }

        protected override string GetArgumentString()
        {
            // Calls ToString on all three constructor arguments, so none of them may be null when
            // this runs.
            return inscripcionDto.ToString() + aseguradoDto.ToString() + bitacoraDto.ToString();
        }

        protected override bool IsTransactional()
        {
            // The only command in this file that answers true. Every DAO in the write chain below
            // is built on the same inherited sqlConnection and sqlTransaction, so all five writes
            // share one transaction.
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            // Status 1 takes the read-only path: DocumentosCompletos always returns true, so its
            // result is not checked and the flag is set unconditionally. For example, iCveEstatus
            // = 1 fills both lists and yields true without touching the database state.
            if (inscripcionDto.iCveEstatus == 1)
            {
                this.DocumentosCompletos();
                exitoConsultarSolicitud = true;
            }
            else 
            {
                // Any other status runs the writes in a fixed order: request, log, insured person,
                // child, room availability. Each step runs only if the previous one returned true.
                // For example, if InsertarBitacora returns false, the insured person, child and
                // room updates never run and the flag stays false.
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
           

            if (!exitoConsultarSolicitud)
            {
                // A single generic message is recorded whichever step failed, so the caller cannot
                // tell from it which write returned false.
                AddValidationError("Error al intertar cambiar el estado de la Solicitud.");
            }

            return exitoConsultarSolicitud;
        }
        //ACTUALIZAR DISPONIBILIDAD DE SALA AUTORIZADA
        private bool ActualizaDisponibilidadSalas()
        {
            bool exito = false;

            // The room is identified by three keys taken from the inscription: delegation, unit
            // number and room number. The DAO's boolean is returned unchanged and is the last link
            // of the write chain.
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            SalaDto salaDto = new SalaDto();
            salaDto.sCveDelegacion = inscripcionDto.sCveDelegacion;
            salaDto.sCveNumeroUnidad = inscripcionDto.sCveNumUnidad;
            salaDto.sCveNumeroSala = inscripcionDto.sCveNumeroSala;
            exito = salaDao.UPDATE_SALA_DISP_AUTORIZADA(salaDto);
            return exito;
        }
        private bool DocumentosCompletos() 
        {
            // exito is never changed after this line, so the method always returns true. Only the
            // two lists it fills carry its result.
            bool exito = true;
           
            DocumentoDao documentoDao = new DocumentoDao(sqlConnection, sqlTransaction);
            NinoResponsableDao ninoResponsableDao = new NinoResponsableDao(sqlConnection, sqlTransaction);

            //Consulta documentación para entregar con base a CURP Nino
            documentoExtendedDto.sCURPNino = inscripcionDto.sCURPNino;
            // The disability flag is passed to the document search together with the child's CURP.
            documentoExtendedDto.bDiscapacidad = inscripcionDto.bDiscapacidad;
            listDocumentoDto = documentoDao.SEARCH_DOCUMENTOS_ENTREGAR(documentoExtendedDto);

            //Se obtiene los datos de los autorizados
            ninoResponsableDto.sCURPNino = inscripcionDto.sCURPNino;
            // Authorized persons are looked up by the child's CURP alone, reusing the
            // ninoResponsableDto field.
            listPersonaAutorizadaDto = ninoResponsableDao.SEARCH_AUTORIZADOS_BY_CURP(ninoResponsableDto);

            return exito;
        }
        /// <summary>
        /// Searches room assignments by entry month and room number, stores the rows in
        /// listSalaNinoExtendedDto, and returns true only when at least one row comes back; an
        /// empty list gives false.
        /// </summary>
        private bool CambioSalaDto()  
        {
            bool exito = false;
            //Buscar Sala aginada

            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            salaNinoDto.sMesIngreso = inscripcionDto.sMesIngreso;
            salaNinoDto.sCveNumeroSala = inscripcionDto.sCveNumeroSala;
            listSalaNinoExtendedDto = salaNinoDao.SEARCH_CAMBIO_SALA(salaNinoDto);
            if (listSalaNinoExtendedDto.Count > 0)//Si hay valores en la consulta es que existe un cambio vigente
            {
                exito = true;
            }
            else 
            {
                exito = false;
            }
            
            return exito;
        }
        //Este Metodo actualiza solicitud
        private bool ActualizarSolicitud()
        {
            bool exito = false;
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            // The reused solicitudDto is passed through StartNullDto before any field is assigned.
            // ActualizarAsegurado and ActualizarNino follow the same reset-then-fill order with
            // their own DTOs.
            solicitudDto.StartNullDto();
            // Year plus folio select the request. The status copied next is the same iCveEstatus
            // later written to the insured person and the child.
            solicitudDto.siAnio = inscripcionDto.siAnio;
            solicitudDto.dcFolio = inscripcionDto.dcFolio;
            solicitudDto.iCveEstatus = new Nullable<short>(inscripcionDto.iCveEstatus);
            solicitudDto.dFechaProbableInscripcion = inscripcionDto.dFechaProbableInscripcion;
            // The processing date is taken from the local clock at the moment of the update, not
            // from the inscription.
            solicitudDto.dFechaTramite = DateTime.Now;
            solicitudDto.bDiscapacidad = inscripcionDto.bDiscapacidad;

            bool sbDiscapacidad = solicitudDto.bDiscapacidad == true;

            // Only a flag equal to true stores the inscription's room number as the disability
            // room. In every other case the field is explicitly set to null.
            if (sbDiscapacidad == true)//guarda sala en discapacidad
            {
                solicitudDto.sCveNumeroSalaDiscapacidad = inscripcionDto.sCveNumeroSala;
            }
            else 
            {
                solicitudDto.sCveNumeroSalaDiscapacidad = null;
            }

            // Its boolean result decides whether PerformOperation goes on to insert the log entry.
            exito = solicitudDao.UPDATE_SOLICITUD(solicitudDto);
            return exito;
        }
        private bool InsertarBitacora()
        {
            bool exito = false;
            BitacoraDao bitacoraDao = new BitacoraDao(sqlConnection, sqlTransaction);


            //Generar el OID
            this.sOID = bitacoraDao.CREATE_OID();
            // A new OID is requested from the DAO on every call and written onto bitacoraDto
            // before the insert, so each successful run logs under a fresh identifier.
            bitacoraDto.sOIDBitacora = sOID;
            exito = bitacoraDao.INSERT_BITACORA(bitacoraDto);
            return exito;

        }
        //este metodo actualiza el estado en asegurado
        private bool ActualizarAsegurado()
        {
            bool exito = false;
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            // The insured person is matched by the NSS from the constructor's asegurado. Its
            // status comes from the inscription, and its bVerificarDerecho flag is copied from the
            // caller's asegurado.
            aseguradoNullDto.StartNullDto();
            aseguradoNullDto.sNSS = aseguradoDto.sNSS;
            aseguradoNullDto.siCveEstatus = new Nullable<short>(inscripcionDto.iCveEstatus);
            aseguradoNullDto.bVerificarDerecho= aseguradoDto.bVerificarDerecho;
            exito = aseguradoDao.UPDATE_ASEGURADO(aseguradoNullDto);
            return exito;
        }
        private bool ActualizarNino()
        {
            bool exito = false;
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            ninoDto.StartNullDto();
            // The child is matched by the inscription's CURP and receives the same status value as
            // the request and the insured person.
            ninoDto.sCURPNino = inscripcionDto.sCURPNino;
            ninoDto.siCveEstatus = new Nullable<short>(inscripcionDto.iCveEstatus);
            exito = ninoDao.UPDATE_NINO(ninoDto);
            return exito;
        }

        /// <summary>
        /// Returns the list filled on the status-1 path; after a write-path run it holds whatever
        /// it held before, which is nothing for a fresh command.
        /// </summary>
        public List<DocumentoDto> GetResultDocuementos()
        {
            return this.listDocumentoDto;
        }
        /// <summary>
        /// Returns the authorized persons loaded by DocumentosCompletos, under the same status-1
        /// condition as the documents.
        /// </summary>
        public List<PersonaAutorizadaDto> GetResultPersonaAturizada()
        {
            return this.listPersonaAutorizadaDto;
        }
        public List<SalaNinoExtendedDto> GetResultCambioSala()
        {
            return this.listSalaNinoExtendedDto;
        }
        /// <summary>
        /// Returns the same flag PerformOperation returned, so true means either the status-1
        /// lookup ran or every write succeeded.
        /// </summary>
        public bool GetResult()
        {
            return this.exitoConsultarSolicitud;
        }
    }

    /// <summary>
    /// Looks up an insured person and their employer record by NSS, in two independent queries
    /// outside any transaction.
    /// </summary>
    public class InscripcionBuscarAseguradoCmd : AbstractCmd
    {
        private AseguradoDto aseguradoDto;
        /// <summary>
        /// Both result fields are whatever the DAOs return; PerformOperation does not inspect them.
        /// </summary>
        private AseguradoDto resultAseguradoDto;
        private EmpresaAseguradoDto resultEmpresaAseguradoDto;
        private EmpresaAseguradoDto empresaAseguradoDto = new EmpresaAseguradoDto();

        public InscripcionBuscarAseguradoCmd(AseguradoDto dto)
        {
            this.aseguradoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarAseguradoCmd";
        }

        protected override string GetArgumentString()
        {
            return aseguradoDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }
        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            // valid is never changed, so this command reports success even when neither lookup
            // finds anything. Callers must check the returned DTOs themselves.
            bool valid = true;

            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            EmpresaAseguradoDao empresaAseguradoDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);

            resultAseguradoDto = aseguradoDao.GET_ASEGURADO_BY_NSS(aseguradoDto);
            // The employer lookup gets its own DTO carrying only the NSS copied from the input, so
            // no other field of the input asegurado is passed to it.
            empresaAseguradoDto.sNSS = aseguradoDto.sNSS;
            resultEmpresaAseguradoDto = empresaAseguradoDao.GET_EMPRESA_ASEGURADO_BY_NSS(empresaAseguradoDto);

            return valid;
        }

        public AseguradoDto GetResultAsegurado()
        {
            return resultAseguradoDto;
        }

        public EmpresaAseguradoDto GetResultEmpresaAsegurado()
        {
            return resultEmpresaAseguradoDto;
        }
    }

    /// <summary>
    /// Loads the delegation catalog and reports whether it has at least one entry.
    /// </summary>
    public class InscripcionBuscarDelegacionCmd : AbstractCmd
    {
        private DelegacionDto delegacionDto;
        private List<DelegacionDto> listDelegacionDto;

        public InscripcionBuscarDelegacionCmd(DelegacionDto dto)
        {
            this.delegacionDto = dto;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarDelegacionCmd";
        }

        protected override string GetArgumentString()
        {
            return delegacionDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool valid = false;

            DelegacionDao delegacionDao = new DelegacionDao(sqlConnection, sqlTransaction);
            // SEARCH_DELEGACION takes no argument, so the result is the same whatever the
            // constructor DTO holds. That DTO only feeds GetArgumentString.
            listDelegacionDto = delegacionDao.SEARCH_DELEGACION();
            // An empty catalog makes PerformOperation return false, while GetResult still returns
            // the empty list.
            if (listDelegacionDto.Count > 0)
                valid = true;
            else
                valid = false;

            return valid;
        }

        public List<DelegacionDto> GetResult()
        {
            return listDelegacionDto;
        }
    }

    /// <summary>
    /// Loads the federal entity catalog and reports whether it has at least one entry.
    /// </summary>
    public class InscripcionBuscarEntidadFederativaCmd : AbstractCmd
    {
        private EntidadFederativaDto entidadFederativaDto;
        private List<EntidadFederativaDto> listEntidadFederativaDto;

        public InscripcionBuscarEntidadFederativaCmd(EntidadFederativaDto dto)
        {
            this.entidadFederativaDto = dto;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarEntidadFederativaCmd";
        }

        protected override string GetArgumentString()
        {
            return entidadFederativaDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }


        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool valid = false;

            EntidadFederativaDao entidadFederativaDao = new EntidadFederativaDao(sqlConnection, sqlTransaction);
            // The search takes no filter; the constructor DTO only appears in GetArgumentString. A
            // non-empty list gives true, and an empty one gives false.
            listEntidadFederativaDto = entidadFederativaDao.SEARCH_ENTIDAD_FEDERATIVA();
            if (listEntidadFederativaDto.Count > 0)
                valid = true;
            else
                valid = false;

            return valid;
        }

        public List<EntidadFederativaDto> GetResult()
        {
            return listEntidadFederativaDto;
        }
    }

    /// <summary>
    /// Loads the marital status catalog and reports whether it has at least one entry.
    /// </summary>
    public class InscripcionBuscarEstadoCivilCmd : AbstractCmd
    {
        private EstadoCivilDto estadoCivilDto;
        private List<EstadoCivilDto> listEstadoCivilDto;

        public InscripcionBuscarEstadoCivilCmd(EstadoCivilDto dto)
        {
            this.estadoCivilDto = dto;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarEstadoCivilCmd";
        }

        protected override string GetArgumentString()
        {
            return estadoCivilDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }


        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool valid = false;

            EstadoCivilDao estadoCivilDao = new EstadoCivilDao(sqlConnection, sqlTransaction);
            // Same pattern as the other catalogs: unfiltered search, true only when at least one
            // row comes back.
            listEstadoCivilDto = estadoCivilDao.SEARCH_ESTADO_CIVIL();
            if (listEstadoCivilDto.Count > 0)
                valid = true;
            else
                valid = false;

            return valid;
        }

        public List<EstadoCivilDto> GetResult()
        {
            return listEstadoCivilDto;
        }
    }

    /// <summary>
    /// Fetches a child by CURP together with the insured person linked to them by NSS.
    /// </summary>
    public class InscripcionBuscarFotoCmd : AbstractCmd
    {
        /// <summary>
        /// Reused as the argument for the insured-person lookup; only its sNSS is set before the
        /// call.
        /// </summary>
        private AseguradoDto aseguradoDto = new AseguradoDto();
        private NinoDto ninoDto;
        private NinoDto resultNinoDto;
        private AseguradoDto resultAseguradoDto;

        public InscripcionBuscarFotoCmd(NinoDto dto)
        {
            this.ninoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarFotoCmd";
        }

        protected override string GetArgumentString()
        {
            return ninoDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }
        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            // valid never changes, so this command returns true even when a lookup finds no
            // record.
            bool valid = true;

            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);

            resultNinoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);
            // The NSS comes from the input child DTO, not from the child just loaded. The caller
            // must therefore supply both CURP and NSS for the second lookup to match.
            aseguradoDto.sNSS = ninoDto.sNSS;
            resultAseguradoDto = aseguradoDao.GET_ASEGURADO_BY_NSS(aseguradoDto);

            return valid;
        }

        public NinoDto GetResultNino()
        {
            return resultNinoDto;
        }

        public AseguradoDto GetResultAsegurado()
        {
            return resultAseguradoDto;
        }
    }

    /// <summary>
    /// Fetches one insurance modality by its key.
    /// </summary>
    public class InscripcionBuscarModalidadCmd : AbstractCmd
    {
        private ModalidadAseguramientoDto modalidadDto;
        private ModalidadAseguramientoDto resultModalidadDto;

        public InscripcionBuscarModalidadCmd(ModalidadAseguramientoDto dto)
        {
            this.modalidadDto = dto;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarModalidadCmd";
        }

        protected override string GetArgumentString()
        {
            return modalidadDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }
        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            // The command reports success whatever the DAO returns; GetResultModalidad gives the
            // caller the record, or whatever the DAO returned when nothing matched.
            bool valid = true;

            ModalidadAseguramientoDao modalidadDao = new ModalidadAseguramientoDao(sqlConnection, sqlTransaction);

            resultModalidadDto = modalidadDao.GET_MODALIDADA_BY_CVEMODALIDAD(modalidadDto);

            return valid;
        }

        public ModalidadAseguramientoDto GetResultModalidad()
        {
            return resultModalidadDto;
        }
    }

    /// <summary>
    /// Searches municipalities using the constructor DTO as the filter and reports whether any
    /// matched.
    /// </summary>
    public class InscripcionBuscarMunicipioCmd : AbstractCmd
    {
        private MunicipioDto municipioDto;
        private List<MunicipioDto> listMunicipioDto;

        public InscripcionBuscarMunicipioCmd(MunicipioDto dto)
        {
            this.municipioDto = dto;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarMunicipioCmd";
        }

        protected override string GetArgumentString()
        {
            return municipioDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }


        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool valid = false;

            MunicipioDao municipioDao = new MunicipioDao(sqlConnection, sqlTransaction);
            // Unlike the catalog commands, this search passes the input DTO to the DAO, so its
            // fields decide which rows come back. An empty list gives false.
            listMunicipioDto = municipioDao.SEARCH_MUNICIPIO(municipioDto);
            if (listMunicipioDto.Count > 0)
                valid = true;
            else
                valid = false;

            return valid;
        }

        public List<MunicipioDto> GetResult()
        {
            return listMunicipioDto;
        }
    }

    /// <summary>
    /// Loads the relationship catalog and reports whether it has at least one entry.
    /// </summary>
    public class InscripcionBuscarParentescoCmd : AbstractCmd
    {
        private ParentescoDto parentescoDto;
        private List<ParentescoDto> listParentescoDto;

        public InscripcionBuscarParentescoCmd(ParentescoDto dto)
        {
            this.parentescoDto = dto;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarParentescoCmd";
        }

        protected override string GetArgumentString()
        {
            return parentescoDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }


        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool valid = false;

            ParentescoDao parentescoDao = new ParentescoDao(sqlConnection, sqlTransaction);
            // The search takes no argument; the constructor DTO only feeds GetArgumentString. A
            // non-empty list gives true.
            listParentescoDto = parentescoDao.SEARCH_PARENTESCO();
            if (listParentescoDto.Count > 0)
                valid = true;
            else
                valid = false;

            return valid;
        }

        public List<ParentescoDto> GetResult()
        {
            return listParentescoDto;
        }
    }

    /// <summary>
    /// Searches rooms with the constructor DTO as the filter and sets the inherited bIsEncrypted
    /// flag, like the other commands handling insured or child data.
    /// </summary>
    public class InscripcionBuscarSalaCmd : AbstractCmd
    {
        private SalaExtendedDto salaExtendedDto;
        private List<SalaExtendedDto> listSalaExtendedDto;

        public InscripcionBuscarSalaCmd(SalaExtendedDto dto)
        {
            this.salaExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarSalaCmd";
        }

        protected override string GetArgumentString()
        {
            return salaExtendedDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }
        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool valid = false;

            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            // The extended DTO is passed through unchanged to SEARCH_SALA. A non-empty result
            // gives true, and an empty one gives false.
            listSalaExtendedDto = salaDao.SEARCH_SALA(salaExtendedDto);
            if (listSalaExtendedDto.Count > 0)
                valid = true;
            else
                valid = false;

            return valid;
        }

        public List<SalaExtendedDto> GetResult()
        {
            return listSalaExtendedDto;
        }
    }

    /// <summary>
    /// Searches children's requests with the given extended DTO as the filter.
    /// </summary>
    public class InscripcionBuscarSolicitudNinoCmd : AbstractCmd
    {
        private SolicitudExtendedDto solicitudExtendedDto;
        private List<SolicitudExtendedDto> listSolicitudExtendedDto;

        public InscripcionBuscarSolicitudNinoCmd(SolicitudExtendedDto dto)
        {
            this.solicitudExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarSolicitudNinoCmd";
        }

        protected override string GetArgumentString()
        {
            return solicitudExtendedDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }
        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool valid = false;

            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            // The whole input DTO is the query argument. An empty result makes PerformOperation
            // return false, and GetResult still returns the list.
            listSolicitudExtendedDto = solicitudDao.SEARCH_SOLICITUD_NINOS(solicitudExtendedDto);
            if (listSolicitudExtendedDto.Count > 0)
                valid = true;
            else
                valid = false;

            return valid;
        }

        public List<SolicitudExtendedDto> GetResult()
        {
            return listSolicitudExtendedDto;
        }
    }

    /// <summary>
    /// Searches requests through SEARCH_SOLICITUD_INS_TRAM_PEN with the given extended DTO as the
    /// filter.
    /// </summary>
    public class InscripcionBuscarSolicitudInsTramPenCmd : AbstractCmd
    {
        private SolicitudExtendedDto solicitudExtendedDto;
        private List<SolicitudExtendedDto> listSolicitudExtendedDto;

        public InscripcionBuscarSolicitudInsTramPenCmd(SolicitudExtendedDto dto)
        {
            this.solicitudExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            // The reported name is InscripcionBuscarSolicitudPendienteCmd rather than the class
            // name.
            return "InscripcionBuscarSolicitudPendienteCmd";
        }

        protected override string GetArgumentString()
        {
            return solicitudExtendedDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }
        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool valid = false;

            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            // Same shape as the child-request search, only with a different DAO query: true only
            // when at least one request comes back.
            listSolicitudExtendedDto = solicitudDao.SEARCH_SOLICITUD_INS_TRAM_PEN(solicitudExtendedDto);
            if (listSolicitudExtendedDto.Count > 0)
                valid = true;
            else
                valid = false;

            return valid;
        }

        public List<SolicitudExtendedDto> GetResult()
        {
            return listSolicitudExtendedDto;
        }
    }

    /// <summary>
    /// Loads the shift catalog and reports whether it has at least one entry.
    /// </summary>
    public class InscripcionBuscarTurnoCmd : AbstractCmd
    {
        private TurnoDto turnoDto;
        private List<TurnoDto> listTurnoDto;

        public InscripcionBuscarTurnoCmd(TurnoDto dto)
        {
            this.turnoDto = dto;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarTurnoCmd";
        }

        protected override string GetArgumentString()
        {
            return turnoDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }


        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool valid = false;

            TurnoDao turnoDao = new TurnoDao(sqlConnection, sqlTransaction);
            // SEARCH_TURNO takes no filter. An empty catalog yields false together with an empty
            // list from GetResult.
            listTurnoDto = turnoDao.SEARCH_TURNO();
            if (listTurnoDto.Count > 0)
                valid = true;
            else
                valid = false;

            return valid;
        }

        public List<TurnoDto> GetResult()
        {
            return listTurnoDto;
        }
    }

    /// <summary>
    /// Lists medical units for the delegation described by the constructor DTO.
    /// </summary>
    public class InscripcionBuscarUnidadMedicaCmd : AbstractCmd
    {
        private UnidadMedicaDto unidadMedicaDto;
        private List<UnidadMedicaDto> listUnidadMedicaDto;

        public InscripcionBuscarUnidadMedicaCmd(UnidadMedicaDto dto)
        {
            this.unidadMedicaDto = dto;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarUnidadMedicaCmd";
        }

        protected override string GetArgumentString()
        {
            return unidadMedicaDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }


        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool valid = false;

            UnidadMedicaDao unidadMedicaDao = new UnidadMedicaDao(sqlConnection, sqlTransaction);
            // The input DTO is the filter for SEARCH_UNIDAD_MEDICA_BY_DELEGACION. For example, a
            // delegation with no units gives an empty list and PerformOperation returns false.
            listUnidadMedicaDto = unidadMedicaDao.SEARCH_UNIDAD_MEDICA_BY_DELEGACION(unidadMedicaDto);
            if (listUnidadMedicaDto.Count > 0)
                valid = true;
            else
                valid = false;

            return valid;
        }

        /// <summary>
        /// Holds the list from the last PerformOperation run, and is unset before the first run.
        /// </summary>
        public List<UnidadMedicaDto> GetResult()
        {
            return listUnidadMedicaDto;
        }
    }
}
