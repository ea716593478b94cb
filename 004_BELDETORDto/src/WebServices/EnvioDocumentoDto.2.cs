/*
 * Groups the values used to send a document as auto-properties whose strings start as null. These
 * cover the report and query months, RFC, certificate and key paths with a certificate password,
 * and the unit, room, shift and last service day. ToString writes part of them as pipe-delimited
 * text.
 */
using System;

namespace BELDETOR.Dto.WebServices
{
    public class EnvioDocumentoDto : AbstractDto
    {
        #region Constructores
        public EnvioDocumentoDto()
            : base()
        {

        }
        #endregion

        #region Atributos
        public string sMesInfo { get; set; }
        public string sRFC { get; set; }
        public string sPathCertificado { get; set; }
        public string sPwdCertificado { get; set; }
        public string sCveDelegacion { get; set; }
        public string sCveNumeroUnidad { get; set; }
        public string sMesConsulta { get; set; }
        public string sTipoMovimiento { get; set; }
        public string sCveNumeroSala { get; set; }
        public string sCveTurno { get; set; }
        public string sPathKey { get; set; }
        public DateTime dUltimoDiaServicio { get; set; }
        #endregion

        #region Métodos
        public override string ToString()
        {
            string sColumnas = "";

            // A null string property concatenates as empty, so an unset field leaves just "|". A
            // new instance prints seven "|", then the short date of DateTime.MinValue, then a
            // final "|".
            sColumnas += sMesInfo + "|";
            sColumnas += sRFC + "|";
            sColumnas += sPathCertificado + "|";
            sColumnas += sPwdCertificado + "|";
            sColumnas += sCveNumeroSala + "|";
            sColumnas += sCveTurno + "|";
            sColumnas += sPathKey + "|";
            sColumnas += dUltimoDiaServicio.ToShortDateString() + "|";

            return sColumnas;
        }
        #endregion
    }
}
