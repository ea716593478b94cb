/*
 * Extends an exam-schedule record with display values: a full name, exam and exam description,
 * room description, evaluation-type text, year, month, an advanced-evaluation flag and a previous
 * evaluation-type key. The copy constructor hands the inherited part to the base copy constructor
 * and then copies these nine fields. ToString appends the nine values, each followed by "|", after
 * the base text. StartNullDto clears the nullable-capable values before letting the base clear its
 * own.
 */
using System;

namespace BELDETOR.Dto.Alarmas
{
    /// <summary>
    /// Summary description for EvDProgramacionNinoExamenDto.
    /// </summary>
    public class EvDProgramacionNinoExamenExtendedDto : EvDProgramacionNinoExamenDto
    {
        private string snombreCompleto = "";
        private string sexamenCompleto = "";
        private string sdescripcionExamen = "";
        private string sdescSala = "";
        private string sdsTipoEvaluacion = "";
        /// <summary>
        /// Year and month start at 0, not null. A new instance prints "0|" for each, while after
        /// StartNullDto each prints only "|".
        /// </summary>
        private Nullable<short> tianio = 0;
        private Nullable<short> simes = 0;
        private bool bevaluacionAdelantada = false;
        private int icveTipoEvaluacionAnt = 0;

        public EvDProgramacionNinoExamenExtendedDto()
        {
        }

        /// <summary>
        /// The cast picks the base copy constructor, so the inherited fields are copied before this
        /// class's own fields.
        /// </summary>
        public EvDProgramacionNinoExamenExtendedDto(EvDProgramacionNinoExamenExtendedDto dto)
            : base((EvDProgramacionNinoExamenDto)dto)
        {
            this.snombreCompleto = dto.snombreCompleto;
            this.sexamenCompleto = dto.sexamenCompleto;
            this.sdescripcionExamen = dto.sdescripcionExamen;
            this.sdescSala = dto.sdescSala;
            this.sdsTipoEvaluacion = dto.sdsTipoEvaluacion;
            this.tianio = dto.tianio;
            this.simes = dto.simes;
            this.bevaluacionAdelantada = dto.bevaluacionAdelantada;
            this.icveTipoEvaluacionAnt = dto.icveTipoEvaluacionAnt;
        }

        public string sNombreCompleto
        {
            get { return this.snombreCompleto; }
            set { this.snombreCompleto = value; }
        }
        public string sExamenCompleto
        {
            get { return this.sexamenCompleto; }
            set { this.sexamenCompleto = value; }
        }
        public string sDescripcionExamen
        {
            get { return this.sdescripcionExamen; }
            set { this.sdescripcionExamen = value; }
        }
        public string sDescSala
        {
            get { return this.sdescSala; }
            set { this.sdescSala = value; }
        }
        public string sDsTipoEvaluacion
        {
            get { return this.sdsTipoEvaluacion; }
            set { this.sdsTipoEvaluacion = value; }
        }
        public Nullable<short> tiAnio
        {
            get { return this.tianio; }
            set { this.tianio = value; }
        }
        public Nullable<short> siMes
        {
            get { return this.simes; }
            set { this.simes = value; }
        }

        public bool bEvaluacionAdelantada
        {
            get { return this.bevaluacionAdelantada; }
            set { this.bevaluacionAdelantada = value; }
        }
        public int iCveTipoEvaluacionAnt
        {
            get { return this.icveTipoEvaluacionAnt; }
            set { this.icveTipoEvaluacionAnt = value; }
        }

        /// <summary>
        /// Null strings and a year or month without a value add nothing before their "|". The bool
        /// prints as "True" or "False". For example, year 2023 and month 4 add "2023|4|" at those
        /// positions.
        /// </summary>
        public override string ToString()
        {
            string msg = "";
            msg += base.ToString();
            msg += this.sNombreCompleto + "|";
            msg += this.sExamenCompleto + "|";
            msg += this.sDescripcionExamen + "|";
            msg += this.sDescSala + "|";
            msg += this.sDsTipoEvaluacion + "|";
            msg += this.tiAnio + "|";
            msg += this.siMes + "|";
            msg += this.bEvaluacionAdelantada + "|";
            msg += this.iCveTipoEvaluacionAnt + "|";
            return msg;
        }

        /// <summary>
        /// Sets the five strings and the two nullable shorts to null. bEvaluacionAdelantada and
        /// iCveTipoEvaluacionAnt cannot hold null, so they keep their current values.
        /// base.StartNullDto runs last, after this class's fields are cleared.
        /// </summary>
        public override void StartNullDto()
        {
            this.sNombreCompleto = null;
            this.sExamenCompleto = null;
            this.sDescripcionExamen = null;
            this.sDescSala = null;
            this.sDsTipoEvaluacion = null;
            this.tiAnio = null;
            this.siMes = null;
            base.StartNullDto();
        }
    }
}
