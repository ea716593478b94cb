using System;


namespace BELDETOR.Dto.Personal
{
    /// <summary>
    /// Clase para mapeo de datos extendidos de PersonalExperienciaProfesional 
    /// </summary>
    public class PersonalExperienciaProfesionalExtendedDto : PersonalExperienciaProfesionalDto
    {
        #region Campos

        /// <summary>
        /// iAccionRegistro is a non-nullable short, so StartNullDto leaves it unchanged.
        /// </summary>
        private short iaccionRegistro = 0;
        private string speriodo = "";

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por default sin parametros
        /// </summary>
        public PersonalExperienciaProfesionalExtendedDto()
        {
        }

        /// <summary>
        /// Constructor que copia los datos de otro DTO
        /// <param name="dto">DTO que contiene la información a copiar</param>
        /// </summary>
        public PersonalExperienciaProfesionalExtendedDto(PersonalExperienciaProfesionalExtendedDto dto)
            : base(dto)
        {
        }
        #endregion

        #region Propiedades

        /// <summary>
        /// iAccionRegistro
        /// </summary>
        public short iAccionRegistro
        {
            // This value is not copied by the copy constructor and does not appear in ToString.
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

        #endregion

        #region Methods
        /// <summary>
        /// Convierte a un cadena de caracteres el objeto
        /// </summary>
        /// <returns>Cadena con el contenido del objeto</returns>
        public override string ToString()
        {
            String cadena = "";
            // Only the base fields are printed; sPeriodo and iAccionRegistro do not appear in the
            // line.
            cadena += base.ToString();
            return cadena;
        }


        /// <summary>
        /// Inicializa un dto
        /// </summary>
        public override void StartNullDto()
        {
            // Only sPeriodo is set to null before the base is cleared.
            this.sPeriodo = null;
            base.StartNullDto();
        }


        #endregion
    }

}
