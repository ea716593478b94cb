/*
 * Extends SalaDto with a description; sCveTurno and sDescTurno; three Int32 counts
 * (iNinosInscritos, iPlantillaTeorica, iPlantillaContratada); a difference string; a category key
 * and text; an indicator string; an iComodin and sComodin pair; and the auto-properties
 * CveRegimen, iIntegracionesMas and iIntegracionesMenos. The copy constructor also copies four
 * inherited values through their public properties. ToString adds this class's values after
 * SalaDto's own text.
 */
using System;

namespace BELDETOR.Dto
{    public class SalaExtendedDto : SalaDto {
        #region Atributos
        private string sdescripcion="";
            private string scveTurno="";
            private string sdescTurno="";
            private int ininosInscritos=0;
            private int iplantillaTeorica=0;
            private int iplantillaContratada=0;
            /// <summary>
            /// A string, not a number, so nothing here derives it from iPlantillaTeorica and
            /// iPlantillaContratada; whoever fills the object must set it.
            /// </summary>
            private string sdiferenciaPlantilla="";
            /// <summary>
            /// Int16, so a category key above 32767 cannot be stored without a cast.
            /// </summary>
            private Int16 sicveCategoria=0;
            private string sdescCategoria="";
            private string sindicador="";
            private int icomodin=0;
            private string scomodin="";
        #endregion
        #region Contructores
        public SalaExtendedDto() {
        }

        /// <summary>
        /// Copies the twelve fields declared here, plus sCveNumeroSala, sCveNumeroUnidad,
        /// sCveDelegacion and iCapacidad from the base class. The inherited values are assigned
        /// through their properties after SalaDto's parameterless constructor has already run
        /// implicitly, so any other SalaDto state keeps whatever that constructor gave it.
        /// </summary>
        public SalaExtendedDto(SalaExtendedDto dto) {
            this.sdescripcion = dto.sdescripcion;
            this.scveTurno = dto.scveTurno;
            this.sdescTurno = dto.sdescTurno;
            this.ininosInscritos = dto.ininosInscritos;
            this.iplantillaTeorica = dto.iplantillaTeorica;
            this.iplantillaContratada = dto.iplantillaContratada;
            this.sdiferenciaPlantilla = dto.sdiferenciaPlantilla;
            this.sicveCategoria = dto.sicveCategoria;
            this.sdescCategoria = dto.sdescCategoria;
            this.sindicador = dto.sindicador;
            this.icomodin = dto.icomodin;
            this.scomodin = dto.scomodin;
            this.sCveNumeroSala = dto.sCveNumeroSala;
            this.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.iCapacidad = dto.iCapacidad;
        }
        #endregion
        #region Propiedades
        public string sDescripcion {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }
        public string sCveTurno {
            get { return this.scveTurno; }
            set { this.scveTurno = value; }
        }
        public string sDescTurno {
            get { return this.sdescTurno; }
            set { this.sdescTurno = value; }
        }
        public Int32 iNinosInscritos {
            get { return this.ininosInscritos; }
            set { this.ininosInscritos = value; }
        }
        public Int32 iPlantillaTeorica {
            get { return this.iplantillaTeorica; }
            set { this.iplantillaTeorica = value; }
        }
        public Int32 iPlantillaContratada {
            get { return this.iplantillaContratada; }
            set { this.iplantillaContratada = value; }
        }
        public string sDiferenciaPlantilla {
            get { return this.sdiferenciaPlantilla; }
            set { this.sdiferenciaPlantilla = value; }
        }
        public Int16 siCveCategoria {
            get { return this.sicveCategoria; }
            set { this.sicveCategoria = value; }
        }
        public string sDescCategoria {
            get { return this.sdescCategoria; }
            set { this.sdescCategoria = value; }
        }
        public string sIndicador {
            get { return this.sindicador; }
            set { this.sindicador = value; }
        }
        public Int32 iComodin {
            get { return this.icomodin; }
            set { this.icomodin = value; }
        }
        public string sComodin {
            get { return this.scomodin; }
            set { this.scomodin = value; }
        }
        /// <summary>
        /// Auto-properties: CveRegimen starts null, and the two Int16 values start at 0.
        /// </summary>
        public String CveRegimen { get; set; }
        public Int16 iIntegracionesMas { get; set; }
        public Int16 iIntegracionesMenos { get; set; }
		#endregion
        #region Metodos
        /// <summary>
        /// Begins with SalaDto's ToString, then appends the twelve fields declared here and
        /// CveRegimen. With default values the tail is "|||0|0|0||0|||0|||", where the null
        /// CveRegimen leaves the last slot empty.
        /// </summary>
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.sDescripcion + "|";
            cla = cla + this.sCveTurno + "|";
            cla = cla + this.sDescTurno + "|";
            cla = cla + this.iNinosInscritos + "|";
            cla = cla + this.iPlantillaTeorica + "|";
            cla = cla + this.iPlantillaContratada + "|";
            cla = cla + this.sDiferenciaPlantilla + "|";
            cla = cla + this.siCveCategoria + "|";
            cla = cla + this.sDescCategoria + "|";
            cla = cla + this.sIndicador + "|";
            cla = cla + this.iComodin + "|";
            cla = cla + this.sComodin + "|";
            cla = cla + this.CveRegimen + "|";
            return cla;
        }
		#endregion
    }
}
