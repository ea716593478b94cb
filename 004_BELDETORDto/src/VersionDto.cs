/*
 * Stores a version entry as an identifier, a description, a date and an integer field named
 * iactual. Values come from the four-argument constructor, the copy constructor or the properties.
 * ToString writes them pipe-delimited after the base text.
 */
using System;

namespace BELDETOR.Dto
{
    public class VersionDto : AbstractDto
    {
        private string soidVersion = "";
        private string sdescripcion ="";
        /// <summary>
        /// The date is a non-nullable DateTime and starts as the clock time when the object is
        /// created, so it always holds a value.
        /// </summary>
        private DateTime dfecha = DateTime.Now;
        private Int32 iactual =0;
        

        public VersionDto() { }

        public VersionDto(String soidVersion, String sdescripcion, DateTime dfecha, Int32 iactual)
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

        public String sOIDVersion
        {
            get { return this.soidVersion; }
            set { this.soidVersion = value; }
        }

        public String sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }

        public DateTime dFecha
        {
            get { return this.dfecha; }
            set { this.dfecha = value; }
        }

        public Int32 iActual
        {
            get { return this.iactual; }
            set { this.iactual = value; }
        }

      

        public override string ToString()
        {
            String dtoString = "";
            dtoString += base.ToString();
            dtoString += sOIDVersion + "|";
            dtoString += sDescripcion + "|";
            // The date is written with DateTime's default ToString, so its text depends on the
            // current culture. Parsing this string back must use the same culture.
            dtoString += dFecha + "|";
            dtoString += iActual + "|";


            return dtoString;
        }
    }
}
