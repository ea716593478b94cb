/*
 * Adds a permission description and a profile description to the inherited privilege identifiers.
 * A copy constructor builds it from another instance, and ToString writes the base text first,
 * then both descriptions, each followed by a pipe.
 */
using System;

namespace BELDETOR.Dto.AccesoComun
{
    public class PrivilegioExtendedDto : PrivilegioDto
    {
        private string sdescripcionPermiso = "";
        private string sdescripcionPerfil = "";

        public PrivilegioExtendedDto() : base() { }
        /// <summary>
        /// This runs the parameterless base constructor, then copies the two descriptions and only
        /// three inherited members (sOIDPerfil, sOIDPermiso, sOIDGrupo) from the source. A null
        /// description gives an empty segment in ToString, because string concatenation turns null
        /// into "".
        /// </summary>
        public PrivilegioExtendedDto(PrivilegioExtendedDto dto)
        {
            this.sdescripcionPermiso = dto.sdescripcionPermiso;
            this.sdescripcionPerfil = dto.sdescripcionPerfil;
            this.sOIDPerfil = dto.sOIDPerfil;
            this.sOIDPermiso = dto.sOIDPermiso;
            this.sOIDGrupo = dto.sOIDGrupo;

        }

        public string sDescripcionPermiso
        {
            get { return this.sdescripcionPermiso; }
            set { this.sdescripcionPermiso = value; }
        }


        public string sDescripcionPerfil
        {
            get { return this.sdescripcionPerfil; }
            set { this.sdescripcionPerfil = value; }
        }


        public override string ToString()
        {
            String dtoString = "";
            dtoString += base.ToString();
            dtoString += sDescripcionPermiso + "|";
            dtoString += sDescripcionPerfil + "|";

            return dtoString;
        }

    }
}
