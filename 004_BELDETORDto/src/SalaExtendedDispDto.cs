/*
 * Extends a room record from SalaDto with occupied and available counts and a month text, and
 * prints those three after the SalaDto text.
 */
using System;


namespace BELDETOR.Dto
{
    public class SalaExtendedDispDto : SalaDto
    {
        #region Propiedades

        /// <summary>
        /// No initializers: both counts start at 0 and the month text at null.
        /// </summary>
        private int iocupados;
        private int idisponibles;
        private string smesInfo;

        #endregion

        #region "Constructores"

        public SalaExtendedDispDto()
        {
        }

        /// <summary>
        /// Copies the three own fields directly and six SalaDto values through their setters; only
        /// these six base properties are taken from dto, and a null dto throws
        /// NullReferenceException.
        /// </summary>
        public SalaExtendedDispDto(SalaExtendedDispDto dto)
        {

            iocupados = dto.iocupados;
            idisponibles = dto.idisponibles;
            smesInfo = dto.smesInfo;

            this.sCveNumeroSala = dto.sCveNumeroSala;
            this.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.sCveLocalidad = dto.sCveLocalidad;
            this.sCveEsquema = dto.sCveEsquema;
            this.iCapacidad = dto.iCapacidad;
        }

        #endregion

        #region "Metodos"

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

        /// <summary>
        /// The counts print as plain integers and a null month text leaves an empty slot, so 3
        /// occupied and 7 available with no month yield the base text followed by "3|7||".
        /// </summary>
        public override String ToString()
        {
            String result = "";
            result = result + base.ToString();
            result = result + iocupados.ToString() + "|";
            result = result + idisponibles.ToString() + "|";
            result = result + smesInfo + "|";
            return result;
        }

        #endregion



    }
}
