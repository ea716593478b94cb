/*
 * Extends a privilege record with the text descriptions of its permission and its profile, which
 * are appended after the base record's pipe-delimited text.
 */
using System;

namespace BELDETOR.Dto.AccesoComun
{
    public class PrivilegioExtendedDto : PrivilegioDto
    {
        #region atributos
        string sdescripcionPermiso = "";

        public String sDescripcionPermiso
        {
            get { return sdescripcionPermiso; }
            set { sdescripcionPermiso = value; }
        }

        string sdescripcionPerfil = "";

        public String sDescripcionPerfil
        {
            get { return sdescripcionPerfil; }
            set { sdescripcionPerfil = value; }
        }
        #endregion

        #region Contructores
        public PrivilegioExtendedDto()
        {
        }


        /// <summary>
        /// Copies the two descriptions straight from dto's private fields, which C# allows within
        /// the same class, and the three inherited identifiers through their properties.
        /// </summary>
        public PrivilegioExtendedDto(PrivilegioExtendedDto dto)
        {
            sdescripcionPermiso = dto.sdescripcionPermiso;
            sdescripcionPerfil = dto.sdescripcionPerfil;
            sOIDPerfil = dto.sOIDPerfil;
            sOIDPermiso = dto.sOIDPermiso;
            sOIDGrupo = dto.sOIDGrupo;
        }

        #endregion

        #region metodos

        /// <summary>
        /// Descriptions "Read" and "Admin" produce the base text followed by "Read|Admin|".
        /// </summary>
        public override String ToString()
        {
            String line = "";
            line += base.ToString();

            line += sDescripcionPermiso + "|";
            line += sDescripcionPerfil + "|";

            return line;
        }


        #endregion
    }


}
