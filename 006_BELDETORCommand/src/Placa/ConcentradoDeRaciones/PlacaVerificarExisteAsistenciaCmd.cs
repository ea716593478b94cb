/*
 * Asks AsistenciaDao whether any attendance exists between two dates and stores the answer for
 * GetResult, so a false answer is a normal result, not a failed command.
 */
using System;
using BELDETOR.Dao;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    public class PlacaVerificarExisteAsistenciaCmd : AbstractCmd
    {
        private readonly DateTime _fechaInicio;
        private readonly DateTime _fechaFin;
        private bool _existeAsistencia;

        public PlacaVerificarExisteAsistenciaCmd(DateTime fechaInicio, DateTime fechaFin)
        {
            _fechaInicio = fechaInicio;
            _fechaFin = fechaFin;

            bIsEncrypted = true;
        }

        protected override string GetName() => "PlacaVerificarExisteAsistenciaCmd";

        protected override bool IsTransactional() => false;

        protected override bool IsValidInput() => true;

        /// <summary>
        /// The two date strings are joined with no separator between them.
        /// </summary>
        protected override string GetArgumentString() => _fechaInicio.ToString() + _fechaFin.ToString();

        protected override bool PerformOperation()
        {
            var asistenciadDao = new AsistenciaDao(sqlConnection, sqlTransaction);
            _existeAsistencia = asistenciadDao.EXIST_ANY_ASISTENCIA(_fechaInicio, _fechaFin);

            // Success does not depend on the answer; callers must read GetResult to learn whether
            // attendance exists.
            return true;
        }

        public bool GetResult() => _existeAsistencia;
    }
}
