/*
 * Extends AseguradoDto with a child's two surnames, name, CURP, birth date, gender, director and
 * unit name, all held in their own fields. The copy constructor does not chain to a base copy
 * constructor. It copies the eight added fields and then sets sApellidoPaterno, sApellidoMaterno
 * and sNombre through the inherited properties. ToString appends the eight added fields after the
 * base text.
 */
using System;

namespace BELDETOR.Dto.Inscripcion
{
    public class NinoExtendedDto : AseguradoDto
    {
        #region Attributes
        private string sapellidoPaternoN = "";
        private string sapellidoMaternoN = "";
        private string snombreN = "";
        private string scurpNino = "";
        /// <summary>
        /// Defaults to DateTime.Now at construction, so an instance that never receives a birth
        /// date carries its creation time.
        /// </summary>
        private DateTime dfechaNacimientoN = DateTime.Now;
        private string sgeneroN = "";
        private string sdirectoraN = "";
        private string snombreumN = "";
        #endregion      
        #region Default constructor
        public NinoExtendedDto() { }
        public NinoExtendedDto(NinoExtendedDto dto)
        {
            this.sapellidoPaternoN = dto.sapellidoPaternoN;
            this.sapellidoMaternoN = dto.sapellidoMaternoN;
            this.snombreN = dto.snombreN;
            this.scurpNino = dto.scurpNino;
            this.dfechaNacimientoN = dto.dfechaNacimientoN;
            this.sgeneroN = dto.sgeneroN;
            this.sdirectoraN = dto.sdirectoraN;
            this.snombreumN = dto.snombreumN;
            // Only these three inherited values come from the source; any other inherited members
            // of the new object keep what the parameterless base constructor gave them.
            this.sApellidoPaterno = dto.sApellidoPaterno;
            this.sApellidoMaterno = dto.sApellidoMaterno;
            this.sNombre = dto.sNombre;
        }
        #endregion
        #region Implementation of abstract methods
        #endregion
        #region Method re-implementation
        #endregion
        #region Class specific
        public String sApellidoPaternoN
        {
            get { return sapellidoPaternoN; }
            set { sapellidoPaternoN = value; }
        }
        public String sApellidoMaternoN
        {
            get { return sapellidoMaternoN; }
            set { sapellidoMaternoN = value; }
        }
        public String sNombreN
        {
            get { return snombreN; }
            set { snombreN = value; }
        }
        public String sCURPNino
        {
            get { return scurpNino; }
            set { scurpNino = value; }
        }
        public DateTime dFechaNacimientoN
        {
            get { return dfechaNacimientoN; }
            set { dfechaNacimientoN = value; }
        }
        public String sGeneroN
        {
            get { return sgeneroN; }
            set { sgeneroN = value; }
        }
        public String sDirectoraN
        {
            get { return sdirectoraN; }
            set { sdirectoraN = value; }
        }
        public String sNombreUMN
        {
            get { return snombreumN; }
            set { snombreumN = value; }
        }
        #endregion
        #region Methods override Object

        #region toString()
        /// <summary>
        /// Each added value is followed by '|'. dFechaNacimientoN uses DateTime.ToString, so the
        /// time of day is included and the format follows the current culture.
        /// </summary>
        public override String ToString()
        {
            string temp = "";
            temp+= base.ToString();
            temp += this.sApellidoPaternoN + "|" ;
            temp += this.sApellidoMaternoN + "|";
            temp += this.sNombreN + "|";
            temp += this.sCURPNino + "|" ;
            temp += this.dFechaNacimientoN.ToString() + "|";
            temp += this.sGeneroN + "|";
            temp += this.sDirectoraN + "|";
            temp += this.sNombreUMN + "|" ;
			return temp ;
        }
        #endregion
        #endregion
    }
}
