using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Vaccination schedule with a key, a description and a validity range of dates.
    /// </summary>
    public class EsquemaVacunacionDto : AbstractDto
    {
        #region Variables privadas correspondientes a los campos de la tabla esquemasvacunacion de BD

        private int icveEsquemaVacunacion = 0;
        private string sdescripcion = "";
        /// <summary>
        /// Both dates default to DateTime.Now, so a default schedule has an empty validity range.
        /// </summary>
        private DateTime dfechaInicial = DateTime.Now;
        private DateTime dfechaFinal = DateTime.Now;
        #endregion

        #region Constructores
        public EsquemaVacunacionDto()
        {
        }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="icveEsquemaVacunacion">Clave del esquema de vacunación</param>
        /// <param name="sdescripcion">Descripción</param>
        /// <param name="icveEstadoCivil">No se utiliza</param>
        /// <param name="dfechaInicial">Fecha inicial</param>
        /// <param name="dfechaFinal">Fecha final</param>
        public EsquemaVacunacionDto(int icveEsquemaVacunacion, string sdescripcion, int icveEstadoCivil, DateTime dfechaInicial, DateTime dfechaFinal)
        {
            this.icveEsquemaVacunacion = icveEsquemaVacunacion;
            this.sdescripcion = sdescripcion;
            this.dfechaInicial = dfechaInicial;
            // No check that the initial date is not after the final date.
            this.dfechaFinal = dfechaFinal;
        }
        #endregion
        
        #region Constructor para clonar
        /// <summary>
        /// Constructor para clonar
        /// </summary>
        /// <param name="dto">Objeto EsquemaVacunacionDto a clonar</param>
        public EsquemaVacunacionDto(EsquemaVacunacionDto dto) 
        {
            this.icveEsquemaVacunacion = dto.icveEsquemaVacunacion;
            this.sdescripcion = dto.sdescripcion;
            this.dfechaInicial = dto.dfechaInicial;
            this.dfechaFinal = dto.dfechaFinal;
        }
        #endregion

        #region Propiedades
        /// <summary>
        /// Clave del esquema de vacunación.
        /// </summary>
        public int iCveEsquemaVacunacion
        {
            get { return this.icveEsquemaVacunacion; }
            set { this.icveEsquemaVacunacion = value; }
        }


        /// <summary>
        /// Descripción del esquema de vacunación.
        /// </summary>
        public string sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }

        /// <summary>
        /// Fecha Inicial del esquema de vacuna
        /// </summary>
        public DateTime dFechaInicial
        {
            get { return this.dfechaInicial; }
            set { this.dfechaInicial = value; }
        }

        /// <summary>
        /// Fecha Final del esquema de vacuna
        /// </summary>
        public DateTime dFechaFinal
        {
            get { return this.dfechaFinal; }
            set { this.dfechaFinal = value; }
        }

        public override string ToString()
        {
            string strInfo = "";
            strInfo += base.ToString(); 
            strInfo += this.iCveEsquemaVacunacion.ToString() + "|";
            strInfo += this.sDescripcion + "|";
            // Dates print in full date-and-time form using the current culture.
            strInfo += this.dFechaInicial.ToString() + "|";
            strInfo += this.dFechaFinal.ToString() + "|";

            return strInfo;
        }

        #endregion
    }
}
