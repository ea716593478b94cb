/*
 * Holds a month string, a year number, two nullable dates, sSalaActual and sNombreCompleto. Both
 * dates default to the local clock time at the moment each instance is created. The copy
 * constructor overwrites all six fields with the source values, and ToString flattens them with
 * pipes.
 */
using System;

namespace BELDETOR.Dto.ControlPoblacion {
    public class VariableMesDto : AbstractDto {
        private string smes = "";
        private int iano = 0;
        /// <summary>
        /// DateTime.Now is read per instance at construction, so two objects created moments apart
        /// hold different default dates.
        /// </summary>
        private DateTime? dfecha = DateTime.Now;
        private string ssalaactual = "";
        private DateTime? dfecha_combo = DateTime.Now;
        private string snombrecompleto = "";
        
        public VariableMesDto() : base() {}

        /// <summary>
        /// Field initializers run before this body, so the current time is read and then replaced
        /// by dto's dates, including null ones.
        /// </summary>
        public VariableMesDto(VariableMesDto dto) : base() {
            this.smes = dto.smes;
            this.iano = dto.iano;
            this.dfecha = dto.dfecha;
            this.ssalaactual = dto.ssalaactual;
            this.dfecha_combo = dto.dfecha_combo;
            this.snombrecompleto = dto.snombrecompleto;
        }

        public string sMes {
            get { return smes; }
            set { smes = value; }
        }

        public int iAno {
            get { return iano; }
            set { iano = value; }
        }

        public DateTime? dFecha {
            get { return dfecha; }
            set { dfecha = value; }
        }

        public string sSalaActual {
            get { return ssalaactual; }
            set { ssalaactual = value; }
        }
        
        public DateTime? dFecha_Combo {
            get { return dfecha_combo; }
            set { dfecha_combo = value; }
        }

        public string sNombreCompleto {
            get { return snombrecompleto; }
            set { snombrecompleto = value; }
        }

        public override String ToString() {
            String Separador = "";
            Separador += base.ToString();
            Separador += sMes + "|";
            Separador += iAno.ToString() + "|";
            // A null date prints as empty text, leaving just its trailing pipe.
            Separador += dFecha.ToString() + "|";
            Separador += sSalaActual + "|";
            Separador += dFecha_Combo.ToString() + "|";
            Separador += sNombreCompleto + "|";
            return Separador;
        }
    }
}
