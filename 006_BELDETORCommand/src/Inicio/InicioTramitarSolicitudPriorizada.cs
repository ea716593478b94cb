/*
 * Processes a prioritized solicitud in one transaction by updating four records in order. These
 * are the child found by the solicitud's CURP, the solicitud itself, the insured person linked to
 * the child's NSS, and the sala's authorized availability. Each update runs only when the one
 * before it returned true, and correcto becomes true only after all four succeed. The same flag is
 * returned from PerformOperation and again through GetResult.
 */
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Inicio
{
    public class InicioTramitarSolicitudPriorizada : AbstractCmd
    {
        /// <summary>
        /// The sala number comes from the caller and is combined with the unit's number and
        /// delegacion to identify the sala to update.
        /// </summary>
        private string CveNumeroSala;
        private SolicitudDto solicitud = new SolicitudDto();
        private UnidadDto unidadDto = new UnidadDto();
        private bool correcto = false;

        public InicioTramitarSolicitudPriorizada(SolicitudDto dto, UnidadDto unidad, string sala)
        {
            this.bIsEncrypted = true;
            this.solicitud = dto;
            this.unidadDto = unidad;
            this.CveNumeroSala = sala;
        }

        protected override string GetName()
        {
            return "InicioTramitarSolicitudPriorizada";
        }

        protected override string GetArgumentString()
        {
            return solicitud.ToString();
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
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            NinoDto ninoDto = new NinoDto();

            ninoDto.StartNullDto();
            ninoDto.sCURPNino = solicitud.sCURPNino;
            ninoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);
            // The CURP is set again on the object returned by the lookup, and the solicitud's
            // status is copied into the child's status before the update.
            ninoDto.sCURPNino = solicitud.sCURPNino;
            ninoDto.siCveEstatus = solicitud.iCveEstatus;

            AseguradoDao AsegDao = new AseguradoDao(sqlConnection, sqlTransaction);
            AseguradoDto AsegDto = new AseguradoDto();
            AsegDto.StartNullDto();
            // The insured record is keyed by the NSS read from the child record, so it depends on
            // GET_NINO_BY_CURP having run first.
            AsegDto.sNSS = ninoDto.sNSS;
            AsegDto.siCveEstatus = solicitud.iCveEstatus;

            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            SalaDto salaDto = new SalaDto();
            salaDto.sCveNumeroSala = CveNumeroSala;
            salaDto.sCveNumeroUnidad = unidadDto.sCveNumeroUnidad;
            salaDto.sCveDelegacion = unidadDto.sCveDelegacion;


            // The nested ifs stop at the first update that returns false, and updates that already
            // ran are not reverted within this method.
            if (ninoDao.UPDATE_NINO(ninoDto))
            {
                if (solicitudDao.UPDATE_SOLICITUD_TRAMITE_PRIORIZADA(solicitud))
                {
                    if (AsegDao.UPDATE_ASEGURADO(AsegDto))
                    {
                        if (salaDao.UPDATE_SALA_DISP_AUTORIZADA(salaDto))
                        {
                            correcto = true;
                        }
                    }
                }
            }
            return correcto;
        }

        public bool GetResult()
        {
            return correcto;
        }
    }
}
