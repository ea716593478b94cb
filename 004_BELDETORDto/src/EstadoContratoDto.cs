/*
 * Pairs a numeric code, siCveEstadoContrato, with a description on top of AbstractDto. Both can be
 * set through a constructor or the properties, and ToString appends them after the base text as
 * two '|'-ended columns.
 */
using System;

namespace BELDETOR.Dto
{
    public class EstadoContratoDto : AbstractDto
    {
        /// <summary>
        /// With no access modifier this field is private; it starts at 0.
        /// </summary>
        Nullable<Int16> sicveEstadoContrato = 0;
        private String sdescripcion = "";

        #region Constructores

        public EstadoContratoDto()
        { 
        }

        /// <summary>
        /// Assigns through the properties, which store the values unchanged, null included.
        /// </summary>
        public EstadoContratoDto(Nullable<Int16> sicveEstadoContrato, String sdescripcion)
        {
            this.siCveEstadoContrato = sicveEstadoContrato;
            this.sDescripcion = sdescripcion;
        }

        public EstadoContratoDto(EstadoContratoDto dto)
        {
            this.siCveEstadoContrato = dto.sicveEstadoContrato;
            this.sDescripcion = dto.sdescripcion;
        }

        #endregion
        #region Propiedades - Miembros Públicos

        public Nullable<Int16> siCveEstadoContrato
        {
            get
            {
                return this.sicveEstadoContrato;
            }
            set
            {
                this.sicveEstadoContrato = value;
            }
        }
        public System.String sDescripcion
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
        #endregion
        #region Funciones - Miembros Públicos

        public override System.String ToString()
        {
            string svalue = "";
            svalue += base.ToString();
            svalue = svalue + this.siCveEstadoContrato + '|';
            svalue = svalue + this.sDescripcion + '|';
            return svalue;
        }

        /// <summary>
        /// The code goes back to 0 rather than null while the description becomes null, so ToString
        /// then appends "0||".
        /// </summary>
        public override void StartNullDto()
        {
            siCveEstadoContrato = 0;
            sDescripcion = null;
        }

        #endregion
    }
}
