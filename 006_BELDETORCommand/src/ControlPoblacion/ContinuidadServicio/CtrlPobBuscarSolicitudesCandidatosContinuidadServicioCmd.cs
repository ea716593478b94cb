using System.Collections.Generic;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.ControlPoblacion.ContinuidadServicio
{
    /// <summary>
    /// Lists the applications that are candidates for a service-continuity decision. It takes no
    /// input, so the argument string is null.
    /// </summary>
    public class CtrlPobBuscarSolicitudesCandidatosContinuidadServicioCmd : AbstractCmd
    {
        List<SolicitudExtendedDto> listSolicitudExtendedDto;

        /// <summary>
        /// Inicializador de la clase.
        /// </summary>
        public CtrlPobBuscarSolicitudesCandidatosContinuidadServicioCmd()
        {
            this.bIsEncrypted = true;
        }

        /// <summary>
        /// Obtiene el nombre del método.
        /// </summary>
        protected override string GetName()
        {
            return "CtrlPobBuscarSolicitudesCandidatosContinuidadServicioCmd";
        }

        /// <summary>
        /// Obtiene los datos de entrada como una cadena de caracteres.
        /// </summary>
        protected override string GetArgumentString()
        {
            return null;
        }

        /// <summary>
        /// Propiedad que establece si el método es transaccional.
        /// </summary>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Verificar si existen datos válidos de capturar.
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Ejecutar la acción.
        /// </summary>
        protected override bool PerformOperation()
        {
            SolicitudDao solicitudDao = new SolicitudDao(this.sqlConnection, this.sqlTransaction);
            // The list comes straight from the DAO. GetResult returns null if this never ran.
            listSolicitudExtendedDto = solicitudDao.SEARCH_SOLICITUDES_CANDIDATOS_CONTINUIDAD_SERVICIO();
            return true;
        }

        public List<SolicitudExtendedDto> GetResult()
        {
            return listSolicitudExtendedDto;
        }
    }
}
