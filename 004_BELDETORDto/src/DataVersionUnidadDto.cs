/*
 * Carries an integer version, a timestamp, a StringBuilder of command text and an integer server
 * value; both non-default constructors assign through the properties.
 */
using System;
using System.Text;

namespace BELDETOR.Dto
{
    public class DataVersionUnidadDto : AbstractDto
    {
        private Int32 iversion = 0;
        /// <summary>
        /// Defaults to the time of construction rather than to a fixed value.
        /// </summary>
        private DateTime dfecha = DateTime.Now;
        /// <summary>
        /// Default instances start with an empty builder, so Append works without assigning one
        /// first.
        /// </summary>
        private StringBuilder scomando = new StringBuilder();
        private Int32 iserver = 0;

        public DataVersionUnidadDto()
        {
        }

        public DataVersionUnidadDto(Int32 version, DateTime fecha, StringBuilder comando, Int32 server)
        {
            this.iVersion = version;
            this.dFecha = fecha;
            this.sComando = comando;
            this.iServer = server;
        }

        public DataVersionUnidadDto(DataVersionUnidadDto dto)
        {
            this.iVersion = dto.iVersion;
            this.dFecha = dto.dFecha;
            // Copies the builder reference, so appending through the copy's sComando also changes
            // the source's text.
            this.sComando = dto.sComando;
            this.iServer = dto.iServer;
        }

        //*******************get and sets

        public Int32 iVersion
        {
            get { return iversion; }
            set { this.iversion = value; }
        }

        public DateTime dFecha
        {
            get { return dfecha; }
            set { this.dfecha = value; }
        }

        public StringBuilder sComando
        {
            get { return scomando; }
            set { this.scomando = value; }
        }

        public Int32 iServer
        {
            get { return iserver; }
            set { this.iserver = value; }
        }


    }
}
