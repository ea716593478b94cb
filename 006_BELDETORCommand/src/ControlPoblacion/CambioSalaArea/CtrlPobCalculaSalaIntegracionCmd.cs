using System;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.ControlPoblacion.CambioSalaArea
{
    /// <summary>
    /// Asks the database which room fits a child, given the unit, the birth date and a reference
    /// date. The calculation itself lives in the DAO.
    /// </summary>
    public class CtrlPobCalculaSalaIntegracionCmd : AbstractCmd
    {
        private String _cveDelegacion;
        private String _cveNumeroUnidad;
        private DateTime _fechaNacimiento;
        /// <summary>
        /// This is the date the child's age is measured at. Passing a different reference date for
        /// the same child can yield a different room.
        /// </summary>
        private DateTime _fechaReferencia;
        private String cveNumeroSalaCalculada;

        /// <summary>
        /// Inicializador de la clase.
        /// </summary>
        /// <param name="cveDelegacion"></param>
        /// <param name="cveNumeroUnidad"></param>
        /// <param name="fechaNacimiento"></param>
        /// <param name="fechaReferencia"></param>
        public CtrlPobCalculaSalaIntegracionCmd (String cveDelegacion,
                                                 String cveNumeroUnidad,
                                                 DateTime fechaNacimiento,
                                                 DateTime fechaReferencia)
        {
            this._cveDelegacion = cveDelegacion;
            this._cveNumeroUnidad = cveNumeroUnidad;
            this._fechaNacimiento = fechaNacimiento;
            // Unlike the sibling commands, this one does not set bIsEncrypted, so it keeps
            // whatever default AbstractCmd gives.
            this._fechaReferencia = fechaReferencia;
        }
        /// <summary>
        /// Obtiene el nombre del método.
        /// </summary>
        protected override string GetName()
        {
            return "CtrlPobCalculaSalaIntegracionCmd";
        }
        /// <summary>
        /// Obtiene los datos de entrada como una cadena de caracteres.
        /// </summary>
        protected override string GetArgumentString()
        {
            // Dates are logged in short format using the current culture. The time part is dropped
            // from the argument string.
            return this._cveDelegacion + "|" +
                this._cveNumeroUnidad + "|" +
                this._fechaNacimiento.ToShortDateString() + "|" +
                this._fechaReferencia.ToShortDateString();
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
            SalaNinoDao salaNinoDao = new SalaNinoDao(this.sqlConnection, this.sqlTransaction);
            // The result is a room key as a string. It may be null or empty when the DAO finds no
            // matching room, and callers must handle that.
            this.cveNumeroSalaCalculada = salaNinoDao.GET_CALCULA_SALA_INTEGRACION(this._cveDelegacion,
                                                                                   this._cveNumeroUnidad,
                                                                                   this._fechaNacimiento,
                                                                                   this._fechaReferencia);
            return true;
        }

        public String GetResult()
        {
            return this.cveNumeroSalaCalculada;
        }
    }

}
