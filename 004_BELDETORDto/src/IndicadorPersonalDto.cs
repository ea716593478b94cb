/*
 * Carries one indicator entry as an AbstractDto: a sequence number, a CURP, an optional date, an
 * hour string and two optional flags. Fields are filled through the constructors or the
 * pass-through properties. ToString emits them pipe-terminated after the base text, and
 * StartNullDto sets the date, hour and both flags to null while keeping the number and the CURP.
 */
using System;
using BELDETOR.Dto;
namespace BELDETOR.Dto
{
    public class IndicadorPersonalDto : AbstractDto
    {
        int iconsecutivo = 0;
        string scurp = "";
        /// <summary>
        /// new DateTime() is DateTime.MinValue, so an unfilled record carries 01/01/0001 rather
        /// than null. Only StartNullDto or the setter makes the date null.
        /// </summary>
        DateTime? dfecha = new DateTime();
        string shora = "";
        bool? benviar = false;
        bool? besmanual = false;
        public IndicadorPersonalDto(){}

        /// <summary>
        /// The flags arrive as plain bool and are stored in bool? fields, so this constructor can't
        /// leave them null.
        /// </summary>
        public IndicadorPersonalDto(int iconsecutivo, string scurp, DateTime? dfecha, string shora, bool benviar, bool besmanual)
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
            // Reads bEsManual through its property, which returns the same field, so the result
            // matches a direct field copy.
            this.besmanual = dto.bEsManual;

        }

        public int iConsecutivo
        {
            get { return iconsecutivo; }
            set { iconsecutivo = value; }
        }

        public string sCurp
        {
            get { return scurp; }
            set { scurp = value; }
        }

        public DateTime? dFecha
        {
            get { return dfecha; }
            set { dfecha = value; }
        }

        public string sHora
        {
            get { return shora; }
            set { shora = value; }
        }

        public bool? bEnviar
        {
            get { return benviar; }
            set { benviar = value; }
        }

        public bool? bEsManual
        {
            get { return besmanual; }
            set { besmanual = value; }
        }

        public override string ToString()
        {
            string S = "";
            S += base.ToString();
            S += this.iConsecutivo.ToString() + "|";
            S += this.sCurp + "|";
            // A null date or flag appends nothing, which leaves an empty segment such as "||".
            S += this.dFecha + "|";
            S += this.sHora + "|";
            S += this.bEnviar + "|";
            S += this.bEsManual + "|";

            return S;
        }

        #region [NULL]

        public override void StartNullDto()
        {
            dFecha = null;
            sHora = null;
            bEnviar = null;
            bEsManual = null;
        }

        #endregion
    }
}
