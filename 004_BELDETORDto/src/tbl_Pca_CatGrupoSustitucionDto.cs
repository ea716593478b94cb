using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// DTO del catálogo de Grupo de Sustitución pca.
    /// </summary>
    public class tbl_Pca_CatGrupoSustitucionDto : AbstractDto
    {
        #region Campos
        /// <summary>
        /// These fields have no initializer. A record from the empty constructor has key 0, a null
        /// description and bEliminado false. The Int16 key holds at most 32767.
        /// </summary>
        private Int16 icveCatGrupoSustitucion;
        private string cdescripcion;
        private bool beliminado;
        #endregion

        #region Propiedades
        /// <summary>
        /// Propiedad para acceder a Clave
        /// </summary>
        public Int16 iCveCatGrupoSustitucion
        {
            get { return icveCatGrupoSustitucion; }
            set { this.icveCatGrupoSustitucion = value; }
        }
        /// <summary>
        /// Propiedad para acceder a la Descripcion
        /// </summary>
        public string cDescripcion
        {
            get { return cdescripcion; }
            set { this.cdescripcion = value; }
        }
        /// <summary>
        /// Propiedad para acceder si esta eliminado
        /// </summary>
        public bool bEliminado
        {
            get { return beliminado; }
            set { this.beliminado = value; }
        }
        #endregion

        #region Constructores
        /// <summary>
        /// Constructor de la clase vacio.
        /// </summary>
        public tbl_Pca_CatGrupoSustitucionDto()
        { }
        /// <summary>
        /// Constructor de la clase.
        /// <param name="dto">Dto de tbl_Pca_CatGrupoSustitucionDto</param>
        /// </summary>
        public tbl_Pca_CatGrupoSustitucionDto(tbl_Pca_CatGrupoSustitucionDto dto)
        {
            // Copies through the properties. Value types and an immutable string keep the copy
            // independent of the source.
            this.iCveCatGrupoSustitucion = dto.iCveCatGrupoSustitucion;
            this.cDescripcion = dto.cDescripcion;
            this.bEliminado = dto.bEliminado;
        }
        /// <summary>
        /// The parameter named sDescripcion is stored in cDescripcion.
        /// </summary>
        public tbl_Pca_CatGrupoSustitucionDto(Int16 iCveCatGrupoSustitucion, string sDescripcion, bool bEliminado)
        {
            this.iCveCatGrupoSustitucion = iCveCatGrupoSustitucion;
            this.cDescripcion = sDescripcion;
            this.bEliminado = bEliminado;
        }
        #endregion

        #region Métodos

        /// <summary>
        /// Muestra el contenido del dto en una cadena
        /// </summary>
        /// <returns>regresa el contenido del dto en una cadena</returns>
        public override string ToString()
        {
            string result = "";
            result += base.ToString();
            // For example, key 4, "Cereales" and deleted give "4|Cereales|True|" after the base
            // text. A null description leaves an empty slot.
            result += this.iCveCatGrupoSustitucion + "|";
            result += this.cDescripcion + "|";
            result += this.bEliminado + "|";
            return result;
        }
        #endregion
    }
}
