/*
 * Extends AseguradoDto with a second set of person data: nine local values whose names mostly end
 * in N, all starting as empty strings except the date. The copy constructor fills the nine local
 * fields and four inherited properties. The rest of the inherited state comes from the base's
 * parameterless constructor. ToString writes the base row first and then the nine local values.
 */
using System;

namespace BELDETOR.Dto.Inscripcion
{
    public class NinoExtendedDto : AseguradoDto
    {
        private string sapellidoPaternoN = "";
        private string sapellidoMaternoN = "";
        private string snombreN = "";
        private string snssN = "";
        private string scurpNino = "";
        /// <summary>
        /// Initialized with DateTime.Now at construction, so an instance whose date is never set
        /// prints its own creation time.
        /// </summary>
        private DateTime dfechaNacimientoN = DateTime.Now;
        private string sgeneroN = "";
        private string sdirectoraN = "";
        private string snombreumN = "";

        #region Constructors
        public NinoExtendedDto() { }

        /// <summary>
        /// There is no base(dto) call, so AseguradoDto's parameterless constructor runs first.
        /// After the local fields, only sApellidoPaterno, sApellidoMaterno, sNombre and sCURP are
        /// brought over from the source.
        /// </summary>
        public NinoExtendedDto(NinoExtendedDto dto)
        {
            this.sapellidoPaternoN = dto.sapellidoPaternoN;
            this.sapellidoMaternoN = dto.sapellidoMaternoN;
            this.snombreN = dto.snombreN;
            this.snssN = dto.snssN;
            this.scurpNino = dto.scurpNino;
            this.dfechaNacimientoN = dto.dfechaNacimientoN;
            this.sgeneroN = dto.sgeneroN;
            this.sdirectoraN = dto.sdirectoraN;
            this.snombreumN = dto.snombreumN;
            // These four assignments go through inherited properties. Any other inherited value
            // stays at whatever the base's parameterless constructor gives it.
            this.sApellidoPaterno = dto.sApellidoPaterno;
            this.sApellidoMaterno = dto.sApellidoMaterno;
            this.sNombre = dto.sNombre;
            this.sCURP = dto.sCURP;
        }
        #endregion Constructors

        #region Getter y Setter
        /// <summary>
        /// Get and Set sApellidoPaternoN
        /// </summary>
        public string sApellidoPaternoN
        {
            get { return this.sapellidoPaternoN; }
            set { this.sapellidoPaternoN = value; }
        }

        /// <summary>
        /// Get and Set sApellidoMaternoN
        /// </summary>
        public string sApellidoMaternoN
        {
            get { return this.sapellidoMaternoN; }
            set { this.sapellidoMaternoN = value; }
        }

        /// <summary>
        /// Get and Set sNombreN
        /// </summary>
        public string sNombreN
        {
            get { return this.snombreN; }
            set { this.snombreN = value; }
        }

        /// <summary>
        /// Get and Set sNSSN
        /// </summary>
        public string sNSSN
        {
            get { return this.snssN; }
            set { this.snssN = value; }
        }

        /// <summary>
        /// Get and Set sCURPNino
        /// </summary>
        public string sCURPNino
        {
            get { return this.scurpNino; }
            set { this.scurpNino = value; }
        }

        /// <summary>
        /// Get and Set dFechaNacimientoN
        /// </summary>
        public DateTime dFechaNacimientoN
        {
            get { return this.dfechaNacimientoN; }
            set { this.dfechaNacimientoN = value; }
        }

        /// <summary>
        /// Get and Set sGeneroN
        /// </summary>
        public string sGeneroN
        {
            get { return this.sgeneroN; }
            set { this.sgeneroN = value; }
        }

        /// <summary>
        /// Get and Set sDirectoraN
        /// </summary>
        public string sDirectoraN
        {
            get { return this.sdirectoraN; }
            set { this.sdirectoraN = value; }
        }

        /// <summary>
        /// Get and Set sNombreumN
        /// </summary>
        public string sNombreumN
        {
            get { return this.snombreumN; }
            set { this.snombreumN = value; }
        }
        #endregion
        #region Metodos
        /// <summary>
        /// The layout is the base row, then the nine local values in field order, each followed by
        /// a pipe. dFechaNacimientoN prints in the current culture's general date-and-time format.
        /// </summary>
        public override string ToString()
        {
            string row = "";
            row += base.ToString();
            row = row + this.sApellidoPaternoN + "|";
            row = row + this.sApellidoMaternoN + "|";
            row = row + this.sNombreN + "|";
            row = row + this.sNSSN + "|";
            row = row + this.sCURPNino + "|";
            row = row + this.dFechaNacimientoN + "|";
            row = row + this.sGeneroN + "|";
            row = row + this.sDirectoraN + "|";
            row = row + this.sNombreumN + "|";
            return row;
        }
        #endregion Metodos
    }
}
