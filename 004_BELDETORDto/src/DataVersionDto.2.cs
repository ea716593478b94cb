/*
 * Holds a version string, a date and a command string, with plain constructors and properties. It
 * adds no ToString or StartNullDto override of its own.
 */
using System;


namespace BELDETOR.Dto
{
    public class DataVersionDto : AbstractDto
    {
        String sversion = "";
        /// <summary>
        /// Set to the creation time, so a default-built instance carries the moment it was made
        /// until fFecha is assigned.
        /// </summary>
        DateTime ffecha = DateTime.Now;
        String scomando = "";

        #region Constructors
        public DataVersionDto() { }
        public DataVersionDto(String version, DateTime fecha, String comando)
        {
            this.sVersion = version;
            this.fFecha = fecha;
            this.sComando = comando;
        }
        public DataVersionDto(DataVersionDto dto)
        {
            this.sVersion = dto.sVersion;
            this.fFecha = dto.fFecha;
            this.sComando = dto.sComando;
        }
        #endregion

        #region Properties
        public String sVersion
        {
            get { return sversion; }
            set { sversion = value; }
        }

        public DateTime fFecha
        {
            get { return ffecha; }
            set { ffecha = value; }
        }

        public String sComando
        {
            get { return scomando; }
            set { scomando = value; }
        }
        #endregion


    }
}
