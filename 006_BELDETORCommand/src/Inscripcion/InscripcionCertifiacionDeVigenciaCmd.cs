/*
 * Collects, for one solicitud, the child's header, the delegación, the subdelegación, the
 * insured's employer record and the unit. PerformOperation runs five lookups in a fixed chain and
 * stops at the first that finds nothing. Every later result then stays null and the command
 * reports false. The employer lookup depends on the NSS from the child header, and the other
 * lookups take their keys from the caller's SolicitudExtendedDto.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionCertifiacionDeVigenciaCmd : AbstractCmd
    {
        SolicitudExtendedDto solicitudExtendedDto;
        NinoExtendedDto resultNinosExtendedDto;
        DelegacionDto resultDelegacionDto;
        SubdelegacionDto resultSubdelegacionDto;
        EmpresaAseguradoDto resultEmpreasAseguradoDto;
        UnidadDto resultUnidadDto;

        /// <summary>
        /// Request DTOs reused as lookup keys; each is filled just before its DAO call.
        /// </summary>
        ExamenMedicoDto examenMedicoDto = new ExamenMedicoDto();
        DelegacionDto delegacionDto = new DelegacionDto();
        SubdelegacionDto subdelegacionDto = new SubdelegacionDto();
        EmpresaAseguradoDto empresaAseguradoDto = new EmpresaAseguradoDto();
        UnidadDto unidadDto = new UnidadDto();

        public InscripcionCertifiacionDeVigenciaCmd(SolicitudExtendedDto dto)
        {
            solicitudExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionCertifiacionDeVigenciaCmd";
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
            bool bResult = false;

            // The order matters: BuscarRegistroPatronal reads resultNinosExtendedDto, which only
            // BuscarMenor fills.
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
                                // True only when all five lookups return a non-null record.
                                bResult = true;
                            }
                        }
                    }
                }
            }

            return bResult;
        }

        private bool BuscarMenor()
        {
            bool bResult = false;
            ExamenMedicoDao examenMedicoDao = new ExamenMedicoDao(sqlConnection, sqlTransaction);

            // Only the CURP is copied into the examen DTO; its other fields keep their defaults.
            examenMedicoDto.sCURPNino = solicitudExtendedDto.sCURPNino;

            resultNinosExtendedDto = examenMedicoDao.GET_HEADER_BY_CURP_NINO(examenMedicoDto);

            if (resultNinosExtendedDto != null)
            {
                bResult = true;
            }
            else
            {
                bResult = false;
            }

            return bResult;
        }

        private bool BuscarDelegacion()
        {
            bool bResult = false;
            DelegacionDao delegaccionDao = new DelegacionDao(sqlConnection, sqlTransaction);
            // The delegación key comes straight from the solicitud, not from the child header.
            delegacionDto.sCveDelegacion = solicitudExtendedDto.sCveDelegacion;

            resultDelegacionDto = delegaccionDao.GET_DELEGACION(delegacionDto);

            if (resultDelegacionDto != null)
            {
                bResult = true;
            }
            else
            {
                bResult = false;
            }

            return bResult;
        }

        private bool BuscarSubdelegacion()
        {
            bool bResult = false;
            SubdelegacionDao subdelegacionDao = new SubdelegacionDao(sqlConnection, sqlTransaction);
            subdelegacionDto.sCveDelegacion = solicitudExtendedDto.sCveDelegacion;
            // The subdelegación is keyed by both the delegación and subdelegación codes from the
            // solicitud.
            subdelegacionDto.sCveSubdelegacion = solicitudExtendedDto.sCveSubdelegacion;

            resultSubdelegacionDto = subdelegacionDao.GET_SUBDELEGACION(subdelegacionDto);

            if (resultSubdelegacionDto != null)
            {
                bResult = true;
            }
            else
            {
                bResult = false;
            }

            return bResult;
        }

        private bool BuscarRegistroPatronal()
        {
            bool bResult = false;
            EmpresaAseguradoDao empresaAseguradoDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);
            // Keyed by the child header's sNSSN field; the chain runs this only after BuscarMenor
            // has found a header.
            empresaAseguradoDto.sNSS = resultNinosExtendedDto.sNSSN;

            resultEmpreasAseguradoDto = empresaAseguradoDao.GET_EMPRESA_ASEGURADO_BY_NSS(empresaAseguradoDto);

            if (resultEmpreasAseguradoDto != null)
            {
                bResult = true;
            }
            else
            {
                bResult = false;
            }


            return bResult;
        }

        private bool BuscarNombreDirectora()
        {
            bool bResult = false;
            UnidadDao unidadDao = new UnidadDao(sqlConnection, sqlTransaction);
            unidadDto.sCveDelegacion = solicitudExtendedDto.sCveDelegacion;
            // The unit record is fetched by delegación and unit number, and its getter returns the
            // whole UnidadDto.
            unidadDto.sCveNumeroUnidad = solicitudExtendedDto.sNumeroUnidad;

            resultUnidadDto = unidadDao.GET_UNIDAD_BY_KEY(unidadDto);

            if (resultUnidadDto != null)
            {
                bResult = true;
            }
            else
            {
                bResult = false;
            }

            return bResult;
        }

        /// <summary>
        /// Each getter returns null if its lookup, or an earlier one in the chain, found nothing.
        /// </summary>
        public NinoExtendedDto GetResultNino()
        {
            return resultNinosExtendedDto;
        }

        public DelegacionDto GetResultDelegacion()
        {
            return resultDelegacionDto;
        }

        public SubdelegacionDto GetResultSubdelegacion()
        {
            return resultSubdelegacionDto;
        }

        public EmpresaAseguradoDto GetResultRegistroPatronal()
        {
            return resultEmpreasAseguradoDto;
        }

        public UnidadDto GetResultNombreDirectora()
        {
            return resultUnidadDto;
        }

    }
}
