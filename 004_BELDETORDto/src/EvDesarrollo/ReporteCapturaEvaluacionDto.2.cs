/*
 * Carries one line of a child's evaluation report: the evaluation type and exam, area, question
 * and answer keys with their descriptions, the observation and its status, the applied date and
 * age as text, a sequence number and a nullable birth date. Values come from a 17-argument
 * constructor, a copy constructor or the setters. ToString joins the base text and the 17 values,
 * each ending in '|'. Only the birth date is typed as a date; every other date-like value is
 * already text when it arrives.
 */
using System;

namespace BELDETOR.Dto.EvDesarrollo
{
	public class ReporteCapturaEvaluacionDto : AbstractDto
	{
            private string     sdstipoevaluacion     = "";
            private string     scveexamen            = "";
            private string     sconcatenado          = "";
            private string     scvearea              = "";
            private string     sdsarea               = "";
            private string     sdspregunta           = "";
            /// <summary>
            /// The answer key and its description are stored separately, and nothing ties one to
            /// the other.
            /// </summary>
            private string     scverespuesta         = "";
            private string     sdsrespuesta          = "";
            /// <summary>
            /// sobservacion and sobservacionEstatus are independent strings, printed in separate
            /// fields.
            /// </summary>
            private string     sobservacion          = "";
            /// <summary>
            /// The application date and age are strings, so they arrive preformatted and ToString
            /// prints them exactly as stored.
            /// </summary>
            private string     sfechaaplicacion      = "";
            private string     sedad                 = "";
            private string     scvePregunta          = "";
            private int        icveTipoEvaluacion    = 0;
            private string     sobservacionEstatus   = "";
            private int        iconsecutivo          = 0;
            private string     sdsexamen             = "";
            /// <summary>
            /// The birth date defaults to the instance's creation time, not to null. It becomes
            /// null only when null is passed to the constructor or assigned to dFechaNacimiento.
            /// </summary>
            private DateTime?  dfechaNacimiento      = DateTime.Now;

            public ReporteCapturaEvaluacionDto()
            {}

            /// <summary>
            /// Parameters share the field names, so each assignment needs this. to reach the field.
            /// The parameter order matches the field order, with consecutivo feeding iconsecutivo,
            /// and null strings are stored as null.
            /// </summary>
            public ReporteCapturaEvaluacionDto(string     sdstipoevaluacion,
                                               string     scveexamen,
                                               string     sconcatenado,
                                               string     scvearea,
                                               string     sdsarea,
                                               string     sdspregunta,
                                               string     scverespuesta,
                                               string     sdsrespuesta,
                                               string     sobservacion,
                                               string     sfechaaplicacion,
                                               string     sedad,
                                               string     scvePregunta,
                                               int        icveTipoEvaluacion,
                                               string     sobservacionEstatus,
                                               int        consecutivo,
                                               string     sdsexamen,
                                               DateTime?  dfechaNacimiento)
                                               
            {
                this.sdstipoevaluacion =  sdstipoevaluacion;
                this.scveexamen = scveexamen;
                this.sconcatenado = sconcatenado;
                this.scvearea = scvearea;
                this.sdsarea = sdsarea;
                this.sdspregunta = sdspregunta;
                this.scverespuesta = scverespuesta;
                this.sdsrespuesta = sdsrespuesta;
                this.sobservacion = sobservacion;
                this.sfechaaplicacion = sfechaaplicacion;
                this.sedad = sedad;
                this.scvePregunta = scvePregunta;
                this.icveTipoEvaluacion = icveTipoEvaluacion;
                this.sobservacionEstatus = sobservacionEstatus;
                this.iconsecutivo = consecutivo;
                this.sdsexamen = sdsexamen;
                this.dfechaNacimiento = dfechaNacimiento;
            }

            /// <summary>
            /// Copies all 17 fields. The nullable birth date is a value type, so the copy holds its
            /// own date rather than a link to the source.
            /// </summary>
            public ReporteCapturaEvaluacionDto(ReporteCapturaEvaluacionDto dto)
		{
                this.sdstipoevaluacion =  dto.sdstipoevaluacion;
                this.scveexamen         = dto.scveexamen;
                this.sconcatenado       = dto.sconcatenado;
                this.scvearea           = dto.scvearea;
                this.sdsarea            = dto.sdsarea;
                this.sdspregunta        = dto.sdspregunta;
                this.scverespuesta      = dto.scverespuesta;
                this.sdsrespuesta       = dto.sdsrespuesta;
                this.sobservacion       = dto.sobservacion;
                this.sfechaaplicacion   = dto.sfechaaplicacion;
                this.sedad              = dto.sedad;
                this.scvePregunta       = dto.scvePregunta;
                this.icveTipoEvaluacion = dto.icveTipoEvaluacion;
                this.sobservacionEstatus = dto.sobservacionEstatus;
                this.iconsecutivo = dto.iconsecutivo;
                this.sdsexamen = dto.sdsexamen;
                this.dfechaNacimiento = dto.dfechaNacimiento;
            }
        /// <summary>
        /// Each property returns and stores its field with no check or conversion.
        /// </summary>
        public String sDsTipoEvaluacion
        {
            get { return sdstipoevaluacion; }
            set { this.sdstipoevaluacion = value; }
        }
        public String sCveExamen
        {
            get { return scveexamen; }
            set { this.scveexamen = value; }
        }
        public String sConcatenado
        {
            get { return sconcatenado; }
            set { this.sconcatenado = value; }
        }
        public String sCveArea
        {
            get { return scvearea; }
            set { this.scvearea = value; }
        }
        public String sDsArea
        {
            get { return sdsarea; }
            set { this.sdsarea = value; }
        }
        public String sDsPregunta
        {
            get { return sdspregunta; }
            set { this.sdspregunta = value; }
        }
        public String sCveRespuesta
        {
            get { return scverespuesta; }
            set { this.scverespuesta = value; }
        }
        public String sDsRespuesta
        {
            get { return sdsrespuesta; }
            set { this.sdsrespuesta = value; }
        }
        public String sObservacion
        {
            get { return sobservacion; }
            set { this.sobservacion = value; }
        }
        public String sFechaAplicacion
        {
            get { return sfechaaplicacion; }
            set { this.sfechaaplicacion = value; }
        }
        public String sEdad
        {
            get { return sedad; }
            set { this.sedad = value; }
        }
        public String sCvePregunta
        {
            get { return scvePregunta; }
            set { this.scvePregunta = value; }
        }
        public int iCveTipoEvaluacion
        {
            get { return icveTipoEvaluacion; }
            set { this.icveTipoEvaluacion = value; }
        }
        public String sObservacionEstatus
        {
            get { return sobservacionEstatus; }
            set { this.sobservacionEstatus = value; }
        }
        public int iConsecutivo
        {
            get { return iconsecutivo; }
            set { this.iconsecutivo = value; }
        }
        public String sDsExamen
        {
            get { return sdsexamen; }
            set { this.sdsexamen = value; }
        }
            /// <summary>
            /// This may be null, so callers must check HasValue before reading Value, or an
            /// InvalidOperationException follows.
            /// </summary>
            public DateTime? dFechaNacimiento
            {
            get { return dfechaNacimiento; }
            set { this.dfechaNacimiento = value; }
            }
		
            /// <summary>
            /// Appends the 17 values in declaration order after the base text. A null string
            /// property prints as an empty field, because concatenation treats null as empty.
            /// </summary>
            public override string ToString()
		{
			String sSalida = "";
                sSalida = sSalida + base.ToString();
                sSalida = sSalida + this.sDsTipoEvaluacion + "|";
                sSalida = sSalida + this.sCveExamen + "|";
                sSalida = sSalida + this.sConcatenado + "|";
                sSalida = sSalida + this.sCveArea + "|";
                sSalida = sSalida + this.sDsArea + "|";
                sSalida = sSalida + this.sDsPregunta + "|";
                sSalida = sSalida + this.sCveRespuesta + "|";
                sSalida = sSalida + this.sDsRespuesta + "|";
                sSalida = sSalida + this.sObservacion + "|";
                sSalida = sSalida + this.sFechaAplicacion + "|";
                sSalida = sSalida + this.sEdad + "|";
                sSalida = sSalida + this.sCvePregunta + "|";
                sSalida = sSalida + this.iCveTipoEvaluacion.ToString() + "|";
                sSalida = sSalida + this.sObservacionEstatus + "|";
                sSalida = sSalida + this.iConsecutivo.ToString() + "|";
                sSalida = sSalida + this.sDsExamen + "|";
                // When there is no birth date the null-conditional operator gives null, which
                // concatenates as nothing, so the field is just '|'. Otherwise ToShortDateString
                // writes only the date part, in the current culture's short date pattern.
                sSalida = sSalida + this.dfechaNacimiento?.ToShortDateString() + "|";

            return sSalida;
        }

	}
    
}
