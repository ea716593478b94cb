/*
 * Holds one identity record as eight mutable values: two identifier strings, a login, a password
 * and its confirmation, a lifetime timestamp, an active marker and a password-date string. An
 * instance can be built empty, from explicit values, or as a field-by-field copy of another
 * instance. The properties read and write the backing fields with no validation. ToString appends
 * every value, each ending in "|", after the base class text.
 */
using System;

namespace BELDETOR.Dto
{
    ///<summary>
    /// Dto que representa a la entiedad Identidad.
    ///</summary>

    public class IdentidadDto : AbstractDto
    {
        private string soidPersona;
        private string soidPerfil;
        private string slogin;
        private string spwd;
        private string sconfirmPwd;
        /// <summary>
        /// The only non-string field. The default constructor seeds it with DateTime.Now, so two
        /// empty instances created at different moments differ here.
        /// </summary>
        private DateTime dtiempoVida;
        private string sactivo;
        /// <summary>
        /// Kept as text rather than DateTime, so nothing in this class checks its format or range.
        /// </summary>
        private string sfecPwd;

        /// <summary>
        /// Every string starts as "" rather than null, so a fresh instance prints empty segments
        /// and callers can use its string members without a null check.
        /// </summary>
        public IdentidadDto()
        {
            this.soidPersona = "";
            this.soidPerfil = "";
            this.slogin = "";
            this.spwd = "";
            this.sconfirmPwd = "";
            this.dtiempoVida = DateTime.Now;
            this.sactivo = "";
            this.sfecPwd = "";
        }

        /// <summary>
        /// confirmPass is the last parameter, after sfecPwd, yet it fills sconfirmPwd. Because
        /// these parameters are all strings, a positional call that swaps them still compiles and
        /// silently moves the values.
        /// </summary>
        public IdentidadDto(string soidPersona, string soidPerfil, string slogin, string spwd, DateTime dtiempoVida, string sactivo, string sfecPwd, string confirmPass)
        {
            this.soidPersona = soidPersona;
            this.soidPerfil = soidPerfil;
            this.slogin = slogin;
            this.spwd = spwd;
            this.sconfirmPwd = confirmPass;
            this.dtiempoVida = dtiempoVida;
            this.sactivo = sactivo;
            this.sfecPwd = sfecPwd;
        }

        /// <summary>
        /// Reads the source's private fields directly. Strings are immutable and DateTime is a
        /// value type, so the copy shares nothing mutable with the source. A null dto throws
        /// NullReferenceException on the first read.
        /// </summary>
        public IdentidadDto(IdentidadDto dto)
        {
            this.soidPersona = dto.soidPersona;
            this.soidPerfil = dto.soidPerfil;
            this.slogin = dto.slogin;
            this.spwd = dto.spwd;
            this.sconfirmPwd = dto.sconfirmPwd;
            this.dtiempoVida = dto.dtiempoVida;
            this.sactivo = dto.sactivo;
            this.sfecPwd = dto.sfecPwd;
        }

        #region Getters Y Setters

        public string sOIDPersona
        {
            get
            {
                return this.soidPersona;
            }
            set
            {
                this.soidPersona = value;
            }
        }

        public string sOIDPerfil
        {
            get
            {
                return this.soidPerfil;
            }
            set
            {
                this.soidPerfil = value;
            }
        }

        public string sLogin
        {
            get
            {
                return this.slogin;
            }
            set
            {
                this.slogin = value;
            }
        }

        public string sPwd
        {
            get
            {
                return this.spwd;
            }
            set
            {
                this.spwd = value;
            }
        }

        public string sConfirmPwd
        {
            get
            {
                return this.sconfirmPwd;
            }
            set
            {
                this.sconfirmPwd = value;
            }
        }

        public DateTime dTiempoVida
        {
            get
            {
                return this.dtiempoVida;
            }
            set
            {
                this.dtiempoVida = value;
            }
        }

        public string sActivo
        {
            get
            {
                return this.sactivo;
            }
            set
            {
                this.sactivo = value;
            }
        }

        public string sFecPwd
        {
            get
            {
                return this.sfecPwd;
            }
            set
            {
                this.sfecPwd = value;
            }
        }
        #endregion

        /// <summary>
        /// With all defaults the result is the base text, then "|||||", then the current culture's
        /// rendering of the construction time, then "|||". That is eight segments, each closed by
        /// "|".
        /// </summary>
        public override string ToString()
        {
            string sDatos = "";
            sDatos = sDatos + base.ToString();
            sDatos = sDatos + this.sOIDPersona + "|";
            sDatos = sDatos + this.sOIDPerfil + "|";
            sDatos = sDatos + this.sLogin + "|";
            sDatos = sDatos + this.sPwd + "|";
            // Reads the backing field instead of the sConfirmPwd property. Both return the same
            // value.
            sDatos = sDatos + this.sconfirmPwd + "|";
            sDatos = sDatos + this.dTiempoVida.ToString() + "|";
            sDatos = sDatos + this.sActivo + "|";
            sDatos = sDatos + this.sFecPwd + "|";
            return sDatos;
        }
    }
}
