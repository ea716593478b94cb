/*
 * Fetches the prioritized solicitudes for the sala described by a SalaDto through SolicitudDao,
 * without a transaction, and keeps them for GetResult. PerformOperation reports success as soon as
 * the DAO call returns, and an exception from that call is not caught here.
 */
using System.Collections.Generic;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Inicio
{
    public class InicioBuscarSolicitudesPriorizadasCmd : AbstractCmd
    {
        private SalaDto salaDto = new SalaDto();
        private List<SolicitudDto> lstSolicitud = new List<SolicitudDto>();

        #region Constructores
        public InicioBuscarSolicitudesPriorizadasCmd(SalaDto dto)
        {
            salaDto = dto;
            bIsEncrypted = true;
        }
        #endregion Constructores

        #region Metodos
        protected override string GetName()
        {
            // The returned name has no "Cmd" suffix, unlike the class name.
            return "InicioBuscarSolicitudesPriorizadas";
        }

        protected override string GetArgumentString()
        {
            return salaDto.ToString();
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
            bool exit = false;

            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            // The DAO's list replaces the initial empty one. Success does not depend on how many
            // solicitudes come back, so an empty result still returns true.
            lstSolicitud = solicitudDao.SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA(salaDto);

            exit = true;

            return exit;
        }
        #endregion Metodos

        #region Resultados
        public List<SolicitudDto> GetResult()
        {
            return lstSolicitud;
        }
        #endregion Resultados
    }
}
