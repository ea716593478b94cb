/*
 * Adds a send-status number, an IN status text, an attendance folio and an attendance send date to
 * the send-log DTO, and appends them to the base pipe-delimited ToString text.
 */
using System;

namespace BELDETOR.Dto.WebServices
{
    public class BitacoraEnvioExtendedDto : BitacoraEnviosDto
    {
        #region Atributos
        private int iestatusEnvio = 0;
        private string sestatusIN = "";
        private string sfolioAsistencia = "";
        /// <summary>
        /// Captures the clock at construction, so an unset date still prints as the day of
        /// creation.
        /// </summary>
        private DateTime dfechaEnvioAsistencia = DateTime.Now;
        #endregion

        #region Constructores
        public BitacoraEnvioExtendedDto()
            : base()
        {

        }

        public BitacoraEnvioExtendedDto(BitacoraEnvioExtendedDto dto)
            : base(dto)
        {
            iEstatusEnvio = dto.iEstatusEnvio;
            sEstatusIN = dto.sEstatusIN;
        }
        #endregion

        #region Accesadores
        public int iEstatusEnvio
        {
            get { return iestatusEnvio; }
            set { iestatusEnvio = value; }
        }

        public string sEstatusIN
        {
            get { return sestatusIN; }
            set { sestatusIN = value; }
        }

        public string sFolioAsistencia
        {
            get { return sfolioAsistencia; }
            set { sfolioAsistencia = value; }
        }
        public DateTime dFechaEnvioAsistencia
        {
            get { return dfechaEnvioAsistencia; }
            set { dfechaEnvioAsistencia = value; }
        }
        #endregion

        #region Metodos
        public override string ToString()
        {
            string sColumnas = "";

            // No separator is inserted after the base text. Each added value that follows ends in
            // "|".
            sColumnas += base.ToString();
            sColumnas += iEstatusEnvio.ToString() + "|";
            sColumnas += sEstatusIN + "|";
            // sFolioAsistencia must not be null when this runs, because calling ToString on a null
            // string throws NullReferenceException.
            sColumnas += sFolioAsistencia.ToString() + "|";
            // Writes only the date part, in the current culture's short format.
            sColumnas += dFechaEnvioAsistencia.ToShortDateString().ToString() + "|";

            return sColumnas;
        }
        #endregion
    }
}
