using System;


namespace BELDETOR.Dto.Personal
{
    /// <summary>
    /// Clase para mapeo de datos extendidos de PersonalDatosAcademicos
    /// </summary>
    public class PersonalDatosAcademicosExtendedDto : PersonalDatosAcademicosDto
    {
        #region Campos
        /// <summary>
        /// iAccionRegistro is a non-nullable short, so StartNullDto leaves it unchanged.
        /// </summary>
        private short iaccionRegistro = 0;
        private string speriodo = "";
        private string sdescDocumento = "";

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por default sin parametros
        /// </summary>
        public PersonalDatosAcademicosExtendedDto()
        {
        }

        /// <summary>
        /// Constructor que copia los datos de otro DTO
        /// <param name="dto">DTO que contiene la información a copiar</param>
        /// </summary>
        public PersonalDatosAcademicosExtendedDto(PersonalDatosAcademicosExtendedDto dto)
            : base(dto)
        {
            iaccionRegistro = dto.iAccionRegistro;
            speriodo = dto.sPeriodo;
            sdescDocumento = dto.sDescDocumento;
        }
        #endregion

        #region Propiedades

        /// <summary>
        /// iAccionRegistro
        /// </summary>
        public short iAccionRegistro
        {
            // This value is copied by the copy constructor but does not appear in ToString.
            get { return iaccionRegistro; }
            set { iaccionRegistro = value; }
        }

        /// <summary>
        /// sPeriodo
        /// </summary>
        public string sPeriodo
        {
            get { return speriodo; }
            set { speriodo = value; }
        }

        /// <summary>
        /// sDescDocumento
        /// </summary>
        public string sDescDocumento
        {
            get { return sdescDocumento; }
            set { sdescDocumento = value; }
        }

        #endregion

        #region Methods
        /// <summary>
        /// Convierte a un cadena de caracteres el objeto
        /// </summary>
        /// <returns>Cadena con el contenido del objeto</returns>
        public override String ToString()
        {
            string cadena = "";
            // Only the base fields are printed; sPeriodo, sDescDocumento and iAccionRegistro do
            // not appear in the line.
            cadena += base.ToString();

            return cadena;
        }


        /// <summary>
        /// Inicializa un dto
        /// </summary>
        public override void StartNullDto()
        {
            // Only the two string fields can be set to null here; the short action value keeps its
            // value.
            sPeriodo = null;
            sDescDocumento = null;
            base.StartNullDto();
        }


        #endregion
    }

}
