/*
 * Holds an integer version and a date, and renders them as version, '|', date, '|' after the base
 * class's text.
 */
using System;


namespace BELDETOR.Dto
{
    public class DataVersionServerDto : AbstractDto
    {
        int iversion = 0;
        DateTime ffecha = DateTime.Now;

        #region Constructors
        public DataVersionServerDto() { }
        public DataVersionServerDto(int version, DateTime fecha)
        {
            this.iVersion = version;
            this.fFecha = fecha;
        }
        public DataVersionServerDto(DataVersionServerDto dto)
        {
            this.iVersion = dto.iVersion;
            this.fFecha = dto.fFecha;
        }
        #endregion

        #region Properties
        public int iVersion
        {
            get { return iversion; }
            set { iversion = value; }
        }

        public DateTime fFecha
        {
            get { return ffecha; }
            set { ffecha = value; }
        }
        #endregion

        #region Herencia
        /// <summary>
        /// The date uses DateTime's default current-culture format, so the same value can print
        /// differently on machines with other regional settings. For example, version 3 gives '3|',
        /// then the date and a final '|'.
        /// </summary>
        public override String ToString()
        {
            String salida = "";
            salida += base.ToString();
            salida += iVersion.ToString() + "|";
            salida += fFecha.ToString() + "|";
            return salida;
        }
        #endregion

    }
}
