/*
 * Holds one indicator entry: a consecutive number, a personal key string, an optional date, a time
 * string and two optional flags. New instances start with zeros, empty strings, DateTime.MinValue
 * and false flags. StartNullDto clears the four optional values to null but keeps the number and
 * key. ToString writes all six values, pipe-terminated, after the base text.
 */
using System;

namespace BELDETOR.Dto
{
    ///<summary>
    /// Dto que representa a la entiedad IndicadorPersonal.
    ///</summary>

    public class IndicadorPersonalDto : AbstractDto
    {
        private int iconsecutivo;
        private string scurp;
        /// <summary>
        /// Nullable, but the default constructor sets it to new DateTime(), which is 0001-01-01
        /// 00:00:00 and not null. Only StartNullDto or a setter call makes it null.
        /// </summary>
        private Nullable<DateTime> dfecha;
        private string shora;
        private Nullable<bool> benviar;
        /// <summary>
        /// Nullable&lt;Boolean&gt; is the same type as the Nullable&lt;bool&gt; above.
        /// </summary>
        private Nullable<Boolean> besmanual;

        public IndicadorPersonalDto()
        {
            this.iconsecutivo = 0;
            this.scurp = "";
            this.dfecha = new DateTime();
            this.shora = "";
            this.benviar = false;
            this.besmanual = false;
        }

        /// <summary>
        /// The two flags are plain bool here, so this constructor cannot leave them null. dfecha,
        /// being nullable, may be passed as null.
        /// </summary>
        public IndicadorPersonalDto(int iconsecutivo, string scurp, Nullable<DateTime> dfecha, string shora, bool benviar, bool besmanual)
        {
            this.iconsecutivo = iconsecutivo;
            this.scurp = scurp;
            this.dfecha = dfecha;
            this.shora = shora;
            this.benviar = benviar;
            this.besmanual = besmanual;
        }

        public IndicadorPersonalDto(IndicadorPersonalDto dto)
        {
            this.iconsecutivo = dto.iconsecutivo;
            this.scurp = dto.scurp;
            this.dfecha = dto.dfecha;
            this.shora = dto.shora;
            this.benviar = dto.benviar;
            // Reads the source's property rather than its field, which returns the same value.
            this.besmanual = dto.bEsManual;
        }

        #region Getters Y Setters

        public int iConsecutivo
        {
            get
            {
                return this.iconsecutivo;
            }
            set
            {
                this.iconsecutivo = value;
            }
        }

        public string sCurp
        {
            get
            {
                return this.scurp;
            }
            set
            {
                this.scurp = value;
            }
        }

        public Nullable<DateTime> dFecha
        {
            get
            {
                return this.dfecha;
            }
            set
            {
                this.dfecha = value;
            }
        }

        public string sHora
        {
            get
            {
                return this.shora;
            }
            set
            {
                this.shora = value;
            }
        }

        public Nullable<bool> bEnviar
        {
            get
            {
                return this.benviar;
            }
            set
            {
                this.benviar = value;
            }
        }

        public Nullable<Boolean> bEsManual
        {
            get
            {
                return this.besmanual;
            }
            set
            {
                this.besmanual = value;
            }
        }

        #endregion

        /// <summary>
        /// Null nullables print as "". For example, number 5, key "ABC" and the rest null give the
        /// base text followed by "5|ABC|||||".
        /// </summary>
        public override string ToString()
        {
            string sDatos = "";
            sDatos = sDatos + base.ToString();
            sDatos = sDatos + this.iConsecutivo.ToString() + "|";
            sDatos = sDatos + this.sCurp + "|";
            sDatos = sDatos + this.dFecha.ToString() + "|";
            sDatos = sDatos + this.sHora + "|";
            sDatos = sDatos + this.bEnviar.ToString() + "|";
            sDatos = sDatos + this.bEsManual.ToString() + "|";
            return sDatos;
        }

        /// <summary>
        /// iconsecutivo and scurp are left as they are. Only the four nullable-capable members are
        /// cleared.
        /// </summary>
        public override void StartNullDto()
        {
            this.dFecha = null;
            this.sHora = null;
            this.bEnviar = null;
            this.bEsManual = null;
        }
    }
}
