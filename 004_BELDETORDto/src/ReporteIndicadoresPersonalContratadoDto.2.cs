/*
 * Carries one row of a staffing report per room and category. It holds room and category keys and
 * descriptions, capacity, enrolled count, theoretical and contracted staff, unfilled posts,
 * attendance and absence totals, shift, indicator text, and totals of additions and removals.
 * Private fields start at 0 or empty and are exposed by plain properties. Both constructors fill
 * the thirteen fields up to the indicator, ToString writes those same thirteen values
 * pipe-terminated, and StartNullDto turns the five string fields to null.
 */
using System;
namespace BELDETOR.Dto
{
    public class ReporteIndicadoresPersonalContratadoDto : AbstractDto
    {
        /// <summary>
        /// String fields start as "", so a new row prints empty segments, not null references.
        /// </summary>
        private string scveNumeroSala = "";
        private string sdescSala = "";
        private Int16 sicveCategoria = 0;
        private string sdescCategoria = "";
        /// <summary>
        /// The counts are plain ints with no relation enforced among them. iPlazasNoCubiertas, for
        /// instance, is stored as given and not computed from theoretical minus contracted staff.
        /// </summary>
        private int icapacidad = 0;
        private int ininosInscritos = 0;
        private int iplantillaTeorica = 0;
        private int iplantillaContratada = 0;
        private int iplazasNoCubiertas = 0;
        private int itotalAsistencias = 0;
        private int itotalFaltas = 0;
        private string scveTurno = "";
        private string sindicador = "";
        /// <summary>
        /// These two totals are outside both constructors and ToString. They stay 0 unless set
        /// through iTotalAltas and iTotalBajas, and they do not appear in the pipe text.
        /// </summary>
        private int itotalaltas = 0;
        private int itotalbajas = 0;

        public ReporteIndicadoresPersonalContratadoDto(){
        }

        /// <summary>
        /// The second parameter is named sDescSala like the property, so the assignment below goes
        /// through the property setter into sdescSala.
        /// </summary>
        public ReporteIndicadoresPersonalContratadoDto(string scveNumeroSala, string sDescSala, short sicveCategoria, string sdescCategoria, int icapacidad, int ininosInscritos, int iplantillaTeorica, int iplantillaContratada, int iplazasNoCubiertas, int itotalAsistencias, int itotalFaltas, string scveTurno, string sindicador){
            this.scveNumeroSala = scveNumeroSala;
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
        /// Reads dto.sDescSala through its property and the rest straight from fields; both paths
        /// give the same values. A null dto throws on the first access.
        /// </summary>
        public ReporteIndicadoresPersonalContratadoDto(ReporteIndicadoresPersonalContratadoDto dto){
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

        /// <summary>
        /// Each property only passes values to and from its field, with no checks.
        /// </summary>
        public string sCveNumeroSala {
            get {
                return this.scveNumeroSala;
            }
            set {
                this.scveNumeroSala = value;
            }
        }
        public string sDescSala {
            get {
                return this.sdescSala;
            }
            set {
                this.sdescSala = value;
            }
        }
        /// <summary>
        /// A short key, limited to the Int16 range.
        /// </summary>
        public Int16 siCveCategoria {
            get {
                return this.sicveCategoria;
            }
            set {
                this.sicveCategoria = value;
            }
        }
        public string sDescCategoria {
            get {
                return this.sdescCategoria;
            }
            set {
                this.sdescCategoria = value;
            }
        }
        public int iCapacidad {
            get {
                return this.icapacidad;
            }
            set {
                this.icapacidad = value;
            }
        }
        public int iNinosInscritos {
            get {
                return this.ininosInscritos;
            }
            set {
                this.ininosInscritos = value;
            }
        }
        public int iPlantillaTeorica {
            get {
                return this.iplantillaTeorica;
            }
            set {
                this.iplantillaTeorica = value;
            }
        }
        public int iPlantillaContratada {
            get {
                return this.iplantillaContratada;
            }
            set {
                this.iplantillaContratada = value;
            }
        }
        public int iPlazasNoCubiertas {
            get {
                return this.iplazasNoCubiertas;
            }
            set {
                this.iplazasNoCubiertas = value;
            }
        }
        public int iTotalAsistencias {
            get {
                return this.itotalAsistencias;
            }
            set {
                this.itotalAsistencias = value;
            }
        }
        public int iTotalFaltas {
            get {
                return this.itotalFaltas;
            }
            set {
                this.itotalFaltas = value;
            }
        }
        public string sCveTurno {
            get {
                return this.scveTurno;
            }
            set {
                this.scveTurno = value;
            }
        }
        public string sIndicador {
            get {
                return this.sindicador;
            }
            set {
                this.sindicador = value;
            }
        }
        public int iTotalAltas
        {
            get
            {
                return this.itotalaltas;
            }
            set
            {
                this.itotalaltas = value;
            }
        }
        public int iTotalBajas
        {
            get
            {
                return this.itotalbajas;
            }
            set
            {
                this.itotalbajas = value;
            }
        }
        /// <summary>
        /// Room "S1", "Sala 1", category 4, "Cocina", capacity 30, 25 enrolled, 5 theoretical, 4
        /// contracted, 1 unfilled, 80 attendances, 3 absences, shift "M" and indicator "OK" give
        /// "S1|Sala 1|4|Cocina|30|25|5|4|1|80|3|M|OK|" after the base text.
        /// </summary>
        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            cadena = cadena + this.sCveNumeroSala + "|"; 
            cadena = cadena + this.sDescSala + "|"; 
            cadena = cadena + this.siCveCategoria.ToString() + "|"; 
            cadena = cadena + this.sDescCategoria + "|"; 
            cadena = cadena + this.iCapacidad.ToString() + "|"; 
            cadena = cadena + this.iNinosInscritos.ToString() + "|"; 
            cadena = cadena + this.iPlantillaTeorica.ToString() + "|"; 
            cadena = cadena + this.iPlantillaContratada.ToString() + "|"; 
            cadena = cadena + this.iPlazasNoCubiertas.ToString() + "|"; 
            cadena = cadena + this.iTotalAsistencias.ToString() + "|"; 
            cadena = cadena + this.iTotalFaltas.ToString() + "|"; 
            cadena = cadena + this.sCveTurno + "|"; 
            cadena = cadena + this.sIndicador + "|"; 
            return cadena;
        }

        /// <summary>
        /// Only the string fields change and the numeric fields keep their values. ToString output
        /// does not change, since null strings concatenate as empty.
        /// </summary>
        public override void StartNullDto()
        {
            sCveNumeroSala = null;
            sDescSala = null;
            sDescCategoria = null;
            sCveTurno = null;
            sIndicador = null;
        }
    }
}
