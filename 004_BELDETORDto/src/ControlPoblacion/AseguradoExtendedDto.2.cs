/*
 * Carries an insured person's extended record: the inherited AseguradoDto data plus employer
 * registration, matricula, dependent flag, two CURP values, a parent's name, a child's CURP and
 * name, last service day, remaining days and locality key. An instance starts with every string ""
 * and iDiasRestantes 0. It can also be copied from another instance, or have every field nulled by
 * StartNullDto before it is filled. ToString builds one pipe-delimited line: the base class text
 * comes first, then the extended values in declaration order, each closed by '|'.
 */
namespace BELDETOR.Dto.ControlPoblacion
{
    public class AseguradoExtendedDto : AseguradoDto
    {
        private string sregistropatronal = "";
        private string smatricula = "";
        private string shijodependiente = "";
        private string scurp1 = "";
        private string scurp2 = "";
        private string snombrepa = "";
        private string scurpnino = "";
        private string snombrenino = "";
        private string sultimoDiaServicio = "";
        /// <summary>
        /// Nullable so that StartNullDto can clear it. A null value prints as an empty segment in
        /// ToString, leaving "||" where the number would sit.
        /// </summary>
        private int? idiasRestantes = 0;
        private string scveLocalidad = "";

        public AseguradoExtendedDto() { }

        /// <summary>
        /// The base constructor copies the inherited part first, then the extended fields are
        /// assigned one by one from dto.
        /// </summary>
        public AseguradoExtendedDto(AseguradoExtendedDto dto) : base(dto)
        {
            sregistropatronal = dto.sregistropatronal;
            smatricula = dto.smatricula;
            shijodependiente = dto.shijodependiente;
            scurp1 = dto.scurp1;
            scurp2 = dto.scurp2;
            snombrepa = dto.snombrepa;
            scurpnino = dto.scurpnino;
            snombrenino = dto.snombrenino;
            sultimoDiaServicio = dto.sultimoDiaServicio;
            idiasRestantes = dto.idiasRestantes;
            scveLocalidad = dto.scveLocalidad;
        }

        public string sRegistroPatronal { get { return sregistropatronal; } set { sregistropatronal = value; } }
        public string sMatricula { get { return smatricula; } set { smatricula = value; } }
        public string sHijoDependiente { get { return shijodependiente; } set { shijodependiente = value; } }
        public string sCURP1 { get { return scurp1; } set { scurp1 = value; } }
        public string sCURP2 { get { return scurp2; } set { scurp2 = value; } }
        public string sNombrePA { get { return snombrepa; } set { snombrepa = value; } }
        public string sCURPNino { get { return scurpnino; } set { scurpnino = value; } }
        public string sNombreNino { get { return snombrenino; } set { snombrenino = value; } }
        public string sUltimoDiaServicio { get { return sultimoDiaServicio; } set { sultimoDiaServicio = value; } }
        public int? iDiasRestantes { get { return idiasRestantes; } set { idiasRestantes = value; } }
        public string sCveLocalidad { get { return scveLocalidad; } set { scveLocalidad = value; } }

        /// <summary>
        /// Field order here is the line's layout: code that splits the result on '|' finds each
        /// field by position, so adding or moving a field shifts every later index. With defaults
        /// the appended tail is nine empty segments, then "0|" for iDiasRestantes, then "|" for
        /// sCveLocalidad, giving "|||||||||0||".
        /// </summary>
        public override string ToString()
        {
            string sTxt = "";
            sTxt += base.ToString();
            sTxt += this.sRegistroPatronal + "|";
            sTxt += this.sMatricula + "|";
            sTxt += this.sHijoDependiente + "|";
            sTxt += this.sCURP1 + "|";
            sTxt += this.sCURP2 + "|";
            sTxt += this.sNombrePA + "|";
            sTxt += this.sCURPNino + "|";
            sTxt += this.sNombreNino + "|";
            sTxt += this.sUltimoDiaServicio + "|";
            sTxt += this.iDiasRestantes.ToString() + "|";
            sTxt += this.sCveLocalidad + "|";
            return sTxt;
        }

        /// <summary>
        /// Extended fields are cleared before delegating to the base, so after the call they hold
        /// null rather than the "" and 0 defaults.
        /// </summary>
        public override void StartNullDto()
        {
            sRegistroPatronal = null;
            sMatricula = null;
            sHijoDependiente = null;
            sCURP1 = null;
            sCURP2 = null;
            sNombrePA = null;
            sCURPNino = null;
            sNombreNino = null;
            sUltimoDiaServicio = null;
            iDiasRestantes = null;
            sCveLocalidad = null;
            base.StartNullDto();
        }
    }
}
