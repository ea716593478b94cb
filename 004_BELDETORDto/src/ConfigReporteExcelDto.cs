/*
 * A plain data holder pairing an integer key and a string key (scveIdentificacionFK) with two
 * integers, ifila and icolumna. Values come in through the four-argument constructor, the copy
 * constructor or the setters, and leave through the properties or ToString. Nothing is validated
 * or computed.
 */
using System;

namespace BELDETOR.Dto
{
    public class ConfigReporteExcelDto : AbstractDto
    {
        #region Constructors
        public ConfigReporteExcelDto()
        {
        }

        /// <summary>
        /// Arguments are stored as given, so zero or negative ifila and icolumna values and a null
        /// string key are all kept.
        /// </summary>
        public ConfigReporteExcelDto(int icveReporteExcel, string scveIdentificacionFK, int ifila,
            int icolumna)
        {
            this.icveReporteExcel = icveReporteExcel;
            this.scveIdentificacionFK = scveIdentificacionFK;
            this.ifila = ifila;
            this.icolumna = icolumna;
        }

        /// <summary>
        /// Reads the source's private fields directly, which C# allows within the same class; a
        /// null dto throws NullReferenceException on the first read.
        /// </summary>
        public ConfigReporteExcelDto(ConfigReporteExcelDto dto)
        {
            this.icveReporteExcel = dto.icveReporteExcel;
            this.scveIdentificacionFK = dto.scveIdentificacionFK;
            this.ifila = dto.ifila;
            this.icolumna = dto.icolumna;
        }
        #endregion

        #region Atributes
        #region icvereporteexcel
        int icveReporteExcel = 0;
        public int iCveReporteExcel
        {
            get { return this.icveReporteExcel; }
            set { this.icveReporteExcel = value; }
        }
        #endregion

        #region scveidentificacionfk
        /// <summary>
        /// Starts as an empty string, so the property returns null only if null is assigned.
        /// </summary>
        String scveIdentificacionFK = "";
        public String sCveIdentificacionFK
        {
            get { return this.scveIdentificacionFK; }
            set { this.scveIdentificacionFK = value; }
        }
        #endregion

        #region ifila
        int ifila = 0;
        public int iFila
        {
            get { return this.ifila; }
            set { this.ifila = value; }
        }
        #endregion

        #region icolumna
        int icolumna = 0;
        public int iColumna
        {
            get { return this.icolumna; }
            set { this.icolumna = value; }
        }
        #endregion
        #endregion

        #region Utilities
        /// <summary>
        /// Appends each value plus a trailing pipe after the base text; for example 3, "A1", 5, 2
        /// yields the base text followed by "3|A1|5|2|".
        /// </summary>
        public override string ToString()
        {
            String str = "";
            str += base.ToString();
            str += this.iCveReporteExcel + "|";
            str += this.sCveIdentificacionFK + "|";
            str += this.iFila + "|";
            str += this.iColumna + "|";
            return str;
        }
        #endregion
    }
}
