/*
 * Holds one monthly-variables record: a month string, a year, a date, the current room, a second
 * date used for a combo and a full name. It offers an empty constructor and a copy constructor.
 * ToString appends the six values, each followed by "|", after the base text.
 */
using System;

namespace BELDETOR.Dto.ControlPoblacion
{
    /// <summary>
    /// ValueObject que encapsula un registro de la tabla Pca_VariablesMensuales
    ///</summary>
    public class VariableMesDto : AbstractDto
    {
        private string smes = "";
        private int iano = 0;
        /// <summary>
        /// Both dates start at the local time of construction, not null. Two instances built at
        /// different moments therefore differ in these fields until they are set.
        /// </summary>
        private Nullable<DateTime> dfecha = DateTime.Now;
        private string ssalaactual = "";
        private Nullable<DateTime> dfecha_combo = DateTime.Now;
        private string snombrecompleto = "";
        public VariableMesDto()
        {
        }

        /// <summary>
        /// Copies only the six fields declared here. The base part comes from its parameterless
        /// constructor.
        /// </summary>
        public VariableMesDto(VariableMesDto dto)
        {
            this.smes = dto.smes;
            this.iano = dto.iano;
            this.dfecha = dto.dfecha;
            this.ssalaactual = dto.ssalaactual;
            this.dfecha_combo = dto.dfecha_combo;
            this.snombrecompleto = dto.snombrecompleto;
        }

        public string sMes
        {
            get { return this.smes; }
            set { this.smes = value; }
        }
        public int iAno
        {
            get { return this.iano; }
            set { this.iano = value; }
        }
        public Nullable<DateTime> dFecha
        {
            get { return this.dfecha; }
            set { this.dfecha = value; }
        }
        public string sSalaActual
        {
            get { return this.ssalaactual; }
            set { this.ssalaactual = value; }
        }
        public Nullable<DateTime> dFecha_Combo
        {
            get { return this.dfecha_combo; }
            set { this.dfecha_combo = value; }
        }
        public string sNombreCompleto
        {
            get { return this.snombrecompleto; }
            set { this.snombrecompleto = value; }
        }

        public override string ToString()
        {
            string msg = "";
            msg += base.ToString();
            msg += this.sMes + "|";
            msg += this.iAno.ToString() + "|";
            // A date with a value is formatted with the current culture. A null date adds only
            // "|".
            msg += this.dFecha.ToString() + "|";
            msg += this.sSalaActual + "|";
            msg += this.dFecha_Combo.ToString() + "|";
            msg += this.sNombreCompleto + "|";
            return msg;
        }
    }
}
