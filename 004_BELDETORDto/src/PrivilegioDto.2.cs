/*
 * Carries three string identifiers in get/set properties, built empty, from the three values, or
 * as a copy of another instance. ToString appends them to the base class text in constructor
 * order, each followed by a pipe.
 */
namespace BELDETOR.Dto
{
    public class PrivilegioDto : AbstractDto
    {
        #region [ATRIBUTOS]
        /// <summary>
        /// All three start empty, so an instance built with the empty constructor adds ||| to the
        /// base text.
        /// </summary>
        string soidPerfil = "";
        string soidPermiso = "";
        string soidGrupo = "";
        #endregion

        #region [CONSTRUCTOR]
        public PrivilegioDto() 
        {
        }
        public PrivilegioDto(string soidPerfil, string soidPermiso, string soidGrupo)
        {
            this.soidPerfil = soidPerfil;
            this.soidPermiso = soidPermiso;
            this.soidGrupo = soidGrupo;
        }
        public PrivilegioDto(PrivilegioDto dto)
        {
            this.soidPerfil = dto.soidPerfil;
            this.soidPermiso = dto.soidPermiso;
            this.soidGrupo = dto.soidGrupo;
        }
        #endregion

        #region [OBTENER Y ESTABLECER]
        public string sOIDPerfil { get { return soidPerfil; } set { soidPerfil = value; } }
        public string sOIDPermiso { get { return soidPermiso; } set { soidPermiso = value; } }
        public string sOIDGrupo { get { return soidGrupo; } set { soidGrupo = value; } }
        #endregion

        /// <summary>
        /// Identifiers "A", "B" and "C" give A|B|C| after the base text.
        /// </summary>
        public override string ToString()
        {
            string lineText = "";
            lineText += base.ToString();

            lineText += sOIDPerfil + "|";
            lineText += sOIDPermiso + "|";
            lineText += sOIDGrupo + "|";
            

            return lineText;
        }
    }
}
