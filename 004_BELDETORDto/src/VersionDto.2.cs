/*
 * Holds an identifier string, a description, a date and an integer, with empty, value and copy
 * constructors, get/set accessors and a pipe-terminated ToString after the base class text.
 */
using System;

namespace BELDETOR.Dto
{
    public class VersionDto :AbstractDto
    {
        private System.String soidVersion="";
        private System.String sdescripcion="";
        /// <summary>
        /// Defaults to the local time at construction, so a default instance carries a date even if
        /// none is set; the value and copy constructors overwrite it.
        /// </summary>
        private System.DateTime dfecha = System.DateTime.Now;
        /// <summary>
        /// Int32 starting at 0 and stored as given by the setter and constructors.
        /// </summary>
        private System.Int32 iactual=0;

        public VersionDto()
        {
        }

        public VersionDto(
            System.String soidVersion,
            System.String sdescripcion,
            System.DateTime dfecha,
            System.Int32 iactual)
        {
            this.soidVersion = soidVersion;
            this.sdescripcion = sdescripcion;
            this.dfecha = dfecha;
            this.iactual = iactual;
        }

        public VersionDto(VersionDto dto)
        {
            this.soidVersion = dto.soidVersion;
            this.sdescripcion = dto.sdescripcion;
            this.dfecha = dto.dfecha;
            this.iactual = dto.iactual;
        }

        public System.String sOIDVersion
        {
            set { soidVersion = value; }
            get { return soidVersion; }
        }

        public System.String sDescripcion
        {
            set { sdescripcion = value; }
            get { return sdescripcion; }
        }

        public System.DateTime dFecha
        {
            set { dfecha = value; }
            get { return dfecha; }
        }

        public System.Int32 iActual
        {
            set { iactual = value; }
            get { return iactual; }
        }

        public override string ToString()
        {
            String sText = "";
            sText += base.ToString();
            sText += sOIDVersion + '|';
            sText += sDescripcion + '|';
            // DateTime.ToString follows the current culture and includes the time, so the same
            // instance can render differently under different regional settings.
            sText += dFecha.ToString() + '|';
            sText += iActual.ToString() + '|';
           
            return sText;
        }

    }
}
