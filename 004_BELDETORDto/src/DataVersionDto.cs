/*
 * Holds a version string, a timestamp and a command string, built empty, from values through the
 * properties, or by copying another instance. There is no ToString override, so printed output
 * comes from the base class alone.
 */
using System;


namespace BELDETOR.Dto
{
    public class DataVersionDto : AbstractDto
    {
        #region CampoDB
            private String sversion = "";
            /// <summary>
            /// Defaults to the clock reading at construction, not to an empty date, so an unset
            /// instance still looks dated.
            /// </summary>
            private DateTime ffecha = DateTime.Now;
            private String scomando = "";
        #endregion

        #region Constructores

        public DataVersionDto()
            : base()
        {
        }

        public DataVersionDto(String version, DateTime fecha, String comando)
        {
            this.sVersion = version;
            this.fFecha = fecha;
            this.sComando = comando;
        }

        public DataVersionDto(DataVersionDto dto)
        {
            sVersion = dto.sVersion;
            fFecha = dto.fFecha;
            sComando = dto.sComando;
        }
        #endregion

        #region Encapsulamiento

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
