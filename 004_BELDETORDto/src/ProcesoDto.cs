/*
 * Records a date and a process string. The date starts at the moment of construction. The
 * constructors set both values from arguments or copy them from another instance. ToString appends
 * both to base.ToString(), each with a trailing pipe.
 */
using System;

namespace BELDETOR.Dto
{
    public class ProcesoDto : AbstractDto
    {
        private DateTime dfecha = DateTime.Now;
        private string sproceso = "";

        #region Constructors
        public ProcesoDto() { }

        public ProcesoDto(DateTime dfecha, string sproceso, string soidGrupo)
        {
            this.dfecha = dfecha;
            this.sproceso = sproceso;
        }

        /// <summary>
        /// Copies both fields from the source, replacing the DateTime.Now the initializer set a
        /// moment earlier.
        /// </summary>
        public ProcesoDto(ProcesoDto dto)
        {
            this.dfecha = dto.dfecha;
            this.sproceso = dto.sproceso;
        }
        #endregion Constructors

        #region Getter y Setter
        /// <summary>
        /// Get and Set dFecha
        /// </summary>
        public DateTime dFecha
        {
            get { return this.dfecha; }
            set { this.dfecha = value; }
        }

        /// <summary>
        /// Get and Set sProceso
        /// </summary>
        public string sProceso
        {
            get { return this.sproceso; }
            set { this.sproceso = value; }
        }
        #endregion
        #region Metodos
        public override string ToString()
        {
            string row = "";
            row += base.ToString();
            // The date prints through DateTime.ToString() under the current culture, date and time
            // included.
            row = row + this.dFecha + "|";
            row = row + this.sProceso + "|";
            return row;
        }
        #endregion Metodos
    }
}
