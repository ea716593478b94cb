 

/*
 * Extends AseguradoDto with eleven further values: ten strings and a nullable int. The class
 * supports copying, base-first text rendering and a reset that nulls its own fields before
 * delegating to the base reset. Each override adds only its own fields and then defers to the base
 * class for the inherited ones: ToString calls the base first, StartNullDto calls it last.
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
        /// Nullable so that StartNullDto can clear it; it starts at 0, not null.
        /// </summary>
        private int? idiasRestantes = 0;
        private string scveLocalidad = "";

        public AseguradoExtendedDto()
            : base()
        { }


        /// <summary>
        /// Chains to AseguradoDto's copy constructor so the inherited values are copied there, then
        /// copies this class's eleven fields. A null argument fails in the base call or at the
        /// first field read.
        /// </summary>
        public AseguradoExtendedDto(AseguradoExtendedDto dto)
            : base(dto)
        {
            this.sregistropatronal = dto.sregistropatronal;
            this.smatricula = dto.smatricula;
            this.shijodependiente = dto.shijodependiente;
            this.scurp1 = dto.scurp1;
            this.scurp2 = dto.scurp2;
            this.snombrepa = dto.snombrepa;
            this.scurpnino = dto.scurpnino;
            this.snombrenino = dto.snombrenino;
            this.sultimoDiaServicio = dto.sultimoDiaServicio;
            this.idiasRestantes = dto.idiasRestantes;
            this.scveLocalidad = dto.scveLocalidad;




        }

        public string sRegistroPatronal
        {
            get { return sregistropatronal; }
            set { sregistropatronal = value; }
        }

        public string sMatricula
        {
            get { return smatricula; }
            set { smatricula = value; }
        }

        public string sHijoDependiente
        {
            get { return shijodependiente; }
            set { shijodependiente = value; }
        }

        public string sCURP1
        {
            get { return scurp1; }
            set { scurp1 = value; }
        }

        public string sCURP2
        {
            get { return scurp2; }
            set { scurp2 = value; }
        }

        public string sNombrePA
        {
            get { return snombrepa; }
            set { snombrepa = value; }
        }

        public string sCURPNino
        {
            get { return scurpnino; }
            set { scurpnino = value; }
        }

        public string sNombreNino
        {
            get { return snombrenino; }
            set { snombrenino = value; }
        }

        public string sUltimoDiaServicio
        {
            get { return sultimoDiaServicio; }
            set { sultimoDiaServicio = value; }
        }

        public int? iDiasRestantes
        {
            get { return idiasRestantes; }
            set { idiasRestantes = value; }
        }

        public string sCveLocalidad
        {
            get { return scveLocalidad; }
            set { scveLocalidad = value; }
        }


        /// <summary>
        /// Starts with AseguradoDto's text and appends this class's eleven values, each followed by
        /// '|'. A null field, including iDiasRestantes after StartNullDto, adds an empty segment,
        /// so the separators keep the same count.
        /// </summary>
        public override string ToString()
        {
            string skey = "";
            skey += base.ToString();

            skey += (sRegistroPatronal) + "|";
            skey += (sMatricula) + "|";
            skey += (sHijoDependiente) + "|";
            skey += (sCURP1) + "|";
            skey += (sCURP2) + "|";
            skey += (sNombrePA) + "|";
            skey += (sCURPNino) + "|";
            skey += (sNombreNino) + "|";
            skey += (sUltimoDiaServicio) + "|";
            skey += (iDiasRestantes) + "|";
            skey += (sCveLocalidad) + "|";
            return skey;
        }

        /// <summary>
        /// Sets all eleven of this class's values to null through their properties, then lets
        /// AseguradoDto null its own. After this call, ToString shows empty segments for these
        /// fields rather than the empty-string or zero defaults.
        /// </summary>
        public override void StartNullDto()
        {

            this.sRegistroPatronal = null;
            this.sMatricula = null;
            this.sHijoDependiente = null;
            this.sCURP1 = null;
            this.sCURP2 = null;
            this.sNombrePA = null;
            this.sCURPNino = null;
            this.sNombreNino = null;
            this.sUltimoDiaServicio = null;
            this.iDiasRestantes = null;
            this.sCveLocalidad = null;
            base.StartNullDto();
        }

    }
}
