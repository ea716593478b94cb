/*
 * Holds one entidad federativa as a description and a short clave. It offers empty, parameter and
 * copy constructors, pass-through properties and a pipe-delimited ToString.
 */
using System;

namespace BELDETOR.Dto
{
    public class EntidadFederativaDto : AbstractDto
    {
        #region Variables privadas correspondientes a los campos de la tabla entidadesfederativas de BD
        private string sdescripcion = "";
        /// <summary>
        /// A non-nullable short, unlike the nullable entidad clave in EmpresaAseguradoDto, so it
        /// always has a value; an unset instance reports 0.
        /// </summary>
        private short sicveEntidadFederativa = 0;
        #endregion

        #region Constructores
        public EntidadFederativaDto()
        {
        }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="sdescripcion">Descripción</param>
        /// <param name="sicveEntidadFederativa">SiCveEntidadFederativa</param>
        public EntidadFederativaDto(string sdescripcion, Int16 sicveEntidadFederativa)
        {
            this.sdescripcion = sdescripcion;
            this.sicveEntidadFederativa = sicveEntidadFederativa;
        }
        #endregion
        
        #region Constructor para clonar
        /// <summary>
        /// Constructor para clonar
        /// </summary>
        /// <param name="dto">Objeto EntidadFederativaDto a clonar</param>
        public EntidadFederativaDto(EntidadFederativaDto dto) 
        {
            // Copies both fields directly; one is a string and the other a short, so the copy is
            // independent. A null dto throws NullReferenceException.
            this.sdescripcion = dto.sdescripcion;
            this.sicveEntidadFederativa = dto.sicveEntidadFederativa;
        }
        #endregion

        #region Propiedades
        /// <summary>
        /// Descripción de la entidad federativa.
        /// </summary>
        public string sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }

        /// <summary>
        /// Clave de la entidad federativa.
        /// </summary>
        public Int16 siCveEntidadFederativa
        {
            get { return this.sicveEntidadFederativa; }
            set { this.sicveEntidadFederativa = value; }
        }

        public override string ToString()
        {
            // Emits the base text, then the description and the clave, each followed by a pipe:
            // description "Norte" with clave 9 gives the base text plus "Norte|9|". A null
            // description leaves an empty segment.
            string strInfo = "";
            strInfo += base.ToString();
            strInfo += this.sDescripcion  + "|";
            strInfo += this.siCveEntidadFederativa.ToString() + "|";

            return strInfo;
        }

        #endregion
    }
}
