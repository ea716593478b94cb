using System;

namespace BELDETOR.Dto.Personal
{
    /// <summary>
    /// Clase para mapeo de datos extendidos de Categorias 
    /// </summary>
    public class CategoriasExtendedDto : CategoriasDto
    {
        #region Campos

        /// <summary>
        /// The field starts at 0 rather than null, so a new object reports a classification key of
        /// 0 until one is assigned or StartNullDto runs.
        /// </summary>
        private short? sicveClasificacion = 0;
        private string sdescClasificacion = "";

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por default sin parametros
        /// </summary>
        public CategoriasExtendedDto()
        {
        }

        /// <summary>
        /// Constructor que copia los datos de otro DTO
        /// <param name="dto">DTO que contiene la información a copiar</param>
        /// </summary>
        public CategoriasExtendedDto(CategoriasExtendedDto dto)
            : base(dto)
        {
            // The base copy constructor runs first, so these two assignments only add the
            // classification fields on top of the copied base data.
            this.sicveClasificacion = dto.sicveClasificacion;
            this.sdescClasificacion = dto.sdescClasificacion;
        }
        #endregion

        #region Propiedades

        /// <summary>
        /// Clave de la clasificacion
        /// </summary>
        public short? siCveClasificacion
        {
            get { return sicveClasificacion; }
            set { sicveClasificacion = value; }
        }

        /// <summary>
        /// Descripcion de la clasificacion
        /// </summary>
        public string sDescClasificacion
        {
            get { return sdescClasificacion; }
            set { sdescClasificacion = value; }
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
            // A null key prints as an empty segment, because ToString on an empty nullable returns
            // an empty string, so the field count of the line stays fixed.
            cadena = cadena + siCveClasificacion.ToString() + "|";
            cadena = cadena + sDescClasificacion + "|";
            return cadena;
        }


        /// <summary>
        /// Inicializa un dto
        /// </summary>
        public override void StartNullDto()
        {
            // Null here means "not set", which differs from the constructor defaults of 0 and an
            // empty string.
            this.siCveClasificacion = null;
            this.sDescClasificacion = null;
            // The base is cleared after this class's own fields, so the whole object ends up in
            // the null state.
            base.StartNullDto();
        }


        #endregion
    }

}
