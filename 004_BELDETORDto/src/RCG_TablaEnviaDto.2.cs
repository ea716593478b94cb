/*
 * Holds an integer sequence number, two strings, a timestamp and a flag in get/set properties,
 * built empty, from five values, or as a copy of another instance. ToString appends the five
 * values after the base class text, each followed by a pipe.
 */
using System;

namespace BELDETOR.Dto
{
    public class RCG_TablaEnviaDto : AbstractDto
    {
        #region [ATRIBUTOS]
        int iconsecutivo = 0;
        string sidSolicitud = "";
        string stabla = "";
        /// <summary>
        /// Defaults to the clock reading at creation, and the flag defaults to false. An instance
        /// built with the empty constructor is therefore stamped with its creation time.
        /// </summary>
        DateTime dfecha = DateTime.Now;
        bool bprocesada = false;
        #endregion

        #region [CONSTRUCTOR]
        public RCG_TablaEnviaDto() 
        {
        }
        public RCG_TablaEnviaDto(int iconsecutivo, string sidSolicitud, string stabla, DateTime dfecha, bool bprocesada)
        {
            this.iconsecutivo = iconsecutivo;
            this.sidSolicitud = sidSolicitud;
            this.stabla = stabla;
            this.dfecha = dfecha;
            this.bprocesada = bprocesada;
        }
        /// <summary>
        /// Every field is either immutable or a value type, so the copy shares no mutable state
        /// with its source.
        /// </summary>
        public RCG_TablaEnviaDto(RCG_TablaEnviaDto dto)
        {
            this.iconsecutivo = dto.iconsecutivo;
            this.sidSolicitud = dto.sidSolicitud;
            this.stabla = dto.stabla;
            this.dfecha = dto.dfecha;
            this.bprocesada = dto.bprocesada;
        }
        #endregion

        #region [OBTENER Y ESTABLECER]

        public int iConsecutivo { get { return iconsecutivo; } set { iconsecutivo = value; } }
        public string sIdSolicitud { get { return sidSolicitud; } set { sidSolicitud = value; } }
        public string sTabla { get { return stabla; } set { stabla = value; } }
        public DateTime dFecha { get { return dfecha; } set { dfecha = value; } }
        public bool bProcesada { get { return bprocesada; } set { bprocesada = value; } }
        #endregion

        /// <summary>
        /// For example, number 3, strings "S" and "T" and a false flag give 3|S|T|, then the date
        /// in the current culture's format, then False|.
        /// </summary>
        public override string ToString()
        {
            string lineText = "";
            lineText += base.ToString();
            
            lineText += iConsecutivo.ToString() + "|";
            lineText += sIdSolicitud + "|";
            lineText += sTabla + "|";
            lineText += dFecha.ToString() + "|";
            lineText += bProcesada.ToString() + "|";

            return lineText;
        }
    }
}
