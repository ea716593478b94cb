/*
 * Carries one report-log entry: a report id, an emission date, a month string, an integer period
 * and a last-generation date. The empty constructor keeps the field defaults, the five-argument
 * constructor overwrites all of them, and the copy constructor takes every value from another
 * instance. ToString joins the base text and the five values, each followed by a pipe.
 */
using System;

namespace BELDETOR.Dto
{
    public class BitacoraGeneraReporteDto : AbstractDto
    {
        public BitacoraGeneraReporteDto()
            : base()
        {

        }

        public BitacoraGeneraReporteDto(String sidreporte, DateTime dfechaemision, String smesreporte, int iperiodoreporte, DateTime dfechaultimageneracion)
        {
            this.sidreporte = sidreporte;
            this.dfechaemision = dfechaemision;
            this.smesreporte = smesreporte;
            this.iperiodoreporte = iperiodoreporte;
            this.dfechaultimageneracion = dfechaultimageneracion;
        }

        public BitacoraGeneraReporteDto(BitacoraGeneraReporteDto Dto)
        {
            this.sidreporte = Dto.sidreporte;
            this.dfechaemision = Dto.dfechaemision;
            this.smesreporte = Dto.smesreporte;
            this.iperiodoreporte = Dto.iperiodoreporte;
            this.dfechaultimageneracion = Dto.dfechaultimageneracion;
        }

        private String sidreporte = "";
        /// <summary>
        /// DateTime.Now is read separately for each date field, so the two dates can differ by a
        /// few ticks. Field initializers run before any constructor body, so the value and copy
        /// constructors replace these dates afterwards.
        /// </summary>
        private DateTime dfechaemision = DateTime.Now;
        private String smesreporte = "";
        private int iperiodoreporte = 0;
        private DateTime dfechaultimageneracion = DateTime.Now;

        public String sIdReporte
        {
            get { return sidreporte; }
            set { this.sidreporte = value; }
        }

        public DateTime dFechaEmision
        {
            get { return dfechaemision; }
            set { this.dfechaemision = value; }
        }

        public String sMesReporte
        {
            get { return smesreporte; }
            set { this.smesreporte = value; }
        }

        public int iPeriodoReporte
        {
            get { return iperiodoreporte; }
            set { this.iperiodoreporte = value; }
        }

        public DateTime dFechaUltimaGeneracion
        {
            get { return dfechaultimageneracion; }
            set { this.dfechaultimageneracion = value; }
        }

        /// <summary>
        /// Dates print in DateTime's default culture-dependent format, so the same value can render
        /// differently on different machines.
        /// </summary>
        public override string ToString()
        {
            String asResultado = "";
            asResultado += base.ToString();
            asResultado += sIdReporte + "|";
            asResultado += dFechaEmision + "|";
            asResultado += sMesReporte + "|";
            asResultado += iPeriodoReporte + "|";
            asResultado += dFechaUltimaGeneracion + "|";

            return asResultado;
        }

    }

}
