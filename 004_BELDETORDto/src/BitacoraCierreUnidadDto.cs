/*
 * Holds an identifier, a start date and an optional close date, and flattens them by ToString into
 * pipe-terminated text appended after the base class's text.
 */
using System;

namespace BELDETOR.Dto
{
    public class BitacoraCierreUnidadDto : AbstractDto
    {
        #region Propiedades
        private int _iIdCierre;
        private DateTime _dFechaInicio;
        /// <summary>
        /// Null means no close date is set.
        /// </summary>
        private DateTime? _dFechaCierre;
        #endregion
        public BitacoraCierreUnidadDto()
        { }

        public int iIdCierre
        {
            get { return _iIdCierre; }
            set { _iIdCierre = value; }
        }

        public DateTime dFechaInicio
        {
            get { return _dFechaInicio; }
            set { _dFechaInicio = value; }
        }

        public DateTime? dFechaCierre
        {
            get { return _dFechaCierre;}
            set { _dFechaCierre = value; }
        }

        public override string ToString()
        {
            string value = "";
            value += base.ToString();
            value += this.iIdCierre.ToString() + "|";
            // ToShortDateString follows the current culture and drops the time of day.
            value += this.dFechaInicio.ToShortDateString() + "|";
            // A missing close date still writes its trailing "|", so the field count stays fixed.
            value += (this.dFechaCierre.HasValue ? this.dFechaCierre.Value.ToShortDateString() : "") + "|";
            return value;
        }
    }
}
