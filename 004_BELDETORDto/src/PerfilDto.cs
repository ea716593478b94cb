/*
 * Holds a profile identifier string, a description and a short flag value. It supports copy
 * construction and a pipe-terminated ToString appended after the base class's text.
 */
using System;


namespace BELDETOR.Dto
{
    public class PerfilDto : AbstractDto
    {
        #region Campos DB
        private String soidPerfil = "";
        private String sdescripcion = "";
        /// <summary>
        /// Stored as a short, not a bool, so any value from -32768 to 32767 is accepted. The
        /// default is 0.
        /// </summary>
        private short siisPermanente = 0;
        #endregion

        #region Constructores

        public PerfilDto()
            : base()
        {
        }

        public PerfilDto(String soidPerfil, String sdescripcion, short siisPermanente)
        {
            this.soidPerfil = soidPerfil;
            this.sdescripcion = sdescripcion;
            this.siisPermanente = siisPermanente;
        }

        /// <summary>
        /// Copies the three private fields directly, giving a separate instance with the same
        /// values.
        /// </summary>
        public PerfilDto(PerfilDto dto)
        {
            soidPerfil = dto.soidPerfil;
            sdescripcion = dto.sdescripcion;
            siisPermanente = dto.siisPermanente;
        }
        #endregion

        #region Encapsulamiento
        public String sOIDPerfil
        {
            get { return soidPerfil; }
            set { soidPerfil = value; }
        }

        public String sDescripcion
        {
            get { return sdescripcion; }
            set { sdescripcion = value; }
        }

        public short siIsPermanente
        {
            get { return siisPermanente; }
            set { siisPermanente = value; }
        }

        #endregion


        /// <summary>
        /// Default values print as "||0|" after the base text. An identifier "ADM", a description
        /// "Admin" and a flag of 1 give "ADM|Admin|1|".
        /// </summary>
        override public string ToString()
        {
            String sSalida = "";
            sSalida += base.ToString();
            sSalida = sSalida + sOIDPerfil + "|";
            sSalida = sSalida + sDescripcion + "|";
            sSalida = sSalida + siIsPermanente + "|";
            return sSalida;
        }

    }
}
