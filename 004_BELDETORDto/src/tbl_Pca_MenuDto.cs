using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// DTO del menú pca.
    /// </summary>
    public class tbl_Pca_MenuDto : AbstractDto
    {
        #region Campos
        /// <summary>
        /// These fields have no initializer. The numbers start at 0, bEliminado at false and
        /// cdescripcion at null, unlike the records that start their strings as "".
        /// </summary>
        private int icveMenu;
        private int iconsecutivo;
        private string cdescripcion;
        private short icveCatRegimenAlimenticio;
        private bool beliminado;
        #endregion

        #region Propiedades
        /// <summary>
        /// Propiedad para acceder a la Clave del menú
        /// </summary>
        public int iCveMenu
        {
            get { return icveMenu; }
            set { icveMenu = value; }
        }
        /// <summary>
        /// Propiedad para acceder al Consecutivo
        /// </summary>
        public Int32 iConsecutivo
        {
            get { return iconsecutivo; }
            set { this.iconsecutivo = value; }
        }
        /// <summary>
        /// Propiedad para acceder a la descripción
        /// </summary>
        public string cDescripcion
        {
            get { return cdescripcion; }
            set { this.cdescripcion = value; }
        }
        /// <summary>
        /// Propiedad para acceder a la Clave Catálogo de Regimen Alimenticio
        /// </summary>
        public Int16 iCveCatRegimenAlimenticio
        {
            get { return icveCatRegimenAlimenticio; }
            set { this.icveCatRegimenAlimenticio = value; }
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
        public tbl_Pca_MenuDto()
        { }
        /// <summary>
        /// Constructor de la clase.
        /// <param name="dto">Dto de tbl_Pca_MenuDto</param>
        /// </summary>
        public tbl_Pca_MenuDto(tbl_Pca_MenuDto dto)
        {
            // Copies the source values through the properties. All of them are value types or
            // strings, so later changes to either object do not reach the other.
            this.iCveMenu = dto.iCveMenu;
            this.iConsecutivo = dto.iConsecutivo;
            this.cDescripcion = dto.cDescripcion;
            this.iCveCatRegimenAlimenticio = dto.iCveCatRegimenAlimenticio;
            this.bEliminado = dto.bEliminado;
        }
        /// <summary>
        /// Stores the arguments through the properties, which have no checks. Any values, including
        /// a null description, are kept as given.
        /// </summary>
        public tbl_Pca_MenuDto(Int32 iCveMenu, Int32 iConsecutivo, string cDescripcion, Int16 iCveCatRegimenAlimenticio, bool bEliminado)
        {
            this.iCveMenu = iCveMenu;
            this.iConsecutivo = iConsecutivo;
            this.cDescripcion = cDescripcion;
            this.iCveCatRegimenAlimenticio = iCveCatRegimenAlimenticio;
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
            // For example, key 12, consecutive 1, "Desayuno", regime 2 and not deleted give
            // "12|1|Desayuno|2|False|" after the base text. A null description leaves an empty
            // slot.
            string result = "";
            result += base.ToString();
            result += this.iCveMenu + "|";
            result += this.iConsecutivo + "|";
            result += this.cDescripcion + "|";
            result += this.iCveCatRegimenAlimenticio + "|";
            result += this.bEliminado + "|";
            return result;
        }
        #endregion
    }
}
