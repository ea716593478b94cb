/*
 * Holds one CatIndTalla entry of four values, each starting at 0 or an empty string and exposed
 * through a property. Instances are built empty, from four arguments, or as a copy. ToString
 * appends the four values, each with a trailing pipe, after base.ToString().
 */
using System;

namespace BELDETOR.Dto
{
    public class CatIndTallaDto : AbstractDto
    {
        /// <summary>
        /// The key is nullable so it can be absent, but it starts at 0 rather than null.
        /// </summary>
        private Int16? icveindtalla = 0;
        private string sdsindtalla = "";
        private Int32 inumdesviacion = 0;
        private string saccion = "";

        #region Constructors
        public CatIndTallaDto() { }

        public CatIndTallaDto(Int16? icveindtalla, string sdsindtalla, Int32 inumdesviacion, string saccion)
        {
            this.icveindtalla = icveindtalla;
            this.sdsindtalla = sdsindtalla;
            this.inumdesviacion = inumdesviacion;
            this.saccion = saccion;
        }

        /// <summary>
        /// Reads the source's private fields directly, which is allowed because the source is the
        /// same class.
        /// </summary>
        public CatIndTallaDto(CatIndTallaDto dto)
        {
            this.icveindtalla = dto.icveindtalla;
            this.sdsindtalla = dto.sdsindtalla;
            this.inumdesviacion = dto.inumdesviacion;
            this.saccion = dto.saccion;
        }
        #endregion Constructors
        #region Getter y Setter
        /// <summary>
        /// Get and Set iCveIndTalla
        /// </summary>
        public Int16? iCveIndTalla
        {
            get { return this.icveindtalla; }
            set { this.icveindtalla = value; }
        }

        /// <summary>
        /// Get and Set sDsIndTalla
        /// </summary>
        public string sDsIndTalla
        {
            get { return this.sdsindtalla; }
            set { this.sdsindtalla = value; }
        }

        /// <summary>
        /// Get and Set iNumDesviacion
        /// </summary>
        public Int32 iNumDesviacion
        {
            get { return this.inumdesviacion; }
            set { this.inumdesviacion = value; }
        }

        /// <summary>
        /// Get and Set sAccion
        /// </summary>
        public string sAccion
        {
            get { return this.saccion; }
            set { this.saccion = value; }
        }
        #endregion
        #region Metodos
        public override string ToString()
        {
            string row = "";
            row += base.ToString();
            // A null iCveIndTalla concatenates as an empty string, leaving just the pipe. For
            // example, null, "A", 2, "X" gives the base text followed by |A|2|X|.
            row = row + this.iCveIndTalla + "|";
            row = row + this.sDsIndTalla + "|";
            row = row + this.iNumDesviacion + "|";
            row = row + this.sAccion + "|";
            return row;
        }
        #endregion Metodos
    }
}
