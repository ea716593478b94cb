using System;

namespace BELDETOR.Dto.Personal
{
    /// <summary>
    /// Clase para mapeo de datos extendidos de PersonalIdiomas 
    /// </summary>
    public class PersonalIdiomasExtendedDto : PersonalIdiomasDto
    {
        #region Campos

        /// <summary>
        /// iAccionRegistro is a non-nullable short, so StartNullDto leaves it unchanged.
        /// </summary>
        private short iaccionRegistro = 0;
        private string sdescIdioma = "";

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por default sin parametros
        /// </summary>
        public PersonalIdiomasExtendedDto()
        {
        }

        /// <summary>
        /// Constructor que copia los datos de otro DTO
        /// <param name="dto">DTO que contiene la información a copiar</param>
        /// </summary>
        public PersonalIdiomasExtendedDto(PersonalIdiomasExtendedDto dto)
            : base(dto)
        {
            // Only the language description is copied here; iAccionRegistro keeps its default of 0
            // in the copy.
            this.sdescIdioma = dto.sdescIdioma;
        }
        #endregion

        #region Propiedades

        /// <summary>
        /// iAccionRegistro
        /// </summary>
        public short iAccionRegistro
        {
            get { return iaccionRegistro; }
            set { iaccionRegistro = value; }
        }

        /// <summary>
        /// sDescIdioma
        /// </summary>
        public string sDescIdioma
        {
            get { return sdescIdioma; }
            set { sdescIdioma = value; }
        }

        #endregion

        #region Methods
        /// <summary>
        /// Convierte a un cadena de caracteres el objeto
        /// </summary>
        /// <returns>Cadena con el contenido del objeto</returns>
        public override string ToString()
        {
            String cadena = "";
            cadena += base.ToString();
            // The language description is the only field added after the base fields.
            cadena = cadena + sDescIdioma + "|";
            return cadena;
        }


        /// <summary>
        /// Inicializa un dto
        /// </summary>
        public override void StartNullDto()
        {
            // The description is set to null before the base is cleared; the action value keeps
            // its value.
            this.sDescIdioma = null;             
            base.StartNullDto();
        }


        #endregion
    }

}
