/*
 * Holds sixteen values: twelve strings, three DateTimes and a nullable bool. It has a positional
 * constructor, a copy constructor, pipe-separated text and a StartNullDto reset. Strings start as
 * "" and dates as the local time at construction. bBecario becomes null only through its property
 * or StartNullDto, because the constructor takes a plain bool.
 */
using System;

namespace BELDETOR.Dto.Inscripcion
{
    /// <summary>
    /// Pending enrolment request: folio, child and insured person's data, home and work contact
    /// details, three dates, delegation and unit keys, and the becario flag. It sits in
    /// BELDETOR.Dto.Inscripcion.
    /// </summary>
    public class SolicitudPendienteDto : AbstractDto
    {
        private String sfolio = "";
        private String scurpNino = "";
        private String snombreNino = "";
        private String snss = "";
        private String snombreAsegurado = "";
        private String shorarioTrabajo = "";
        private String sdomParticular = "";
        private String sdomLaboral = "";
        private String stelParticular = "";
        private String stelLaboral = "";
        /// <summary>
        /// These three defaults are DateTime.Now, taken per instance. A blank request therefore
        /// carries its local creation time rather than an empty date.
        /// </summary>
        private DateTime dfechaNacimiento = DateTime.Now;
        private DateTime dfechaSolInscripcion = DateTime.Now;
        private DateTime dfechaProbIngreso = DateTime.Now;
        private String scveDelegacion = "";
        private String snumeroUnidad = "";
        /// <summary>
        /// Nullable and starts false; StartNullDto sets it to null.
        /// </summary>
        private bool? bbecario = false;

        public SolicitudPendienteDto() { }

        /// <summary>
        /// Takes all sixteen values in field order. The first ten are adjacent strings, so swapping
        /// two positional arguments compiles and stores text in the wrong property. The bool
        /// argument converts implicitly to the nullable field.
        /// </summary>
        public SolicitudPendienteDto(String sfolio, String scurpNino, String snombreNino, String snss, String snombreAsegurado,
            String shorarioTrabajo, String sdomParticular, String sdomLaboral, String stelParticular, String stelLaboral,
            DateTime dfechaNacimiento, DateTime dfechaSolInscripcion, DateTime dfechaProbIngreso, String scveDelegacion, String snumeroUnidad,
            bool bbecario)
        {
            this.sfolio = sfolio;
            this.scurpNino = scurpNino;
            this.snombreNino = snombreNino;
            this.snss = snss;
            this.snombreAsegurado = snombreAsegurado;
            this.shorarioTrabajo = shorarioTrabajo;
            this.sdomParticular = sdomParticular;
            this.sdomLaboral = sdomLaboral;
            this.stelParticular = stelParticular;
            this.stelLaboral = stelLaboral;

            this.dfechaNacimiento = dfechaNacimiento;
            this.dfechaSolInscripcion = dfechaSolInscripcion;
            this.dfechaProbIngreso = dfechaProbIngreso;
            this.scveDelegacion = scveDelegacion;
            this.snumeroUnidad = snumeroUnidad;

            this.bbecario = bbecario;
        }

        /// <summary>
        /// Copies all sixteen fields, and a null dto throws NullReferenceException at the first
        /// read. Strings are shared by reference, which is harmless because they are immutable.
        /// </summary>
        public SolicitudPendienteDto(SolicitudPendienteDto dto)
        {
            this.sfolio = dto.sfolio;
            this.scurpNino = dto.scurpNino;
            this.snombreNino = dto.snombreNino;
            this.snss = dto.snss;
            this.snombreAsegurado = dto.snombreAsegurado;
            this.shorarioTrabajo = dto.shorarioTrabajo;
            this.sdomParticular = dto.sdomParticular;
            this.sdomLaboral = dto.sdomLaboral;
            this.stelParticular = dto.stelParticular;
            this.stelLaboral = dto.stelLaboral;

            this.dfechaNacimiento = dto.dfechaNacimiento;
            this.dfechaSolInscripcion = dto.dfechaSolInscripcion;
            this.dfechaProbIngreso = dto.dfechaProbIngreso;
            this.scveDelegacion = dto.scveDelegacion;
            this.snumeroUnidad = dto.snumeroUnidad;

            this.bbecario = dto.bbecario;
        }

        public String sFolio
        {
            get { return sfolio; }
            set { sfolio = value; }
        }

        public String sCURPNino
        {
            get { return scurpNino; }
            set { scurpNino = value; }
        }

        public String sNombreNino
        {
            get { return snombreNino; }
            set { snombreNino = value; }
        }

        public String sNSS
        {
            get { return snss; }
            set { snss = value; }
        }

        public String sNombreAsegurado
        {
            get { return snombreAsegurado; }
            set { snombreAsegurado = value; }
        }

        public String sHorarioTrabajo
        {
            get { return shorarioTrabajo; }
            set { shorarioTrabajo = value; }
        }

        public String sDomParticular
        {
            get { return sdomParticular; }
            set { sdomParticular = value; }
        }

        public String sDomLaboral
        {
            get { return sdomLaboral; }
            set { sdomLaboral = value; }
        }

        public String sTelParticular
        {
            get { return stelParticular; }
            set { stelParticular = value; }
        }

        public String sTelLaboral
        {
            get { return stelLaboral; }
            set { stelLaboral = value; }
        }

        public DateTime dFechaNacimiento
        {
            get { return dfechaNacimiento; }
            set { dfechaNacimiento = value; }
        }

        public DateTime dFechaSolInscripcion
        {
            get { return dfechaSolInscripcion; }
            set { dfechaSolInscripcion = value; }
        }

        public DateTime dFechaProbIngreso
        {
            get { return dfechaProbIngreso; }
            set { dfechaProbIngreso = value; }
        }

        public String sCveDelegacion
        {
            get { return scveDelegacion; }
            set { scveDelegacion = value; }
        }

        public String sNumeroUnidad
        {
            get { return snumeroUnidad; }
            set { snumeroUnidad = value; }
        }

        /// <summary>
        /// Reading this yields bool?, so callers must handle null after StartNullDto, for example
        /// with GetValueOrDefault, which returns false.
        /// </summary>
        public bool? bBecario
        {
            get { return bbecario; }
            set { bbecario = value; }
        }

        /// <summary>
        /// Null strings and a null bBecario print as nothing before their pipe, and each DateTime
        /// uses current-culture text. After StartNullDto on a blank object, the result is the base
        /// text, then ten pipes, then the three dates each followed by a pipe, then three more
        /// pipes.
        /// </summary>
        public override string ToString()
        {
            String cadena = "";

            cadena += base.ToString();
            cadena += this.sFolio + "|";
            cadena += this.sCURPNino + "|";
            cadena += this.sNombreNino + "|";
            cadena += this.sNSS + "|";
            cadena += this.sNombreAsegurado + "|";
            cadena += this.sHorarioTrabajo + "|";
            cadena += this.sDomParticular + "|";
            cadena += this.sDomLaboral + "|";
            cadena += this.sTelParticular + "|";
            cadena += this.sTelLaboral + "|";
            cadena += this.dFechaNacimiento + "|";
            cadena += this.dFechaSolInscripcion + "|";
            cadena += this.dFechaProbIngreso + "|";
            cadena += this.sCveDelegacion + "|";
            cadena += this.sNumeroUnidad + "|";
            cadena += this.bBecario + "|";
            return cadena;
        }

        /// <summary>
        /// Sets the twelve strings and bBecario to null. The three DateTime fields can't hold null
        /// and keep their values, so a reset object still reports dates.
        /// </summary>
        public override void StartNullDto()
        {
            this.sFolio = null;
            this.sCURPNino = null;
            this.sNombreNino = null;
            this.sNSS = null;
            this.sNombreAsegurado = null;
            this.sHorarioTrabajo = null;
            this.sDomParticular = null;
            this.sDomLaboral = null;
            this.sTelParticular = null;
            this.sTelLaboral = null;
            this.sCveDelegacion = null;
            this.sNumeroUnidad = null;
            this.bBecario = null;
        }
    }
}
