/*
 * Extends a child's exam schedule record with display texts, a year, a month, an early-evaluation
 * flag and a previous evaluation type key. The copy constructor hands dto to the base copy
 * constructor and then copies these extra fields. ToString appends them to the base text with
 * pipes, and StartNullDto clears the nullable ones before delegating to the base.
 */
using System;

namespace BELDETOR.Dto.Alarmas
{
    public class EvDProgramacionNinoExamenExtendedDto : EvDProgramacionNinoExamenDto
    {
        #region atributos

        string snombreCompleto = "";

        public string sNombreCompleto
        {
            get { return snombreCompleto; }
            set { snombreCompleto = value; }
        }

        string sexamenCompleto = "";

        public string sExamenCompleto
        {
            get { return sexamenCompleto; }
            set { sexamenCompleto = value; }
        }
        string sdescripcionExamen = "";

        public string sDescripcionExamen
        {
            get { return sdescripcionExamen; }
            set { sdescripcionExamen = value; }
        }

        string sdescSala = "";
        public string sDescSala
        {
            get { return sdescSala; }
            set { sdescSala = value; }
        }

        string sdsTipoEvaluacion = "";

        public string sDsTipoEvaluacion
        {
            get { return sdsTipoEvaluacion; }
            set { sdsTipoEvaluacion = value; }
        }

        /// <summary>
        /// Year and month default to 0, not null, so a fresh instance prints "0|0|" for them in
        /// ToString.
        /// </summary>
        short? tianio = 0;

        public short? tiAnio
        {
            get { return tianio; }
            set { tianio = value; }
        }

        short? simes = 0;

        public short? siMes
        {
            get { return simes; }
            set { simes = value; }
        }

        bool bevaluacionAdelantada = false;

        public bool bEvaluacionAdelantada
        {
            get { return bevaluacionAdelantada; }
            set { bevaluacionAdelantada = value; }
        }

        int icveTipoEvaluacionAnt = 0;

        public int iCveTipoEvaluacionAnt
        {
            get { return icveTipoEvaluacionAnt; }
            set { icveTipoEvaluacionAnt = value; }
        }

        #endregion

        #region Contructores
        public EvDProgramacionNinoExamenExtendedDto()
        {
        }

        /// <summary>
        /// The base values come from the base copy constructor before this body runs, so only the
        /// extended fields are assigned here.
        /// </summary>
        public EvDProgramacionNinoExamenExtendedDto(EvDProgramacionNinoExamenExtendedDto dto)
            : base(dto)
        {
            snombreCompleto = dto.snombreCompleto;
            sexamenCompleto = dto.sexamenCompleto;
            sdescripcionExamen = dto.sdescripcionExamen;
            sdescSala = dto.sdescSala;
            sdsTipoEvaluacion = dto.sdsTipoEvaluacion;
            tianio = dto.tianio;
            simes = dto.simes;
            bevaluacionAdelantada = dto.bevaluacionAdelantada;
            icveTipoEvaluacionAnt = dto.icveTipoEvaluacionAnt;
        }


        #endregion

        #region metodos

        /// <summary>
        /// Nullable values print as empty when null, because Nullable&lt;T&gt;.ToString returns an
        /// empty string, and the flag prints True or False; e.g. year 2020, month 3, flag false and
        /// key 0 end the line with "2020|3|False|0|".
        /// </summary>
        public override String ToString()
        {
            String line = "";
            line += base.ToString();

            line += sNombreCompleto + "|";
            line += sExamenCompleto + "|";
            line += sDescripcionExamen + "|";
            line += sDescSala + "|";
            line += sDsTipoEvaluacion + "|";
            line += tiAnio.ToString() + "|";
            line += siMes.ToString() + "|";
            line += bEvaluacionAdelantada.ToString() + "|";
            line += iCveTipoEvaluacionAnt.ToString() + "|";

            return line;
        }


        /// <summary>
        /// The flag and the previous-type key are non-nullable, so they keep their current values;
        /// the base call comes last, after the extended fields are cleared.
        /// </summary>
        public override void StartNullDto()
        {
            sNombreCompleto = null;
            sExamenCompleto = null;
            sDescripcionExamen = null;
            sDescSala = null;
            sDsTipoEvaluacion = null;
            tiAnio = null;
            siMes = null;
            base.StartNullDto();

        }

        #endregion
    }
}
