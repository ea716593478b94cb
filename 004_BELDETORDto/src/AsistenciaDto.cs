/*
 * Holds one attendance record as nullable properties backed by private fields, built from
 * defaults, from explicit values, or as a copy of another record. ToString flattens it into a
 * pipe-separated line after the base text, and StartNullDto clears it to nulls.
 */
using System;

namespace BELDETOR.Dto
{
    public class AsistenciaDto : AbstractDto
    {
        /// <summary>
        /// A fresh record starts with zero, the current local time, empty strings and false rather
        /// than nulls.
        /// </summary>
        int? iconsecutivo = 0;
        DateTime? dfecha = DateTime.Now;
        String smesIngreso = "";

        String scURPNino = "";
        /// <summary>
        /// Unlike the other value fields this one is not nullable, so it defaults to 0.
        /// </summary>
        short iesManual;

        String shora = "";
        short? icveTipoPersona = 0;

        bool? benviar = false;


        public AsistenciaDto()
        {
        }

        /// <summary>
        /// Each non-nullable argument fills a nullable property, so only a null string argument
        /// leaves a null here.
        /// </summary>
        public AsistenciaDto(int iconsecutivo, DateTime fecha, String mesIngreso, String CURPNino, short esManual, String hora, short cveTipoPersona, bool benviar)
        {
            this.iConsecutivo = iconsecutivo;

            this.dFecha = fecha;



            this.sMesIngreso = mesIngreso;

            this.sCURPNino = CURPNino;



            this.iEsManual = esManual;

            this.sHora = hora;


            this.iCveTipoPersona = cveTipoPersona;


            this.bEnviar = benviar;


        }

        /// <summary>
        /// A null dto throws NullReferenceException on the first property read.
        /// </summary>
        public AsistenciaDto(AsistenciaDto dto)
        {

            this.iConsecutivo = dto.iConsecutivo;

            this.dFecha = dto.dFecha;


            this.sMesIngreso = dto.sMesIngreso;

            this.sCURPNino = dto.sCURPNino;

            
            this.iEsManual = dto.iEsManual;
            
            this.sHora = dto.sHora;
            
            this.iCveTipoPersona = dto.iCveTipoPersona;
            
            this.bEnviar = dto.bEnviar;
            
        }

        public int? iConsecutivo { get { return this.iconsecutivo; } set { this.iconsecutivo = value; } }

        public DateTime? dFecha { get { return this.dfecha; } set { this.dfecha = value; } }

        public String sMesIngreso { get { return this.smesIngreso; } set { this.smesIngreso = value; } }

        public String sCURPNino { get { return this.scURPNino; } set { this.scURPNino = value; } }

        public short iEsManual { get { return this.iesManual; } set { this.iesManual = value; } }
        public String sHora { get { return this.shora; } set { this.shora = value; } }
        public short? iCveTipoPersona { get { return this.icveTipoPersona; } set { this.icveTipoPersona = value; } }

        public bool? bEnviar { get { return this.benviar; } set { this.benviar = value; } }

      
        /// <summary>
        /// Each value is followed by "|". A null property adds an empty string, so a cleared record
        /// keeps the same separator count. The date uses the current culture's default format.
        /// </summary>
        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            cadena += iConsecutivo + "|" ;
            cadena += dFecha + "|";
            cadena += sMesIngreso + "|";
            cadena += sCURPNino + "|";
            cadena += iEsManual.ToString() + "|";
            cadena += sHora + "|";
            cadena += iCveTipoPersona + "|";
            cadena += bEnviar+ "|";

            return cadena;
        }






        /// <summary>
        /// iEsManual keeps its value, since a short cannot hold null.
        /// </summary>
        public override void StartNullDto()
        {
            this.iConsecutivo = null;

            this.dFecha = null;



            this.sMesIngreso = null;

            this.sCURPNino = null;

            


            this.sHora = null;
            
            this.iCveTipoPersona = null;
            
            this.bEnviar = null;
        }
    }
}
