/*
 * Holds a profile together with name parts, a login, a password and a DateTime, and writes them as
 * one pipe-delimited line after the base profile's text. A new instance starts with empty strings
 * and the clock time; the copy constructor duplicates another instance value by value.
 */
using System;

namespace BELDETOR.Dto.AccesoComun
{
    public class PerfilExtendedDto : PerfilDto
    {
        #region atributos

        String snombre = "";

        public String sNombre
        {
            get { return snombre; }
            set { snombre = value; }
        }

        String sapellidoPaterno = "";

        public String sApellidoPaterno
        {
            get { return sapellidoPaterno; }
            set { sapellidoPaterno = value; }
        }

        String sapellidoMaterno = "";

        public String sApellidoMaterno
        {
            get { return sapellidoMaterno; }
            set { sapellidoMaterno = value; }
        }

        String slogin = "";

        public String sLogin
        {
            get { return slogin; }
            set { slogin = value; }
        }

        String spwd = "";

        public String sPwd
        {
            get { return spwd; }
            set { spwd = value; }
        }

        /// <summary>
        /// Defaults to the local clock time when the object is built, so two fresh instances
        /// usually hold different values here.
        /// </summary>
        DateTime dtiempoVida = DateTime.Now;

        public DateTime dTiempoVida
        {
            get { return dtiempoVida; }
            set { dtiempoVida = value; }
        }

        #endregion

        #region Contructores
        public PerfilExtendedDto()
        {
        }


        /// <summary>
        /// Assigns through the public properties, so the parameterless base constructor runs first
        /// and the three inherited values are then overwritten from dto; a null dto throws
        /// NullReferenceException.
        /// </summary>
        public PerfilExtendedDto(PerfilExtendedDto dto)
        {
            sNombre = dto.sNombre;
            sApellidoPaterno = dto.sApellidoPaterno;
            sApellidoMaterno = dto.sApellidoMaterno;
            sLogin = dto.sLogin;
            sPwd = dto.sPwd;
            dTiempoVida = dto.dTiempoVida;
            sOIDPerfil = dto.sOIDPerfil;
            sDescripcion = dto.sDescripcion;
            siIsPermanente = dto.siIsPermanente;
        }

        #endregion

        #region metodos

        /// <summary>
        /// Six values follow the base text, each ending in a pipe; with name A, surnames B and C,
        /// login d and password e the tail is "A|B|C|d|e|" plus the date in current-culture format
        /// and a final "|".
        /// </summary>
        public override String ToString()
        {
            String line = "";
            line += base.ToString();

            line += sNombre + "|";
            line += sApellidoPaterno + "|";
            line += sApellidoMaterno + "|";
            line += sLogin + "|";
            line += sPwd + "|";
            line += dTiempoVida.ToString() + "|";

            return line;
        }

        #endregion
    }


}
