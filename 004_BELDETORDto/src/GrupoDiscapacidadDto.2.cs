/*
 * Holds a disability group's description and key as two strings. It has three constructors: a
 * parameterless one, one that takes both values and one that copies another instance. Read-write
 * properties sit over the fields, and ToString appends both values, each followed by a pipe, to
 * the AbstractDto text.
 */
namespace BELDETOR.Dto
{
    public class GrupoDiscapacidadDto : AbstractDto
    {
        #region Propiedades
        /// <summary>
        /// Both fields start as empty strings, so a default instance never returns null from its
        /// getters. Only a setter or the two-value constructor can store null.
        /// </summary>
        private string sdescripcion = "";
        private string scveGrupoDiscapacidad = "";
        #endregion Propiedades

        #region Constructors
        public GrupoDiscapacidadDto()
        {
            sdescripcion = "";
            scveGrupoDiscapacidad = "";
        }

        public GrupoDiscapacidadDto(string sdescripcion, string scveGrupoDiscapacidad)
        {
            this.sdescripcion = sdescripcion;
            this.scveGrupoDiscapacidad = scveGrupoDiscapacidad;
        }

        /// <summary>
        /// Reads dto's private fields directly, which C# allows within the same class, so a null
        /// dto throws NullReferenceException. The AbstractDto part is built by its parameterless
        /// constructor, not copied from dto.
        /// </summary>
        public GrupoDiscapacidadDto(GrupoDiscapacidadDto dto)
        {
            sdescripcion = dto.sdescripcion;
            scveGrupoDiscapacidad = dto.scveGrupoDiscapacidad;
        }
        #endregion Constructors

        #region Acceso a Foormulario

        public string sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value;  }
        }

        public string sCveGrupoDiscapacidad
        {
            get { return this.scveGrupoDiscapacidad; }
            set { this.scveGrupoDiscapacidad = value; }
        }
        #endregion Acceso a Foormulario


        /// <summary>
        /// Example: description "Visual" and key "02" give the base text followed by "Visual|02|".
        /// A null value adds nothing before its pipe.
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.sDescripcion + "|";
            resul += this.sCveGrupoDiscapacidad + "|";
            return resul;
        }
    }
}
