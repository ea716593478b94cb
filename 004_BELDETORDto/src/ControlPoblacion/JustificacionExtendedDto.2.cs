/*
 * Extends an absence-justification record with room number, shift, the child's surnames and first
 * name, an end date and a registered flag. A new instance gets "" strings, false, and the clock
 * value at construction for dFechaHasta. The copy constructor replaces all of these with the
 * source's values, and StartNullDto turns them into nulls. ToString appends them to the base text
 * as '|'-terminated segments.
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
        /// The field initializer runs for each instance, so every new object captures DateTime.Now
        /// at the moment it is created. That includes objects built through the copy constructor,
        /// where the captured value is then overwritten by the source's.
        /// </summary>
        private DateTime? dfechaHasta = DateTime.Now;
        private bool?  bregistrada = false;

        public JustificacionExtendedDto() { }

        public JustificacionExtendedDto(JustificacionExtendedDto dto) : base(dto)
        {
            scveNumeroSala = dto.scveNumeroSala;
            scveTurno = dto.scveTurno;
            sapellidoPaterno = dto.sapellidoPaterno;
            sapellidoMaterno = dto.sapellidoMaterno;
            snombre = dto.snombre;
            dfechaHasta = dto.dfechaHasta;
            bregistrada = dto.bregistrada;
        }

        public string sCveNumeroSala { get { return scveNumeroSala; } set { scveNumeroSala = value; } }
        public string sCveTurno { get { return scveTurno; } set { scveTurno = value; } }
        public string sApellidoPaterno { get { return sapellidoPaterno; } set { sapellidoPaterno = value; } }
        public string sApellidoMaterno { get { return sapellidoMaterno; } set { sapellidoMaterno = value; } }
        public string sNombre { get { return snombre; } set { snombre = value; } }
        public DateTime? dFechaHasta { get { return dfechaHasta; } set { dfechaHasta = value; } }
        public bool? bRegistrada { get { return bregistrada; } set { bregistrada = value; } }

        public override string ToString()
        {
            string sTxt = "";
            sTxt += base.ToString();
            sTxt += this.sCveNumeroSala + "|";
            sTxt += this.sCveTurno + "|";
            sTxt += this.sApellidoPaterno + "|";
            sTxt += this.sApellidoMaterno + "|";
            sTxt += this.sNombre + "|";
            // A nullable DateTime prints in the current culture's default date-and-time format, or
            // as an empty segment when null. bRegistrada likewise prints "True", "False" or
            // nothing.
            sTxt += this.dFechaHasta.ToString() + "|";
            sTxt += this.bRegistrada.ToString() + "|";
            return sTxt;
        }

        public override void StartNullDto()
        {
            sCveNumeroSala = null;
            sCveTurno = null;
            sApellidoPaterno = null;
            sApellidoMaterno = null;
            sNombre = null;
            dFechaHasta = null;
            bRegistrada = null;
            base.StartNullDto();
        }
    }
}
