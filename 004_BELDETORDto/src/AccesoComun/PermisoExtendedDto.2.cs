/*
 * Extends a permission record with a profile identifier held as a string, and appends it to the
 * base record's pipe-delimited text; the copy constructor sets the inherited values through their
 * properties as well.
 */
using System;

namespace BELDETOR.Dto.AccesoComun
{
    public class PermisoExtendedDto : PermisoDto
    {
        #region atributos

        String soIDPerfil = "";

        public String sOIDPerfil
        {
            get { return soIDPerfil; }
            set { soIDPerfil = value; }
        }
        #endregion

        #region Contructores
        public PermisoExtendedDto()
        {
        }


        public PermisoExtendedDto(PermisoExtendedDto dto)
        {
            sOIDPerfil = dto.sOIDPerfil;
            sOIDPermiso = dto.sOIDPermiso;
            sDescripcion = dto.sDescripcion;
            siMergeIndex = dto.siMergeIndex;
        }

        #endregion

        #region metodos

        /// <summary>
        /// Adds one segment: with sOIDPerfil "7" the result is the base text followed by "7|".
        /// </summary>
        public override String ToString()
        {
            String line = "";
            line += base.ToString();
            line += sOIDPerfil + "|";
            return line;
        }


        #endregion
    }


}
