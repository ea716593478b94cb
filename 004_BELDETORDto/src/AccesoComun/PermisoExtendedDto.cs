/*
 * Holds one permission record extended with a profile key, sOIDPerfil, which starts as an empty
 * string. ToString appends that key and a "|" after the PermisoDto text.
 */
namespace BELDETOR.Dto.AccesoComun
{
    /// <summary>
    /// Dto que encapsula un registro extendido de la tabla Se_Permiso
    ///</summary>
    public class PermisoExtendedDto : PermisoDto
    {
        private string soIDPerfil = "";

        public PermisoExtendedDto() { }

        /// <summary>
        /// Runs the parameterless base constructor first, then copies the profile key and the three
        /// PermisoDto values through their setters.
        /// </summary>
        public PermisoExtendedDto(PermisoExtendedDto dto)
        {
            this.sOIDPerfil = dto.sOIDPerfil;
            this.sOIDPermiso = dto.sOIDPermiso;
            this.sDescripcion = dto.sDescripcion;
            this.siMergeIndex = dto.siMergeIndex;
        }
        
        public string sOIDPerfil
        {
            get { return this.soIDPerfil; }
            set { this.soIDPerfil = value; }
        }

        public override string ToString()
        {
            string msg = "";
            msg += base.ToString();
            msg += this.sOIDPerfil + "|";
            return msg;
        }
    }
}
