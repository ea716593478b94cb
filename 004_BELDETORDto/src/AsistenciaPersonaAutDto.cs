/*
 * Holds five nullable values for one record: a month string, a date, a child identifier, a
 * consecutive number and an authorized-person key. Values come in through the full constructor,
 * the copy constructor or the setters; ToString writes them pipe-delimited after the base text,
 * and StartNullDto blanks them all.
 */
using System;

namespace BELDETOR.Dto
{
    public class AsistenciaPersonaAutDto : AbstractDto
    {
        private string smesIngreso;
        private DateTime? dfecha;
        private string scURPNino;
        private int? iconsecutivo;
        private string scvePersonaAutorizada;

        public AsistenciaPersonaAutDto() { }

        /// <summary>
        /// Date and number are taken as non-nullable here, so an instance built this way has both
        /// set; nulls come only from the setters or StartNullDto.
        /// </summary>
        public AsistenciaPersonaAutDto(string mesIngreso, DateTime fecha, string CURPNino, int consecutivo, string cvePersonaAutorizada)
        {
            sMesIngreso = mesIngreso;
            dFecha = fecha;
            sCURPNino = CURPNino;
            iConsecutivo = consecutivo;
            sCvePersonaAutorizada = cvePersonaAutorizada;
        }

        /// <summary>
        /// Copies through the properties field by field, so the copy shares the same string
        /// references; a null argument throws NullReferenceException.
        /// </summary>
        public AsistenciaPersonaAutDto(AsistenciaPersonaAutDto dto)
        {
            sMesIngreso = dto.sMesIngreso;
            dFecha = dto.dFecha;
            sCURPNino = dto.sCURPNino;
            iConsecutivo = dto.iConsecutivo;
            sCvePersonaAutorizada = dto.sCvePersonaAutorizada;
        }

        public string sMesIngreso
        {
            set { this.smesIngreso = value; }
            get { return this.smesIngreso; }
        }

        public DateTime? dFecha
        {
            set { this.dfecha = value; }
            get { return this.dfecha; }
        }

        public string sCURPNino
        {
            set { this.scURPNino = value; }
            get { return this.scURPNino; }
        }

        public int? iConsecutivo
        {
            set { this.iconsecutivo = value; }
            get { return this.iconsecutivo; }
        }

        public string sCvePersonaAutorizada
        {
            set { this.scvePersonaAutorizada = value; }
            get { return this.scvePersonaAutorizada; }
        }

        public override string ToString()
        {
            string object_string = "";
            object_string += base.ToString();
            // Every field is followed by one pipe and a null concatenates as empty text, so an
            // all-null record yields the base text plus "|||||".
            object_string += this.sMesIngreso + "|";
            object_string += this.dFecha + "|";
            object_string += this.sCURPNino + "|";
            object_string += this.iConsecutivo + "|";
            object_string += this.sCvePersonaAutorizada + "|";

            return object_string;
        }

        public override void StartNullDto()
        {
            sMesIngreso = null;
            dFecha = null;
            sCURPNino = null;
            iConsecutivo = null;
            sCvePersonaAutorizada = null;
        }
    }
}
