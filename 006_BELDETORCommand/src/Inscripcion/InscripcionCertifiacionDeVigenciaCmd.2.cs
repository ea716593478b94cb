/*
 * Gathers the data for a certificate about a child in a fixed chain of lookups: the child header
 * by CURP, the delegación, the subdelegación, the employer record by the child's NSS, and the
 * unidad. Each lookup runs only when the one before it returned a record, and each result is
 * stored in a field for its getter. The employer lookup depends on the NSS from the first lookup,
 * which is why the order matters.
 */
using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Framework;
using BELDETOR.Framework.Util;


namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionCertifiacionDeVigenciaCmd : AbstractCmd
    {
        /// <summary>
        /// Supplies the CURP, the delegación and subdelegación keys and the unidad number used by
        /// the lookups.
        /// </summary>
        private SolicitudExtendedDto solicitudExtendedDto;
        
        /// <summary>
        /// Request DTOs are created once and filled with keys just before each DAO call; the
        /// matching result fields receive the DAO output.
        /// </summary>
        private ExamenMedicoDto examenMedicoDto = new ExamenMedicoDto();
        private NinoExtendedDto resultNinosExtendedDto;

        private DelegacionDto delegacionDto = new DelegacionDto();
        private DelegacionDto resultDelegacionDto;

        private SubdelegacionDto subdelegacionDto = new SubdelegacionDto();
        private SubdelegacionDto resultSubdelegacionDto;

        private UnidadDto unidadDto = new UnidadDto();
        private UnidadDto resultUnidadDto;

        private EmpresaAseguradoDto empresaAseguradoDto = new EmpresaAseguradoDto();
        private EmpresaAseguradoDto resultEmpreasAseguradoDto;

        public InscripcionCertifiacionDeVigenciaCmd(SolicitudExtendedDto dto)
        {
            this.solicitudExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionCertifiacionDeVigenciaCmd";
        }

        protected override string GetArgumentString()
        {
            return this.solicitudExtendedDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// The nested calls stop at the first lookup that returns null. Later result fields then
        /// stay null and the command returns false.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool correcto = false;

            if (this.BuscarMenor())
            {
                if (this.BuscarDelegacion())
                {
                    if (this.BuscarSubdelegacion())
                    {
                        if (this.BuscarRegistroPatronal())
                        {
                            if (this.BuscarNombreDirectora())
                            {
                                correcto = true;
                            }
                        }
                    }
                }
            }

            return correcto;
        }

        /// <summary>
        /// Its result's sNSS feeds BuscarRegistroPatronal, so this must succeed first.
        /// </summary>
        private bool BuscarMenor()
        {
            bool correcto = false;
            ExamenMedicoDao examenMedicoDao = new ExamenMedicoDao(this.sqlConnection, this.sqlTransaction);
            examenMedicoDto.sCURPNino = this.solicitudExtendedDto.sCURPNino;
            resultNinosExtendedDto = examenMedicoDao.GET_HEADER_BY_CURP_NINO(examenMedicoDto);

            if (resultNinosExtendedDto != null)
            {
                correcto = true;
            }
            else
            {
                correcto = false;
            }

            return correcto;
        }

        /// <summary>
        /// Keyed by the solicitud's delegación only.
        /// </summary>
        private bool BuscarDelegacion()
        {
            bool correcto = false;
            DelegacionDao delegacionDao = new DelegacionDao(this.sqlConnection, this.sqlTransaction);
            delegacionDto.sCveDelegacion = solicitudExtendedDto.sCveDelegacion;
            resultDelegacionDto = delegacionDao.GET_DELEGACION(delegacionDto);

            if (resultDelegacionDto != null)
            {
                correcto = true;
            }
            else
            {
                correcto = false;
            }

            return correcto;
        }

        /// <summary>
        /// Keyed by delegación and subdelegación together.
        /// </summary>
        private bool BuscarSubdelegacion()
        {
            bool correcto = false;
            SubdelegacionDao subdelegacionDao = new SubdelegacionDao(this.sqlConnection, this.sqlTransaction);
            subdelegacionDto.sCveDelegacion = solicitudExtendedDto.sCveDelegacion;
            subdelegacionDto.sCveSubdelegacion = solicitudExtendedDto.sCveSubdelegacion;
            resultSubdelegacionDto = subdelegacionDao.GET_SUBDELEGACION(subdelegacionDto);

            if (resultSubdelegacionDto != null)
            {
                correcto = true;
            }
            else
            {
                correcto = false;
            }

            return correcto;
        }

        /// <summary>
        /// Reads resultNinosExtendedDto, which the nesting in PerformOperation guarantees is
        /// non-null when this runs.
        /// </summary>
        private bool BuscarRegistroPatronal()
        {
            bool correcto = false;
            EmpresaAseguradoDao empresaAseguradoDao = new EmpresaAseguradoDao(this.sqlConnection, this.sqlTransaction);
            empresaAseguradoDto.sNSS = resultNinosExtendedDto.sNSS;
            resultEmpreasAseguradoDto = empresaAseguradoDao.GET_EMPRESA_ASEGURADO_BY_NSS(empresaAseguradoDto);

            if (resultEmpreasAseguradoDto != null)
            {
                correcto = true;
            }
            else
            {
                correcto = false;
            }

            return correcto;
        }

        /// <summary>
        /// The solicitud's sNumeroUnidad is passed as sCveNumeroUnidad, together with the
        /// delegación, to find the unidad.
        /// </summary>
        private bool BuscarNombreDirectora()
        {
            bool correcto = false;
            UnidadDao unidadDao = new UnidadDao(this.sqlConnection, this.sqlTransaction);
            unidadDto.sCveDelegacion = solicitudExtendedDto.sCveDelegacion;
            unidadDto.sCveNumeroUnidad = solicitudExtendedDto.sNumeroUnidad;
            resultUnidadDto = unidadDao.GET_UNIDAD_BY_KEY(unidadDto);

            if (resultUnidadDto != null)
            {
                correcto = true;
            }
            else
            {
                correcto = false;
            }

            return correcto;
        }

        /// <summary>
        /// Each getter returns null when its lookup was not reached or found nothing.
        /// </summary>
        public NinoExtendedDto GetResultNino()
        {
            return this.resultNinosExtendedDto;
        }

        public DelegacionDto GetResultDelegacion()
        {
            return this.resultDelegacionDto;
        }

        public SubdelegacionDto GetResultSubdelegacion()
        {
            return this.resultSubdelegacionDto;
        }

        public EmpresaAseguradoDto GetResultRegistroPatronal()
        {
            return this.resultEmpreasAseguradoDto;
        }

        public UnidadDto GetResultNombreDirectora()
        {
            return this.resultUnidadDto;
        }
    }
}
