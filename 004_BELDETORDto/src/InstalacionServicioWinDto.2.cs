/*
 * Holds a version string, a date and a status flag in a mutable subclass of AbstractDto. It can be
 * built empty, from the three values, or as a copy of another instance, and ToString writes the
 * fields as pipe-delimited text.
 */
using System;

namespace BELDETOR.Dto
{    public class InstalacionServicioWinDto : AbstractDto {
        #region Atributos
        private string sversion="";
            /// <summary>
            /// Set from DateTime.Now when the object is built, so an instance made with the empty
            /// constructor carries its creation time until dFecha is assigned.
            /// </summary>
            private System.DateTime dfecha=System.DateTime.Now;
            private bool bestatus=false;
        #endregion
        #region Contructores
        public InstalacionServicioWinDto() {
        }

        public InstalacionServicioWinDto(string sversion, System.DateTime dfecha, bool bestatus) {
            this.sversion = sversion;
            this.dfecha = dfecha;
            this.bestatus = bestatus;
        }

        public InstalacionServicioWinDto(InstalacionServicioWinDto dto) {
            this.sversion = dto.sversion;
            this.dfecha = dto.dfecha;
            this.bestatus = dto.bestatus;
        }
        #endregion
        #region Propiedades
        public string sVersion {
            get { return this.sversion; }
            set { this.sversion = value; }
        }
        public System.DateTime dFecha {
            get { return this.dfecha; }
            set { this.dfecha = value; }
        }
        public bool bEstatus {
            get { return this.bestatus; }
            set { this.bestatus = value; }
        }
		#endregion
        #region Metodos
        /// <summary>
        /// Appends each field after the base text, each followed by a pipe. Version "1.0" with a
        /// true flag gives the base text plus "1.0|&lt;date&gt;|True|", where the date uses the
        /// current culture's format.
        /// </summary>
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.sVersion + "|";
            cla = cla + this.dFecha.ToString() + "|";
            cla = cla + this.bEstatus + "|";
            return cla;
        }
		#endregion
    }
}
