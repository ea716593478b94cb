/*
 * Carries one change of a child's enrollment date: a numeric id, a CURP string, the previous and
 * the new enrollment dates, and the date the change was made. Values come in through the
 * constructors or the plain property setters and are read back unchanged. ToString flattens all
 * five into a pipe-delimited line after the AbstractDto text.
 */
using System;


namespace BELDETOR.Dto
{
    public class HistorialFechaInscripcionDto : AbstractDto
    {

        private int iid = 0;
        private string scurpNino = "";
        /// <summary>
        /// These DateTime.Now initializers run before the body of every constructor, so a
        /// parameterless instance stamps all three dates with its creation moment, while the other
        /// two constructors overwrite them.
        /// </summary>
        private DateTime dfechaInscripcionAnterior = DateTime.Now;
        private DateTime dfechaInscripcionNueva = DateTime.Now;
        private DateTime dfechaCambio = DateTime.Now;

        public HistorialFechaInscripcionDto()
        {

        }
        public HistorialFechaInscripcionDto(int iid, string scurpNino, DateTime dfechaInscripcionAnterior, DateTime dfechaInscripcionNueva, DateTime dfechaCambio)
        {
            this.iid = iid;
            this.scurpNino = scurpNino;
            this.dfechaInscripcionAnterior = dfechaInscripcionAnterior;
            this.dfechaInscripcionNueva = dfechaInscripcionNueva;
            this.dfechaCambio = dfechaCambio;
        }
        /// <summary>
        /// Field-by-field copy; the int and the DateTime values are copied, and the CURP string
        /// reference is shared, which cannot leak changes because strings are immutable. A null dto
        /// throws NullReferenceException.
        /// </summary>
        public HistorialFechaInscripcionDto(HistorialFechaInscripcionDto dto)
        {
            this.iid = dto.iid;
            this.scurpNino = dto.scurpNino;
            this.dfechaInscripcionAnterior = dto.dfechaInscripcionAnterior;
            this.dfechaInscripcionNueva = dto.dfechaInscripcionNueva;
            this.dfechaCambio = dto.dfechaCambio;
        }

        public int iId
        {
            get
            {
                return iid;
            }
            set
            {
                iid = value;
            }
        }

        public string sCURPNino
        {
            get
            {
                return scurpNino;
            }
            set
            {
                scurpNino = value;
            }
        }

        public DateTime dFechaInscripcionAnterior
        {
            get
            {
                return dfechaInscripcionAnterior;
            }
            set
            {
                dfechaInscripcionAnterior = value;
            }
        }

        public DateTime dFechaInscripcionNueva
        {
            get
            {
                return dfechaInscripcionNueva;
            }
            set
            {
                dfechaInscripcionNueva = value;
            }
        }

        public DateTime dFechaCambio
        {
            get
            {
                return dfechaCambio;
            }
            set
            {
                dfechaCambio = value;
            }
        }

        /// <summary>
        /// Dates are formatted with the current culture's default pattern, so the same object can
        /// print differently under other regional settings; each of the five values is followed by
        /// a pipe, and a null CURP leaves an empty slot.
        /// </summary>
        public override String ToString()
        {
            String result = "";
            result = result + base.ToString();
            result = result + iId + "|";
            result = result + sCURPNino + "|";
            result = result + dFechaInscripcionAnterior + "|";
            result = result + dFechaInscripcionNueva + "|";
            result = result + dFechaCambio + "|";
            return result;
        }

    }
}
