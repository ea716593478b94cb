/*
 * Describes one closing period: its period number, month and year, a closed flag, start and end
 * dates, and whether a notification was sent. Fields start at zero, false, or the construction
 * time. Constructors fill or copy them without checks, and ToString writes all seven values,
 * pipe-terminated, after the base class text.
 */
using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Represents a row of the 'PRE_VigenciaDerechoCierre' table. 
    /// </summary>
    public class PRE_VigenciaDerechoCierreDto: AbstractDto
    {

     	private int iperiodo= 0;
        private int imes= 0;
        private int ianio= 0;
        private bool bcerrado= false;
        /// <summary>
        /// Both dates default to the construction time, so a new instance has equal start and end
        /// dates.
        /// </summary>
        private DateTime dfechaInicio = DateTime.Now;
        private DateTime dfechaFin = DateTime.Now;
        private bool bnotificacionEnviada = false;

        public PRE_VigenciaDerechoCierreDto() : base()
        {
        }


        /// <summary>
        /// Stores the arguments as given. Nothing checks that imes is within 1–12 or that
        /// dfechaInicio comes before dfechaFin.
        /// </summary>
        public PRE_VigenciaDerechoCierreDto(int iperiodo, int imes, int ianio, bool bcerrado, DateTime dfechaInicio, DateTime dfechaFin, bool bnotificacionEnviada) : base() {
            this.iperiodo = iperiodo;
            this.imes = imes;
            this.ianio = ianio;
            this.bcerrado = bcerrado;
            this.dfechaInicio = dfechaInicio;
            this.dfechaFin = dfechaFin;
            this.bnotificacionEnviada = bnotificacionEnviada;
        }

        /// <summary>
        /// Reads dto's private fields directly; a null dto throws NullReferenceException.
        /// </summary>
        public PRE_VigenciaDerechoCierreDto(PRE_VigenciaDerechoCierreDto dto) {
            this.iperiodo = dto.iperiodo;
            this.imes = dto.imes;
            this.ianio = dto.ianio;
            this.bcerrado = dto.bcerrado;
            this.dfechaInicio = dto.dfechaInicio;
            this.dfechaFin = dto.dfechaFin;
            this.bnotificacionEnviada = dto.bnotificacionEnviada;
        }


        #region Propiedades

        public int iPeriodo
        {
            get
            {
                return this.iperiodo;
            }
            set
            {
                this.iperiodo = value;
            }
        }


        public int iMes
        {
            get
            {
                return this.imes;
            }
            set
            {
                this.imes = value;
            }
        }


        public int iAnio
        {
            get
            {
                return this.ianio;
            }
            set
            {
                this.ianio = value;
            }
        }

        public bool bCerrado
        {
            get
            {
                return this.bcerrado;
            }
            set
            {
                this.bcerrado = value;
            }
        }


        public DateTime dFechaInicio
        {
            get
            {
                return this.dfechaInicio;
            }
            set
            {
                this.dfechaInicio = value;
            }
        }


        public DateTime dFechaFin
        {
            get
            {
                return this.dfechaFin;
            }
            set
            {
                this.dfechaFin = value;
            }

        }

        public bool bNotificacionEnviada
        {
            get
            {
                return this.bnotificacionEnviada;
            }
            set
            {
                this.bnotificacionEnviada = value;
            }
        }
		#endregion

		#region To String

		/// <summary>
		/// Appends period, month, year, closed flag, start date, end date and notification flag,
		/// each followed by a pipe. Booleans appear as "True" or "False", and dates are formatted
		/// with the current culture.
		/// </summary>
		public override string ToString()
        {
            string representacion = "";
            representacion += base.ToString();
            representacion = representacion + this.iPeriodo + "|";
            representacion = representacion + this.iMes + "|";
            representacion = representacion + this.iAnio + "|";
            representacion = representacion + this.bCerrado + "|";
            representacion = representacion + this.dFechaInicio + "|";
            representacion = representacion + this.dFechaFin + "|";
            // Reads the field directly, which gives the same value as the bNotificacionEnviada
            // property.
            representacion = representacion + this.bnotificacionEnviada + "|";
            return representacion;
        }

        #endregion

    }
}
