using System;


namespace BELDETOR.Dto.Interfases
{
    /// <summary>
    /// Clase para mapeo de datos extendidos de PRE_VigenciaDerechoCierreDto 
    /// </summary>
    public class PRE_VigenciaDerechoCierreDtoExtendedDto : PRE_VigenciaDerechoCierreDto
    {
        #region Campos

        /// <summary>
        /// This is the only field added to the base closing record.
        /// </summary>
        private string scveNumeroSala = "";
        

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por default sin parametros
        /// </summary>
        public PRE_VigenciaDerechoCierreDtoExtendedDto()
        {
        }

        /// <summary>
        /// Constructor que copia los datos de otro DTO
        /// <param name="dto">DTO que contiene la información a copiar</param>
        /// </summary>
        public PRE_VigenciaDerechoCierreDtoExtendedDto(PRE_VigenciaDerechoCierreDtoExtendedDto dto)
            : base(dto)
        {
            // The room key is copied after the base constructor has copied the base data.
            this.scveNumeroSala = dto.scveNumeroSala;
            
        }
        #endregion

        #region Propiedades


        /// <summary>
        /// Clave de la scveNumeroSala
        /// </summary>
        public string sCveNumeroSala
        {
            get { return scveNumeroSala; }
            set { scveNumeroSala = value; }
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

            // This calls ToString on the string, so sCveNumeroSala must not be null when this line
            // runs.
            cadena = cadena + sCveNumeroSala.ToString() + "|";
            
            return cadena;
        }
        #endregion
    }
}
