/*
 * Extends SalaDto with occupied and available counts and a month text. It can be built empty or
 * copied from another instance. ToString adds these three values after SalaDto's own text.
 */
namespace BELDETOR.Dto
{
    public  class SalaExtendedDispDto : SalaDto
    {
        #region Variables
        /// <summary>
        /// No initializers, so both counts start at 0 and smesInfo at null until set.
        /// </summary>
        private int iocupados;
        private int idisponibles;
        private string smesInfo;
        #endregion

        #region Constructors
        /// <summary>
        /// Leaves the added fields at their defaults; SalaDto's parameterless constructor sets up
        /// the inherited part.
        /// </summary>
        public SalaExtendedDispDto()
        {
        }

        /// <summary>
        /// Copies this class's three fields and six inherited properties from dto through their
        /// setters. A null dto throws NullReferenceException. Inherited members not listed here are
        /// left at the values set by SalaDto's constructor.
        /// </summary>
        public SalaExtendedDispDto(SalaExtendedDispDto dto)
        {
          
            this.iocupados = dto.iocupados;
            this.idisponibles = dto.idisponibles;
            this.smesInfo = dto.smesInfo;
            this.sCveNumeroSala = dto.sCveNumeroSala;
            this.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.sCveLocalidad = dto.sCveLocalidad;
            this.sCveEsquema = dto.sCveEsquema;
            this.iCapacidad = dto.iCapacidad;
        }
        #endregion

        #region Propiedades
        public int iOcupados
        {
            get
            {
                return iocupados;
            }
            set
            {
                iocupados = value;
            }
        }

        /// <summary>
        /// Set independently of iOcupados and the inherited iCapacidad; nothing here derives one
        /// from the others.
        /// </summary>
        public int iDisponibles
        {
            get
            {
                return idisponibles;
            }
            set
            {
                idisponibles = value;
            }
        }

        public string sMesInfo
        {
            get
            {
                return smesInfo;
            }
            set
            {

                smesInfo = value;
            }
        }
        #endregion

        /// <summary>
        /// For example, 8 occupied, 12 available and "Marzo" add "8|12|Marzo|" after SalaDto's
        /// text. A null smesInfo leaves "8|12||".
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.iocupados.ToString() + "|";
            resul += this.idisponibles.ToString() + "|";
            resul += this.smesInfo + "|";
            return resul;
        }
    }
}
