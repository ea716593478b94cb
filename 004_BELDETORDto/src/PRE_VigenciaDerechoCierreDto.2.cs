/*
 * Holds three integers, two flags and two dates in get/set properties over private fields. An
 * instance is built empty, from seven values in order, or as a copy of another instance. ToString
 * writes all seven values after the base class text, each followed by a pipe.
 */
using System;

namespace BELDETOR.Dto
{
    public class PRE_VigenciaDerechoCierreDto : AbstractDto
    {
        #region [ATRIBUTOS]
        int iperiodo = 0;
        int imes = 0;
        int ianio = 0;
        bool bcerrado = false;
        /// <summary>
        /// Each date is read from the clock separately when an instance is created. The start and
        /// end of an instance built with the empty constructor can therefore differ by a few ticks.
        /// </summary>
        DateTime dfechaInicio = DateTime.Now;
        DateTime dfechaFin = DateTime.Now;
        bool bnotificacionEnviada = false;
        #endregion

        #region [CONSTRUCTOR]
        public PRE_VigenciaDerechoCierreDto() 
        {
        }
        public PRE_VigenciaDerechoCierreDto(int iperiodo, int imes, int ianio, bool bcerrado, DateTime dfechaInicio, DateTime dfechaFin, bool bnotificacionEnviada)
        {
            this.iperiodo = iperiodo;
            this.imes = imes;
            this.ianio = ianio;
            this.bcerrado = bcerrado;
            this.dfechaInicio = dfechaInicio;
            this.dfechaFin = dfechaFin;
            this.bnotificacionEnviada = bnotificacionEnviada;
        }
        /// <summary>
        /// Every field is a value type, so the copy shares nothing with its source.
        /// </summary>
        public PRE_VigenciaDerechoCierreDto(PRE_VigenciaDerechoCierreDto dto)
        {
            this.iperiodo = dto.iperiodo;
            this.imes = dto.imes;
            this.ianio = dto.ianio;
            this.bcerrado = dto.bcerrado;
            this.dfechaInicio = dto.dfechaInicio;
            this.dfechaFin = dto.dfechaFin;
            this.bnotificacionEnviada = dto.bnotificacionEnviada;
        }
        #endregion

        #region [OBTENER Y ESTABLECER]
        public int iPeriodo { get { return iperiodo; } set { iperiodo = value; } }
        public int iMes { get { return imes; } set { imes = value; } }
        public int iAnio { get { return ianio; } set { ianio = value; } }
        public bool bCerrado { get { return bcerrado; } set { bcerrado = value; } }
        public DateTime dFechaInicio { get { return dfechaInicio; } set { dfechaInicio = value; } }
        public DateTime dFechaFin { get { return dfechaFin; } set { dfechaFin = value; } }
        public bool bNotificacionEnviada { get { return bnotificacionEnviada; } set { bnotificacionEnviada = value; } }
        #endregion

        /// <summary>
        /// Flags print as True or False, and dates use the current culture's format, so the output
        /// depends on regional settings. For example, period 1, month 3 and bCerrado false render
        /// as 1|3|, then the year, then False|.
        /// </summary>
        public override string ToString()
        {
            string lineText = "";
            lineText += base.ToString();
            
            lineText += iPeriodo.ToString() + "|";
            lineText += iMes.ToString() + "|";
            lineText += iAnio.ToString() + "|";
            lineText += bCerrado.ToString() + "|";
            lineText += dFechaInicio.ToString() + "|";
            lineText += dFechaFin.ToString() + "|";
            lineText += bnotificacionEnviada.ToString() + "|";

            return lineText;
        }
    }
}
