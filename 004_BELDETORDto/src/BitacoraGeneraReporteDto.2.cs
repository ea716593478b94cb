/*
 * Records one report generation: a report id, an emission date, a report month, a period number
 * and the time of the last generation. Values come in through the five-argument constructor, the
 * copy constructor or the setters, and none of them validate. The dates and the period are plain
 * value types, so they always hold a value and only the strings can be null. The class has no
 * StartNullDto override.
 */
using System;

namespace BELDETOR.Dto
{
     public class BitacoraGeneraReporteDto: AbstractDto
    {
        private string sidreporte = "";
        /// <summary>
        /// Both dates default to the moment the instance is constructed, because field initializers
        /// run on every constructor call before its body.
        /// </summary>
        private DateTime dfechaemision = DateTime.Now;
        private string smesreporte = "";
        private int iperiodoreporte = 0;

        private DateTime dfechaultimageneracion = DateTime.Now;

        //Ctors

        public BitacoraGeneraReporteDto()
        {
        }

        public BitacoraGeneraReporteDto(string sidreporte, DateTime dfechaemision, string smesreporte, int iperiodoreporte, DateTime dfechaultimageneracion)
        {
                this.sidreporte=sidreporte;
                this.dfechaemision=dfechaemision;
                this.smesreporte=smesreporte;
                this.iperiodoreporte=iperiodoreporte;
                this.dfechaultimageneracion=dfechaultimageneracion;
        }

        /// <summary>
        /// Copies field by field. A null argument throws NullReferenceException.
        /// </summary>
        public BitacoraGeneraReporteDto(BitacoraGeneraReporteDto Dto)
        {
            this.sidreporte=Dto.sidreporte;
            this.dfechaemision=Dto.dfechaemision;
            this.smesreporte=Dto.smesreporte;
            this.iperiodoreporte=Dto.iperiodoreporte;
            this.dfechaultimageneracion=Dto.dfechaultimageneracion;
        }

        //Getters y Setters

        public string sIdReporte
        {
            get
            {
                return sidreporte;
            }
            set
            {
                sidreporte = value;
            }
        }


        public DateTime dFechaEmision
        {
            get
            {
                return dfechaemision;
            }
            set
            {
                dfechaemision = value;
            }
        }


        public string sMesReporte
        {
            get
            {
                return smesreporte;
            }
            set
            {
                smesreporte = value;
            }
        }

        public int iPeriodoReporte
        {
            get
            {
                return iperiodoreporte;
            }
            set
            {
                iperiodoreporte = value;
            }
        }


        public DateTime dFechaUltimaGeneracion
        {
            get
            {
                return dfechaultimageneracion;
            }
            set
            {
                dfechaultimageneracion = value;
            }
        }



        /// <summary>
        /// Starts with the base text, then adds the five values, each followed by a pipe. Dates use
        /// the current culture, so the same instance can render differently on another machine. A
        /// null string adds nothing between its pipes.
        /// </summary>
        public override string ToString()
        {
            string SharpToString = "";

            SharpToString += base.ToString();
            SharpToString += this.sIdReporte + "|";
            SharpToString += this.dFechaEmision.ToString() + "|";
            SharpToString += this.sMesReporte + "|";
            SharpToString += this.iPeriodoReporte.ToString() + "|";
            SharpToString += this.dFechaUltimaGeneracion.ToString() + "|";
            return SharpToString;

        }

    }
}
