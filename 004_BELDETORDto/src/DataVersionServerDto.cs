/*
 * Carries an integer version number and a DateTime, filled through the constructors or setters;
 * ToString writes both as pipe-terminated segments after the base text.
 */
using System;

namespace BELDETOR.Dto
{
    public class DataVersionServerDto : AbstractDto
    {
        #region Constructors
        public DataVersionServerDto()
        {
        }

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

        #region Atributes
        
        #region iversion
        int iversion = 0;
        public int iVersion
        {
            get { return this.iversion; }
            set { this.iversion = value; }
        }
        #endregion

        #region ffecha
        /// <summary>
        /// Defaults to the local time at construction rather than DateTime.MinValue, so a
        /// parameterless instance already holds a current timestamp.
        /// </summary>
        DateTime ffecha = DateTime.Now;
        public DateTime fFecha
        {
            get { return this.ffecha; }
            set { this.ffecha = value; }
        }
        #endregion
        #endregion

        #region Utilities

        public override string ToString()
        {
            String str = "";
            str += base.ToString();
            str += this.iVersion + "|";
            // Concatenating a DateTime uses the current culture's default format, so this text
            // varies with the machine's culture settings.
            str += this.fFecha + "|";
            return str;
        }
        #endregion
    }
}
