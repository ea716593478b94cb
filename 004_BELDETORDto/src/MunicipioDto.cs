/*
 * Identifies a municipality by its own short key and the key of its federal entity, with a
 * description, as an AbstractDto. The three-value and copy constructors write the fields directly,
 * and ToString appends the three values after the base text.
 */
using System;

namespace BELDETOR.Dto
{
    public class MunicipioDto:AbstractDto
    {
        #region Atributos
        /// <summary>
        /// Both keys are short, so values above 32767 cannot be held. Both start at 0 until
        /// assigned.
        /// </summary>
        private short sicveMunicipio = 0;
        private short sicveEntidadFederativa = 0;
        private String sdescripcion = "";
        #endregion

        #region Constructores
        public MunicipioDto()
        {

        }
        /// <summary>
        /// Parameter names equal the field names, so this is what selects the fields. Without it,
        /// each parameter would be assigned to itself.
        /// </summary>
        public MunicipioDto(short sicveMunicipio, short sicveEntidadFederativa, String sdescripcion)
        {
            this.sicveMunicipio = sicveMunicipio;
            this.sicveEntidadFederativa = sicveEntidadFederativa;
            this.sdescripcion = sdescripcion;
        }
        /// <summary>
        /// Reads the source's private fields directly. A null dto throws NullReferenceException.
        /// </summary>
        public MunicipioDto(MunicipioDto dto)
        {
            this.sicveMunicipio = dto.sicveMunicipio;
            this.sicveEntidadFederativa = dto.sicveEntidadFederativa;
            this.sdescripcion = dto.sdescripcion;
        }
        #endregion

        #region Propiedades
        public short siCveMunicipio
        {
            get
            {
                return sicveMunicipio;
            }
            set
            {
                sicveMunicipio = value;
            }
        }

        public short siCveEntidadFederativa
        {
            get
            {
                return sicveEntidadFederativa;
            }
            set
            {
                sicveEntidadFederativa = value;
            }
        }

        public String sDescripcion
        {
            get
            {
                return sdescripcion;
            }
            set
            {
                sdescripcion = value;
            }
        }
        #endregion

        #region Metodos

        public override string ToString()
        {
            string srespuesta = "";

            srespuesta += base.ToString();
            // With keys 5 and 9 and the description "X", the text appended after the base is
            // "5|9|X|".
            srespuesta += this.siCveMunicipio + "|";
            srespuesta += this.siCveEntidadFederativa + "|";
            srespuesta += this.sDescripcion + "|";

            return srespuesta;
        }
        #endregion
    }
}
