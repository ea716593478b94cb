/*
 * Collects the data for a certification report by running five lookups in a fixed chain, and any
 * lookup that gets null back stops the chain. BuscarMenor finds the child's header by CURP. The
 * delegation, subdelegation, employer record keyed by the child's NSS, and unit are then fetched
 * in that order, each into its own result field read by a matching getter. Lookup keys come from
 * the caller's SolicitudExtendedDto and are copied into request DTOs this class owns. No
 * validation message is added, so the false return is the only failure signal.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using System.Data.Common;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Expediente
{
    /// <summary>
    /// ExpGeneraReporteCertificacionCmd
    /// </summary>
    public class ExpGeneraReporteCertificacionCmd : AbstractCmd
    {
        /// <summary>
        /// Source of every lookup key: child CURP, delegation, subdelegation and unit number.
        /// </summary>
        private SolicitudExtendedDto solicitudExtendedDto;

        /// <summary>
        /// Each result field stays null until its lookup succeeds. When the chain stops early,
        /// every later field stays null.
        /// </summary>
        private NinoExtendedDto resultNinosExtendedDto;
        private DelegacionDto resultDelegacionDto;
        private SubdelegacionDto resultSubdelegacionDto;
        private EmpresaAseguradoDto resultEmpreasAseguradoDto;
        private UnidadDto resultUnidadDto;

        /// <summary>
        /// Request objects created once per command instance. Each lookup sets only the key fields
        /// it needs on its own object before calling the DAO.
        /// </summary>
        private ExamenMedicoDto examenMedicoDto = new ExamenMedicoDto();
        private DelegacionDto delegacionDto = new DelegacionDto();
        private SubdelegacionDto subdelegacionDto = new SubdelegacionDto();
        private EmpresaAseguradoDto empresaAseguradoDto = new EmpresaAseguradoDto();
        private UnidadDto unidadDto = new UnidadDto();

        /// <summary>
        /// ExpGeneraReporteCertificacionCmd
        /// </summary>
        /// <param name="dto">Parámetros de comunicación</param>
        public ExpGeneraReporteCertificacionCmd(SolicitudExtendedDto dto)
        {
            solicitudExtendedDto = dto;
            bIsEncrypted = true;
        }

        /// <inheritdoc />
        protected override string GetName()
        {
            // The reported name differs from the class name, so anything that matches commands by
            // name must use this string.
            return "InscripcionCertifiacionDeVigenciaCmd";
        }

        /// <inheritdoc />
        protected override string GetArgumentString()
        {
            return solicitudExtendedDto.ToString();
        }

        /// <inheritdoc />
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <inheritdoc />
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <inheritdoc />
        protected override bool PerformOperation()
        {
            bool retorno = false;

            // The order matters: BuscarRegistroPatronal reads the NSS from the child found by
            // BuscarMenor. For example, if GET_DELEGACION returns null, then subdelegation,
            // employer and unit are never queried and their getters return null, while
            // GetResultNino still returns the child.
            if (BuscarMenor())
            {
                if (BuscarDelegacion())
                {
                    if (BuscarSubdelegacion())
                    {
                        if (BuscarRegistroPatronal())
                        {
                            if (BuscarNombreDirectora())
                            {
                                retorno = true;
                            }
                        }
                    }
                }
            }
            return retorno;
        }

        private bool BuscarMenor()
        {
            bool retorno = false;

            ExamenMedicoDao examenMedicoDao
                = new ExamenMedicoDao(sqlConnection, sqlTransaction);

            // Only the CURP is set on the request. Its other fields keep the values of a freshly
            // constructed ExamenMedicoDto.
            examenMedicoDto.sCURPNino = solicitudExtendedDto.sCURPNino;
            resultNinosExtendedDto = examenMedicoDao.GET_HEADER_BY_CURP_NINO(examenMedicoDto);

            if (resultNinosExtendedDto != null)
            {
                retorno = true;
            }
            else
            {
                retorno = false;
            }

            return retorno;
        }

        private bool BuscarDelegacion()
        {
            bool retorno = false;


            DelegacionDao delegacionDao
                = new DelegacionDao(sqlConnection, sqlTransaction);

            // The delegation is looked up by its key alone.
            delegacionDto.sCveDelegacion = solicitudExtendedDto.sCveDelegacion;
            resultDelegacionDto = delegacionDao.GET_DELEGACION(delegacionDto);

            if (resultDelegacionDto != null)
            {
                retorno = true;
            }
            else
            {
                retorno = false;
            }

            return retorno;
        }

        private bool BuscarSubdelegacion()
        {
            bool retorno = false;

            SubdelegacionDao subdelegacionDao
                = new SubdelegacionDao(sqlConnection, sqlTransaction);

            // The subdelegation lookup needs both keys, delegation and subdelegation, copied from
            // the request.
            subdelegacionDto.sCveDelegacion = solicitudExtendedDto.sCveDelegacion;
            subdelegacionDto.sCveSubdelegacion = solicitudExtendedDto.sCveSubdelegacion;

            resultSubdelegacionDto = subdelegacionDao
                .GET_SUBDELEGACION(subdelegacionDto);

            if (resultSubdelegacionDto != null)
            {
                retorno = true;
            }
            else
            {
                retorno = false;
            }

            return retorno;
        }

        private bool BuscarRegistroPatronal()
        {
            bool retorno = false;

            EmpresaAseguradoDao empresaAseguradoDao
                = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);

            // The employer lookup takes sNSSN from the child record, not from the request. It
            // needs a non-null child result, which is why it runs only after BuscarMenor succeeds.
            empresaAseguradoDto.sNSS = resultNinosExtendedDto.sNSSN;

            resultEmpreasAseguradoDto = empresaAseguradoDao
                .GET_EMPRESA_ASEGURADO_BY_NSS(empresaAseguradoDto);

            if (resultEmpreasAseguradoDto != null)
            {
                retorno = true;
            }
            else
            {
                retorno = false;
            }

            return retorno;
        }

        private bool BuscarNombreDirectora()
        {
            bool retorno = false;

            UnidadDao unidadDao
                = new UnidadDao(sqlConnection, sqlTransaction);

            // The unit is keyed by delegation plus unit number, and the request's sNumeroUnidad
            // goes into sCveNumeroUnidad.
            unidadDto.sCveDelegacion = solicitudExtendedDto.sCveDelegacion;
            unidadDto.sCveNumeroUnidad = solicitudExtendedDto.sNumeroUnidad;

            resultUnidadDto = unidadDao.GET_UNIDAD_BY_KEY(unidadDto);

            if (resultUnidadDto != null)
            {
                retorno = true;
            }
            else
            {
                retorno = false;
            }

            return retorno;
        }
        /// <summary>
        /// GetResult
        /// </summary>
        /// <returns>Obtiene el resultado </returns>
        public NinoExtendedDto GetResultNino()
        {
            return resultNinosExtendedDto;
        }

        /// <summary>
        /// GetResult
        /// </summary>
        /// <returns>Obtiene el resultado </returns>
        public DelegacionDto GetResultDelegacion()
        {
            return resultDelegacionDto;
        }

        /// <summary>
        /// GetResult
        /// </summary>
        /// <returns>Obtiene el resultado </returns>
        public SubdelegacionDto GetResultSubdelegacion()
        {
            return resultSubdelegacionDto;
        }

        /// <summary>
        /// GetResult
        /// </summary>
        /// <returns>Obtiene el resultado </returns>
        public EmpresaAseguradoDto GetResultRegistroPatronal()
        {
            // Returns the record found by GET_EMPRESA_ASEGURADO_BY_NSS, or null if the chain
            // stopped at or before that step.
            return resultEmpreasAseguradoDto;
        }

        /// <summary>
        /// GetResult
        /// </summary>
        /// <returns>Obtiene el resultado </returns>
        public UnidadDto GetResultNombreDirectora()
        {
            return resultUnidadDto;
        }
    }
}
