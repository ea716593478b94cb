using System;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.ControlPoblacion.ContinuidadServicio
{
    /// <summary>
    /// Stores a service-continuity decision on an application identified by year and folio. It
    /// stamps the decision time with the current server time.
    /// </summary>
    public class CtrlPobActualizarContinuidadServicioCmd : AbstractCmd
    {
        private short _anio;
        private decimal _folio;
        private bool? _continuidad;
        private string _observaciones;

        /// <summary>
        /// Inicializador de la clase.
        /// </summary>
        public CtrlPobActualizarContinuidadServicioCmd(short anio, decimal folio, bool? continuidad, string observaciones)
        {
            _anio = anio;
            _folio = folio;
            _continuidad = continuidad;
            _observaciones = observaciones;
            // Continuity is nullable, so null passes through as an undecided value. In the
            // argument string it appears as an empty segment.
            this.bIsEncrypted = true;
        }

        /// <summary>
        /// Obtiene el nombre del método.
        /// </summary>
        protected override string GetName()
        {
            return "CtrlPobActualizarContinuidadServicioCmd";
        }

        /// <summary>
        /// Obtiene los datos de entrada como una cadena de caracteres.
        /// </summary>
        protected override string GetArgumentString()
        {
            return _anio.ToString() + "|" + _folio.ToString() + "|" + _continuidad.ToString() + "|" + _observaciones + "|";
        }

        /// <summary>
        /// Propiedad que establece si el método es transaccional.
        /// </summary>
        protected override bool IsTransactional()
        {
            return true;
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
            // Runs inside a transaction because IsTransactional is true, so the update is
            // committed or rolled back as one unit.
            SolicitudDao solicitudDao = new SolicitudDao(this.sqlConnection, this.sqlTransaction);
            SolicitudDto solicitudDto = new SolicitudDto();
            // Starting from a null DTO means only the fields set below are populated for the
            // update. How the DAO treats the remaining fields is up to UPDATE_SOLICITUD.
            solicitudDto.StartNullDto();
            solicitudDto.siAnio = _anio;
            solicitudDto.dcFolio = _folio;
            solicitudDto.bContinuidad = _continuidad;
            solicitudDto.sObservaciones = _observaciones;
            // Records when the decision was taken. This is the local server clock, not a value
            // supplied by the caller.
            solicitudDto.dFechaContinuidad = DateTime.Now;
            solicitudDao.UPDATE_SOLICITUD(solicitudDto);
            return true;
        }
    }
}
