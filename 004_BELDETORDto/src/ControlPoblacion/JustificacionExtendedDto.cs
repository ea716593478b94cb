/*
 * Adds a room key, a shift key, the person's surnames and name, an end date and a registered flag
 * to the inherited justification data. The copy constructor passes the source to the base copy
 * constructor and then copies its own seven fields. ToString and StartNullDto each extend the base
 * version: ToString writes the base text before its own pipe-delimited fields, while StartNullDto
 * clears its own fields first and then delegates to the base.
 */
using System;

namespace BELDETOR.Dto.ControlPoblacion
{
    public class JustificacionExtendedDto : JustificacionDto
    {
       

        private string scveNumeroSala = "";
        private string scveTurno = "";
        private string sapellidoPaterno = "";
        private string sapellidoMaterno = "";
        private string snombre = "";
        /// <summary>
        /// The end date starts as the clock time at construction and the flag starts as false.
        /// StartNullDto is the only code here that sets them to null.
        /// </summary>
        private DateTime? dfechaHasta = DateTime.Now;
        private bool? bregistrada = false;

        public JustificacionExtendedDto() : base() { }
        /// <summary>
        /// The base copy constructor handles the inherited fields, so this body copies only the
        /// seven members declared in this class.
        /// </summary>
        public JustificacionExtendedDto(JustificacionExtendedDto dto)
            : base(dto)
        {
            this.scveNumeroSala = dto.scveNumeroSala;
            this.scveTurno = dto.scveTurno;
            this.sapellidoPaterno = dto.sapellidoPaterno;
            this.sapellidoMaterno = dto.sapellidoMaterno;
            this.snombre = dto.snombre;

            this.dfechaHasta = dto.dfechaHasta;
            this.bregistrada = dto.bregistrada;

        }


        public string sCveNumeroSala
        {
            get { return this.scveNumeroSala; }
            set { this.scveNumeroSala = value; }
        }

        public string sCveTurno
        {
            get { return this.scveTurno; }
            set { this.scveTurno = value; }
        }

        public string sApellidoPaterno
        {
            get { return this.sapellidoPaterno; }
            set { this.sapellidoPaterno = value; }
        }

        public string sApellidoMaterno
        {
            get { return this.sapellidoMaterno; }
            set { this.sapellidoMaterno = value; }
        }

        public string sNombre
        {
            get { return this.snombre; }
            set { this.snombre = value; }
        }


        public DateTime? dFechaHasta
        {
            get { return this.dfechaHasta; }
            set { this.dfechaHasta = value; }
        }

        public bool? bRegistrada
        {
            get { return this.bregistrada; }
            set { this.bregistrada = value; }
        }

        public override string ToString()
        {
            String dtoString = "";
            dtoString += base.ToString();
            dtoString += sCveNumeroSala + "|";
            dtoString += sCveTurno + "|";
            dtoString += sApellidoPaterno + "|";
            dtoString += sApellidoMaterno + "|";
            dtoString += sNombre + "|";
            // When null, the nullable date and flag become empty text between the pipes. Otherwise
            // they use their default ToString, so the date format follows the current culture and
            // the flag prints as True or False.
            dtoString += dFechaHasta + "|";
            dtoString += bRegistrada + "|";

            return dtoString;
        }

        /// <summary>
        /// Sets every field of this class to null, including the nullable date and flag, and then
        /// calls base.StartNullDto so the inherited fields are also handled by the base's own
        /// rules.
        /// </summary>
        public override void StartNullDto()
        {
            this.sCveNumeroSala = null;
            this.sCveTurno = null;
            this.sApellidoPaterno = null;
            this.sApellidoMaterno = null;
            this.sNombre = null;

            this.dFechaHasta = null;
            this.bRegistrada = null;

            base.StartNullDto();
        }
    }
}
