/*
 * Holds three file-name strings for a database configuration and writes them as a pipe-separated
 * line after the base class text. The parameterless constructor leaves all three as empty strings.
 * The three-argument constructor takes them as given, and the copy constructor takes them from
 * another instance. StartNullDto switches all three to null.
 */
using System;


namespace BELDETOR.Dto.BDConfig
{
    public class BDConfigDto : Dto.AbstractDto
    {
        /*  ATRIBUTOS  --------------------------------------------------------------------------------- */
        private string sarchivoBackUpNew = "";
        private string sarchivoData = "";
        private string sarchivoLog = "";
        
        /*  CONSTRUCTORES  --------------------------------------------------------------------------------- */
        public BDConfigDto()
        {
        }
        
        /// <summary>
        /// Arguments are stored without checks, so null or empty names pass through unchanged.
        /// </summary>
        public BDConfigDto(string sarchivoBackUpNew, string sarchivoData, string sarchivoLog)
        {
            this.sarchivoBackUpNew = sarchivoBackUpNew;
            this.sarchivoData = sarchivoData;
            this.sarchivoLog = sarchivoLog;
        }
        
        /// <summary>
        /// Strings are immutable, so sharing the references keeps the copy independent of later
        /// changes to dto; a null dto throws NullReferenceException.
        /// </summary>
        public BDConfigDto(BDConfigDto dto)
        {
            this.sarchivoBackUpNew = dto.sarchivoBackUpNew;
            this.sarchivoData = dto.sarchivoData;
            this.sarchivoLog = dto.sarchivoLog;
        }
        
        /*  PROPIEDADES  ---------------------------------------------------------------------------------- */
        public string sArchivoBackUpNew
        {
            get { return sarchivoBackUpNew; }
            set { sarchivoBackUpNew = value; }
        }
        public string sArchivoData
        {
            get { return sarchivoData; }
            set { sarchivoData = value; }
        }
        public string sArchivoLog
        {
            get { return sarchivoLog; }
            set { sarchivoLog = value; }
        }

        /*  OVERRIDES  ---------------------------------------------------------------------------------- */
        public override string ToString()
        {
            // Each value ends with "|" and a null value prints as nothing, so after StartNullDto
            // the tail is "|||".
            String resultado = "";
            resultado += base.ToString();
            resultado += sarchivoBackUpNew + "|";
            resultado += sArchivoData + "|";
            resultado += sArchivoLog + "|";
            return resultado;
        }
        public override void StartNullDto()
        {
            // The initializers give empty strings, but this leaves every value null.
            sarchivoBackUpNew = null;
            sArchivoData = null;
            sArchivoLog = null;
        }
    }
}
