/*
 * Extends the room data from SalaDto with descriptive and count fields: description, shift,
 * enrolled children, availability, staffing, category, an indicator and two comodin values. All of
 * these are stored values that callers set; nothing here computes one from another. Only an empty
 * constructor and a copy constructor exist. ToString appends the thirteen added values to the base
 * class text.
 */
using System;

namespace BELDETOR.Dto
{
    public class SalaExtendedDto: SalaDto
    {

        #region Constructors
        /// <summary>
        /// The string fields start as empty strings and the numeric fields at zero, so unset values
        /// never appear as null in ToString.
        /// </summary>
        private string sdescripcion = "";
        private string scveTurno = "";
        private string sdescTurno = "";
        private int ininosInscritos = 0;
        /// <summary>
        /// Stored as given. It is not recomputed from iNinosInscritos or iCapacidad, so callers
        /// must keep these values consistent with each other.
        /// </summary>
        private int idisponibilidad = 0;
        private int iplantillaTeorica = 0;
        private int iplantillaContratada = 0;
        /// <summary>
        /// Kept as text, so it is not derived from iPlantillaTeorica and iPlantillaContratada and
        /// may differ from their actual difference.
        /// </summary>
        private string sdiferenciaPlantilla = "";
        private short sicveCategoria = 0;
        private string sdescCategoria = "";
        private string sindicador = "";
        private int icomodin = 0;
        private string scomodin = "";

        public SalaExtendedDto() : base()
        {
        }


        /// <summary>
        /// First runs SalaDto's parameterless constructor implicitly. It then copies the thirteen
        /// added fields and, through SalaDto's properties, the room, unit, delegation and capacity
        /// values. Any other SalaDto state keeps whatever that parameterless constructor sets. A
        /// null dto throws NullReferenceException.
        /// </summary>
        public SalaExtendedDto(SalaExtendedDto dto) {
            this.sdescripcion = dto.sdescripcion;
            this.scveTurno = dto.scveTurno;
            this.sdescTurno = dto.sdescTurno;
            this.ininosInscritos = dto.ininosInscritos;
            this.idisponibilidad = dto.idisponibilidad;
            this.iplantillaTeorica = dto.iplantillaTeorica;
            this.iplantillaContratada = dto.iplantillaContratada;
            this.sdiferenciaPlantilla = dto.sdiferenciaPlantilla;
            this.sicveCategoria = dto.sicveCategoria;
            this.sdescCategoria = dto.sdescCategoria;
            this.sindicador = dto.sindicador;
            this.icomodin = dto.icomodin;
            this.scomodin = dto.scomodin;
            // These four values belong to SalaDto, so they are copied through its public
            // properties rather than through fields.
            this.sCveNumeroSala = dto.sCveNumeroSala;
            this.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.iCapacidad = dto.iCapacidad;
        }


        #endregion

        #region Propiedades

        public string sDescripcion
        {
            get
            {
                return this.sdescripcion;
            }
            set
            {
                this.sdescripcion = value;
            }
        }


        public string sCveTurno
        {
            get
            {
                return this.scveTurno;
            }
            set
            {
                this.scveTurno = value;
            }
        }


        public string sDescTurno
        {
            get
            {
                return this.sdescTurno;
            }
            set
            {
                this.sdescTurno = value;
            }
        }


        public int iNinosInscritos
        {
            get
            {
                return this.ininosInscritos;
            }
            set
            {
                this.ininosInscritos = value;
            }
        }


        public int iDisponibilidad
        {
            get
            {
                return this.idisponibilidad;
            }
            set
            {
                this.idisponibilidad = value;
            }
        }


        public int iPlantillaTeorica
        {
            get
            {
                return this.iplantillaTeorica;
            }
            set
            {
                this.iplantillaTeorica = value;
            }
        }


        public int iPlantillaContratada
        {
            get
            {
                return this.iplantillaContratada;
            }
            set
            {
                this.iplantillaContratada = value;
            }
        }


        public string sDiferenciaPlantilla
        {
            get
            {
                return this.sdiferenciaPlantilla;
            }
            set
            {
                this.sdiferenciaPlantilla = value;
            }
        }


        public short siCveCategoria
        {
            get
            {
                return this.sicveCategoria;
            }
            set
            {
                this.sicveCategoria = value;
            }
        }


        public string sDescCategoria
        {
            get
            {
                return this.sdescCategoria;
            }
            set
            {
                this.sdescCategoria = value;
            }
        }


        public string sIndicador
        {
            get
            {
                return this.sindicador;
            }
            set
            {
                this.sindicador = value;
            }
        }


        public int iComodin
        {
            get
            {
                return this.icomodin;
            }
            set
            {
                this.icomodin = value;
            }
        }


        public string sComodin
        {
            get
            {
                return this.scomodin;
            }
            set
            {
                this.scomodin = value;
            }
        }
        #endregion

        #region To String

        /// <summary>
        /// The base text from SalaDto comes first with no separator, then each added value followed
        /// by a pipe. Null strings leave empty slots.
        /// </summary>
        public override string ToString()
        {
            string representacion = "";
            representacion += base.ToString();
            representacion = representacion + this.sDescripcion + "|";
            representacion = representacion + this.sCveTurno + "|";
            representacion = representacion + this.sDescTurno + "|";
            representacion = representacion + this.iNinosInscritos.ToString() + "|";
            representacion = representacion + this.iDisponibilidad.ToString() + "|";
            representacion = representacion + this.iPlantillaTeorica.ToString() + "|";
            representacion = representacion + this.iPlantillaContratada.ToString() + "|";
            representacion = representacion + this.sDiferenciaPlantilla + "|";
            // The short category key is converted through concatenation using its default
            // formatting.
            representacion = representacion + this.siCveCategoria + "|";
            representacion = representacion + this.sDescCategoria + "|";
            representacion = representacion + this.sIndicador + "|";
            representacion = representacion + this.iComodin.ToString() + "|";
            representacion = representacion + this.sComodin + "|";
            return representacion;
        }
        #endregion
    }
}
