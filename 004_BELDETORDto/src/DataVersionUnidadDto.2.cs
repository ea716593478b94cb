/*
 * Holds a version number, a date, a server number, and a command kept in a StringBuilder so the
 * command text can be appended to in place.
 */
using System;
using System.Text;


namespace BELDETOR.Dto
{
    public class DataVersionUnidadDto : AbstractDto
    {
        int iversion = 0;
        DateTime dfecha = DateTime.Now;
        /// <summary>
        /// Each instance gets a fresh, empty builder. The full constructor replaces it with the
        /// caller's builder exactly as passed, null included.
        /// </summary>
        StringBuilder scomando = new StringBuilder();
        int iserver= 0;

        #region Constructors
        public DataVersionUnidadDto() { }
        public DataVersionUnidadDto(int version, DateTime fecha, StringBuilder comando, int server)
        {
            this.iVersion = version;
            this.dFecha = fecha;
            this.sComando = comando;
            this.iServer = server;
        }
        /// <summary>
        /// Copies the StringBuilder reference, not its text. Appending to sComando on the copy also
        /// changes dto's command, and the reverse.
        /// </summary>
        public DataVersionUnidadDto(DataVersionUnidadDto dto)
        {
            this.iVersion = dto.iVersion;
            this.dFecha = dto.dFecha;
            this.sComando = dto.sComando;
            this.iServer = dto.iServer;
        }
        #endregion

        #region Properties
        public int iVersion
        {
            get { return iversion; }
            set { iversion = value; }
        }

        public DateTime dFecha
        {
            get { return dfecha; }
            set { dfecha = value; }
        }

        public StringBuilder sComando
        {
            get { return scomando; }
            set { scomando= value; }
        }

        public int iServer
        {
            get { return iserver; }
            set { iserver = value; }
        }
        #endregion


    }
}
