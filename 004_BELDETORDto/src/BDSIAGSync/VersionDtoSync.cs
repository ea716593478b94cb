/*
 * Holds four values on top of BaseDto: the strings sOIDVersion and sDescripcion, a nullable dFecha
 * and the int iActual. It can be built empty, from the four values, or as a copy of another
 * instance. ToString joins them with "|" after the base class's text.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    [Serializable]
    public class VersionDtoSync : BaseDto
    {
        #region "Propiedades"
        public string sOIDVersion { get; set; }
        
        public string sDescripcion { get; set; }
        
        /// <summary>
        /// dFecha is nullable, and a null prints as empty text. A present value prints with the
        /// culture's full date and time pattern, not the short date alone.
        /// </summary>
        public DateTime? dFecha { get; set; }
        
        /// <summary>
        /// iActual is a plain int that defaults to 0. Nothing here restricts it to particular
        /// values.
        /// </summary>
        public int iActual { get; set; }
        
        #endregion
        #region "Constructores"
        public VersionDtoSync() : base ()
        {
        }

        public VersionDtoSync(string OIDVersion, string Descripcion, DateTime? Fecha, int Actual)
        {
            this.sOIDVersion = OIDVersion;
            this.sDescripcion = Descripcion;
            this.dFecha = Fecha;
            this.iActual = Actual;
        }

        public VersionDtoSync(VersionDtoSync dto)
        {
            this.sOIDVersion = dto.sOIDVersion;
            this.sDescripcion = dto.sDescripcion;
            this.dFecha = dto.dFecha;
            this.iActual = dto.iActual;
        }
        #endregion
        #region "Metodos"
        public override string ToString()
        {
            string sMensaje = "";
            sMensaje += base.ToString();
            // Unlike the sibling classes, the first value written is a string, not an int key. A
            // null sOIDVersion therefore makes the line start with "|" after the base text.
            sMensaje = sMensaje + this.sOIDVersion + "|";
            sMensaje = sMensaje + this.sDescripcion + "|";
            sMensaje = sMensaje + this.dFecha.ToString() + "|";
            sMensaje = sMensaje + this.iActual.ToString() + "|";
            return sMensaje;
        }
        #endregion
    }
}
