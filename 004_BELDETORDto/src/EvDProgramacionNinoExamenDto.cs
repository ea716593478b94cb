/*
 * Holds one exam scheduling record as eleven nullable values that start with non-null defaults.
 * Values come from the parameterized constructor, the copy constructor or the setters.
 * StartNullDto clears every property to null. ToString flattens all of them, after the parent's
 * text, into a pipe-terminated line. Null numbers and dates can be reached only through
 * StartNullDto or the setters, because the parameterized constructor takes non-nullable types.
 */
using System;

namespace BELDETOR.Dto
{
    public class EvDProgramacionNinoExamenDto : AbstractDto
    {
        /// <summary>
        /// Defaults are 0, "" and new DateTime(), which is DateTime.MinValue, and none of them is
        /// null. A fresh instance therefore reports values rather than absence, and a caller that
        /// needs nulls must call StartNullDto.
        /// </summary>
        private Int16? iconsecutivo = 0;
        private String scveExamen = "";
        private String scurpNino = "";
        private DateTime? dprogarmadoDel = new DateTime();
        private DateTime? dprogramadoAl = new DateTime();
        private DateTime? dfechaAplicacion = new DateTime();
        private Int16? icveTipoEvaluacion = 0;
        private String scveEstatus = "";
        private Int16? baplicado = 0;
        private String sobservacion = "";
        private String sobservacioneliminada = "";

        public EvDProgramacionNinoExamenDto()
        {
        }

        //constructor parametrizado
        public EvDProgramacionNinoExamenDto(Int16 iconsecutivo, String scveExamen, String scurpNino,
            DateTime dprogarmadoDel, DateTime dprogramadoAl, DateTime dfechaAplicacion, Int16 icveTipoEvaluacion,
            String scveEstatus, Int16 baplicado, String sobservacion, String sobservacioneliminada)
        {
            // The Int16 and DateTime parameters are non-nullable and convert implicitly to the
            // nullable fields, so this constructor can't leave a number or date null; only the
            // strings can arrive null.
            this.iconsecutivo = iconsecutivo;
            this.scveExamen = scveExamen;
            this.scurpNino = scurpNino;
            this.dprogarmadoDel = dprogarmadoDel;
            this.dprogramadoAl = dprogramadoAl;
            this.dfechaAplicacion = dfechaAplicacion;
            this.icveTipoEvaluacion = icveTipoEvaluacion;
            this.scveEstatus = scveEstatus;
            this.baplicado = baplicado;
            this.sobservacion = sobservacion;
            this.sobservacioneliminada = sobservacioneliminada;
        }

        //copy constructor
        public EvDProgramacionNinoExamenDto(EvDProgramacionNinoExamenDto dto)
        {
            // Every field is either a nullable value type or an immutable string, so the copy
            // shares nothing mutable with dto.
            this.iconsecutivo = dto.iconsecutivo;
            this.scveExamen = dto.scveExamen;
            this.scurpNino = dto.scurpNino;
            this.dprogarmadoDel = dto.dprogarmadoDel;
            this.dprogramadoAl = dto.dprogramadoAl;
            this.dfechaAplicacion = dto.dfechaAplicacion;
            this.icveTipoEvaluacion = dto.icveTipoEvaluacion;
            this.scveEstatus = dto.scveEstatus;
            this.baplicado = dto.baplicado;
            this.sobservacion = dto.sobservacion;
            this.sobservacioneliminada = dto.sobservacioneliminada;
        }

        public Int16? iConsecutivo
        {
            get { return this.iconsecutivo; }
            set { this.iconsecutivo = value; }
        }
        public String sCveExamen
        {
            get { return this.scveExamen; }
            set { this.scveExamen = value; }
        }
        public String sCURPNino
        {
            get { return this.scurpNino; }
            set { this.scurpNino = value; }
        }
        public DateTime? dProgarmadoDel
        {
            get { return this.dprogarmadoDel; }
            set { this.dprogarmadoDel = value; }
        }
        public DateTime? dProgramadoAl
        {
            get { return this.dprogramadoAl; }
            set { this.dprogramadoAl = value; }
        }
        public DateTime? dFechaAplicacion
        {
            get { return this.dfechaAplicacion; }
            set { this.dfechaAplicacion = value; }
        }
        public Int16? iCveTipoEvaluacion
        {
            get { return this.icveTipoEvaluacion; }
            set { this.icveTipoEvaluacion = value; }
        }
        public String sCveEstatus
        {
            get { return this.scveEstatus; }
            set { this.scveEstatus = value; }
        }
        public Int16? bAplicado
        {
            get { return this.baplicado; }
            set { this.baplicado = value; }
        }
        public String sObservacion
        {
            get { return this.sobservacion; }
            set { this.sobservacion = value; }
        }
        public String sObservacionEliminada
        {
            get { return this.sobservacioneliminada; }
            set { this.sobservacioneliminada = value; }
        }

        public override string ToString()
        {
            // Each value is followed by "|", the last one included, and a null value renders as an
            // empty string, so a cleared field leaves a bare "|". Dates use the current culture's
            // default format. Example: iConsecutivo 3 and sCveExamen "A" start the line, after the
            // parent text, as "3|A|".
            string s = "";
            s += base.ToString();
            s += iConsecutivo+"|";
            s += sCveExamen + "|";
            s += sCURPNino + "|";
            s += dProgarmadoDel + "|";
            s += dProgramadoAl + "|";
            s += dFechaAplicacion + "|";
            s += iCveTipoEvaluacion + "|";
            s += sCveEstatus + "|";
            s += bAplicado + "|";
            s += sObservacion + "|";
            s += sObservacionEliminada + "|";
            return s;
        }

        /// <summary>
        /// Sets all eleven properties to null and overrides the parent hook; afterwards ToString
        /// gives the parent text followed by eleven bare pipes.
        /// </summary>
        public override void StartNullDto()
        {
            this.iConsecutivo =null;
            this.sCveExamen =null;
            this.sCURPNino = null;
            this.dProgarmadoDel = null;
            this.dProgramadoAl = null;
            this.dFechaAplicacion = null;
            this.iCveTipoEvaluacion = null;
            this.sCveEstatus = null;
            this.bAplicado = null;
            this.sObservacion = null;
            this.sObservacionEliminada = null;
        }
    }
}
