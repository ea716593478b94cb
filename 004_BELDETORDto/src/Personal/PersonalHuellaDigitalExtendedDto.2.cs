using System;

namespace BELDETOR.Dto.Personal
{
    /// <summary>
    /// Clase para mapeo de datos extendidos de PersonalHuellaDigital 
    /// </summary>
    public class PersonalHuellaDigitalExtendedDto : PersonalHuellaDigitalDto
    {
        #region Campos

        /// <summary>
        /// iAccionRegistro is a non-nullable short, so StartNullDto leaves it unchanged.
        /// </summary>
        private short iaccionRegistro = 0;
        private string sdescMano = "";
        private string sdescDedo = "";        

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por default sin parametros
        /// </summary>
        public PersonalHuellaDigitalExtendedDto()
        {
        }

        /// <summary>
        /// Constructor que copia los datos de otro DTO
        /// <param name="dto">DTO que contiene la información a copiar</param>
        /// </summary>
        public PersonalHuellaDigitalExtendedDto(PersonalHuellaDigitalExtendedDto dto)
            : base(dto)
        {
            // Only the hand and finger descriptions are copied here; iAccionRegistro keeps its
            // default of 0 in the copy.
            this.sdescMano = dto.sdescMano;
            this.sdescDedo = dto.sdescDedo;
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
        /// Descripcion de la mano
        /// </summary>
        public string sDescMano
        {
            get { return sdescMano; }
            set { sdescMano = value; }
        }

        /// <summary>
        /// Descripcion del dedo
        /// </summary>
        public string sDescDedo
        {
            get { return sdescDedo; }
            set { sdescDedo = value; }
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
            // The hand and then the finger description follow the base fields, each followed by
            // "|".
            cadena = cadena + sDescMano + "|";
            cadena = cadena + sDescDedo + "|";
            return cadena;
        }
        

        /// <summary>
        /// Inicializa un dto
        /// </summary>
        public override void StartNullDto()
        {
            // The descriptions are set to null before the base is cleared; the action value keeps
            // its value.
            this.sDescMano = null;
            this.sDescDedo = null;            
            base.StartNullDto();
        }

        #endregion
    }
}
