/*
 * Holds thirteen values for one report line. These are a Sala key and description, a short
 * category key and description, seven int counts, a turno key and an indicator string. Nothing is
 * computed here: every count is stored exactly as supplied by a constructor, setter or copy
 * source. ToString writes all thirteen in declaration order after base.ToString(). StartNullDto
 * nulls the five strings and leaves the numbers untouched.
 */
namespace BELDETOR.Dto
{
    public class ReporteIndicadoresPersonalContratadoDto : AbstractDto
    {
        /// <summary>
        /// Every field starts non-null: strings empty and numbers 0. A default instance therefore
        /// prints as the base text followed by empty and zero segments.
        /// </summary>
        private string scveNumeroSala = "";
        private string sdescSala = "";
        private short sicveCategoria = 0;
        private string sdescCategoria = "";
        private int icapacidad = 0;
        private int ininosInscritos = 0;
        private int iplantillaTeorica = 0;
        private int iplantillaContratada = 0;
        private int iplazasNoCubiertas = 0;
        private int itotalAsistencias = 0;
        private int itotalFaltas = 0;
        private string scveTurno = "";
        private string sindicador = "";

        #region Constructors
        public ReporteIndicadoresPersonalContratadoDto() { }

        /// <summary>
        /// Takes thirteen positional arguments in field order. Most are int, so two swapped counts
        /// still compile; callers have to pass them in exactly this order.
        /// </summary>
        public ReporteIndicadoresPersonalContratadoDto(string scveNumeroSala, string sDescSala, short sicveCategoria, string sdescCategoria, int icapacidad, int ininosInscritos, int iplantillaTeorica, int iplantillaContratada, int iplazasNoCubiertas, int itotalAsistencias, int itotalFaltas, string scveTurno, string sindicador)
        {
            this.scveNumeroSala = scveNumeroSala;
            // Assigns through the sDescSala property rather than the field. The property stores
            // into sdescSala, so the effect is the same.
            this.sDescSala = sDescSala;
            this.sicveCategoria = sicveCategoria;
            this.sdescCategoria = sdescCategoria;
            this.icapacidad = icapacidad;
            this.ininosInscritos = ininosInscritos;
            this.iplantillaTeorica = iplantillaTeorica;
            this.iplantillaContratada = iplantillaContratada;
            this.iplazasNoCubiertas = iplazasNoCubiertas;
            this.itotalAsistencias = itotalAsistencias;
            this.itotalFaltas = itotalFaltas;
            this.scveTurno = scveTurno;
            this.sindicador = sindicador;
        }

        /// <summary>
        /// The copy mirrors the value constructor: it uses the property for sDescSala and the
        /// fields for everything else.
        /// </summary>
        public ReporteIndicadoresPersonalContratadoDto(ReporteIndicadoresPersonalContratadoDto dto)
        {
            this.scveNumeroSala = dto.scveNumeroSala;
            this.sDescSala = dto.sDescSala;
            this.sicveCategoria = dto.sicveCategoria;
            this.sdescCategoria = dto.sdescCategoria;
            this.icapacidad = dto.icapacidad;
            this.ininosInscritos = dto.ininosInscritos;
            this.iplantillaTeorica = dto.iplantillaTeorica;
            this.iplantillaContratada = dto.iplantillaContratada;
            this.iplazasNoCubiertas = dto.iplazasNoCubiertas;
            this.itotalAsistencias = dto.itotalAsistencias;
            this.itotalFaltas = dto.itotalFaltas;
            this.scveTurno = dto.scveTurno;
            this.sindicador = dto.sindicador;
        }
        #endregion Constructors

        #region Getter y Setter
        /// <summary>
        /// Get and Set sCveNumeroSala
        /// </summary>
        public string sCveNumeroSala
        {
            get { return this.scveNumeroSala; }
            set { this.scveNumeroSala = value; }
        }

        /// <summary>
        /// Get and Set sDescSala
        /// </summary>
        public string sDescSala
        {
            get { return this.sdescSala; }
            set { this.sdescSala = value; }
        }

        /// <summary>
        /// Get and Set siCveCategoria
        /// </summary>
        public short siCveCategoria
        {
            get { return this.sicveCategoria; }
            set { this.sicveCategoria = value; }
        }

        /// <summary>
        /// Get and Set sDescCategoria
        /// </summary>
        public string sDescCategoria
        {
            get { return this.sdescCategoria; }
            set { this.sdescCategoria = value; }
        }

        /// <summary>
        /// Get and Set iCapacidad
        /// </summary>
        public int iCapacidad
        {
            get { return this.icapacidad; }
            set { this.icapacidad = value; }
        }

        /// <summary>
        /// Get and Set iNinosInscritos
        /// </summary>
        public int iNinosInscritos
        {
            get { return this.ininosInscritos; }
            set { this.ininosInscritos = value; }
        }

        /// <summary>
        /// Get and Set iPlantillaTeorica
        /// </summary>
        public int iPlantillaTeorica
        {
            get { return this.iplantillaTeorica; }
            set { this.iplantillaTeorica = value; }
        }

        /// <summary>
        /// Get and Set iPlantillaContratada
        /// </summary>
        public int iPlantillaContratada
        {
            get { return this.iplantillaContratada; }
            set { this.iplantillaContratada = value; }
        }

        /// <summary>
        /// Get and Set iPlazasNoCubiertas
        /// </summary>
        public int iPlazasNoCubiertas
        {
            get { return this.iplazasNoCubiertas; }
            set { this.iplazasNoCubiertas = value; }
        }

        /// <summary>
        /// Get and Set iTotalAsistencias
        /// </summary>
        public int iTotalAsistencias
        {
            get { return this.itotalAsistencias; }
            set { this.itotalAsistencias = value; }
        }

        /// <summary>
        /// Get and Set iTotalFaltas
        /// </summary>
        public int iTotalFaltas
        {
            get { return this.itotalFaltas; }
            set { this.itotalFaltas = value; }
        }

        /// <summary>
        /// Get and Set sCveTurno
        /// </summary>
        public string sCveTurno
        {
            get { return this.scveTurno; }
            set { this.scveTurno = value; }
        }

        /// <summary>
        /// Get and Set sIndicador
        /// </summary>
        public string sIndicador
        {
            get { return this.sindicador; }
            set { this.sindicador = value; }
        }
        #endregion

        #region Metodos
        /// <summary>
        /// Example: with base text B and values "S1", "A", 2, "C", 30, 25, 4, 3, 1, 60, 2, "M" and
        /// "OK", the row is BS1|A|2|C|30|25|4|3|1|60|2|M|OK|. Ints print without group separators.
        /// </summary>
        public override string ToString()
        {
            string row = "";
            row += base.ToString();
            row = row + this.sCveNumeroSala + "|";
            row = row + this.sDescSala + "|";
            row = row + this.siCveCategoria + "|";
            row = row + this.sDescCategoria + "|";
            row = row + this.iCapacidad + "|";
            row = row + this.iNinosInscritos + "|";
            row = row + this.iPlantillaTeorica + "|";
            row = row + this.iPlantillaContratada + "|";
            row = row + this.iPlazasNoCubiertas + "|";
            row = row + this.iTotalAsistencias + "|";
            row = row + this.iTotalFaltas + "|";
            row = row + this.sCveTurno + "|";
            row = row + this.sIndicador + "|";
            return row;
        }

        /// <summary>
        /// Nulls the five strings, so each prints as an empty segment in ToString. The value-typed
        /// fields cannot be null and keep their counts.
        /// </summary>
        public override void StartNullDto()
        {
            this.sCveNumeroSala = null;
            this.sDescSala = null;
            this.sDescCategoria = null;
            this.sCveTurno = null;
            this.sIndicador = null;

        }
        #endregion Metodos
    }
}
