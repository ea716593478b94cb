/*
 * Holds one row of an evaluation capture report: evaluation type, exam, area, question and answer
 * claves with their descriptions, observations, an application date and age kept as text, an
 * evaluation type number, a consecutive number and an optional birth date. Data comes in through
 * the seventeen-argument constructor, the copy constructor or the setters. ToString writes every
 * value pipe-delimited after AbstractDto's text and prints the birth date as a short date only.
 */
using System;

namespace BELDETOR.Dto.EvDesarrollo
{
    /// <summary>
    /// Clase DTO de ReporteCapturaEvaluacion
    /// </summary>
    public class ReporteCapturaEvaluacionDto : AbstractDto
    {
        #region atributos
        private string sdstipoevaluacion = "";
        private string scveexamen = "";
        private string sconcatenado = "";
        private string scvearea = "";
        private string sdsarea = "";
        private string sdspregunta = "";
        private string scverespuesta = "";
        private string sdsrespuesta = "";
        private string sobservacion = "";
        /// <summary>
        /// sfechaaplicacion and sedad are strings, so they are printed exactly as stored; no date
        /// or number parsing happens in this class.
        /// </summary>
        private string sfechaaplicacion = "";
        private string sedad = "";
        private string scvePregunta = "";
        private int icveTipoEvaluacion = 0;
        private string sobservacionEstatus = "";
        private int iconsecutivo = 0;
        private string sdsexamen = "";
        /// <summary>
        /// Although the type is nullable, the field starts as DateTime.Now. It becomes empty only
        /// when null is passed explicitly through the constructor argument or the setter.
        /// </summary>
        private DateTime? dfechaNacimiento = DateTime.Now;
        #endregion

        #region constructores

        /// <summary>
        /// Constructor por omisión
        /// </summary>
        public ReporteCapturaEvaluacionDto() { }

        /// <summary>
        /// Constructor predeterminado
        /// </summary>
        public ReporteCapturaEvaluacionDto(string sdstipoevaluacion, string scveexamen, string sconcatenado, string scvearea
            , string sdsarea, string sdspregunta, string scverespuesta
            , string sdsrespuesta, string sobservacion, string sfechaaplicacion, string sedad, string scvePregunta
            , int icveTipoEvaluacion, string sobservacionEstatus, int consecutivo, string sdsexamen
            , DateTime? dfechaNacimiento)
        {
            // Arguments are stored unchanged in declaration order, and the parameter named
            // consecutivo fills iconsecutivo. Passing null for dfechaNacimiento replaces the
            // DateTime.Now default with no value.
            this.sdstipoevaluacion = sdstipoevaluacion;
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
        /// Constructor por copia
        /// </summary>
        public ReporteCapturaEvaluacionDto(ReporteCapturaEvaluacionDto dto)
        {
            // Copies only the fields declared in this class, because the base part comes from
            // AbstractDto's parameterless constructor; a null dto throws NullReferenceException.
            // The nullable date is a value type, so the copy holds its own value, including the
            // no-value state.
            sdstipoevaluacion = dto.sdstipoevaluacion;
            scveexamen = dto.scveexamen;
            sconcatenado = dto.sconcatenado;
            scvearea = dto.scvearea;
            sdsarea = dto.sdsarea;
            sdspregunta = dto.sdspregunta;
            scverespuesta = dto.scverespuesta;
            sdsrespuesta = dto.sdsrespuesta;
            sobservacion = dto.sobservacion;
            sfechaaplicacion = dto.sfechaaplicacion;
            sedad = dto.sedad;
            scvePregunta = dto.scvePregunta;
            icveTipoEvaluacion = dto.icveTipoEvaluacion;
            sobservacionEstatus = dto.sobservacionEstatus;
            iconsecutivo = dto.iconsecutivo;
            sdsexamen = dto.sdsexamen;
            dfechaNacimiento = dto.dfechaNacimiento;
        }

        #endregion

        #region métodos
        /// <summary>
        /// Get y Set de los atributos del objeto.
        /// </summary>
        public string sDsTipoEvaluacion
        {
            get { return sdstipoevaluacion; }
            set { sdstipoevaluacion = value; }
        }
        public string sCveExamen
        {
            get { return scveexamen; }
            set { scveexamen = value; }
        }
        public string sConcatenado
        {
            get { return sconcatenado; }
            set { sconcatenado = value; }
        }
        public string sCveArea
        {
            get { return scvearea; }
            set { scvearea = value; }
        }
        public string sDsArea
        {
            get { return sdsarea; }
            set { sdsarea = value; }
        }
        public string sDsPregunta
        {
            get { return sdspregunta; }
            set { sdspregunta = value; }
        }
        public string sCveRespuesta
        {
            get { return scverespuesta; }
            set { scverespuesta = value; }
        }
        public string sDsRespuesta
        {
            get { return sdsrespuesta; }
            set { sdsrespuesta = value; }
        }
        public string sObservacion
        {
            get { return sobservacion; }
            set { sobservacion = value; }
        }
        public string sFechaAplicacion
        {
            get { return sfechaaplicacion; }
            set { sfechaaplicacion = value; }
        }
        public string sEdad
        {
            get { return sedad; }
            set { sedad = value; }
        }
        public string sCvePregunta
        {
            get { return scvePregunta; }
            set { scvePregunta = value; }
        }
        public int iCveTipoEvaluacion
        {
            get { return icveTipoEvaluacion; }
            set { icveTipoEvaluacion = value; }
        }
        public string sObservacionEstatus
        {
            get { return sobservacionEstatus; }
            set { sobservacionEstatus = value; }
        }
        public int iConsecutivo
        {
            get { return iconsecutivo; }
            set { iconsecutivo = value; }
        }
        public string sDsExamen
        {
            get { return sdsexamen; }
            set { sdsexamen = value; }
        }
        /// <summary>
        /// Check HasValue before reading Value, as ToString does, because Value on an empty
        /// nullable throws InvalidOperationException.
        /// </summary>
        public DateTime? dFechaNacimiento
        {
            get{ return dfechaNacimiento; }
            set{ dfechaNacimiento = value; }
        }

        /// <summary>
        /// Método ToString del objeto DTO.
        /// </summary>
        /// <returns>Cadena con todos los valores del objeto.</returns>
        public override string ToString()
        {
            // Appends the seventeen values in declaration order, each followed by '|'; null
            // strings become empty fields and the two integers print as plain numbers.
            var s = "";
            s += base.ToString();
            s = s + sDsTipoEvaluacion + "|";
            s = s + sCveExamen + "|";
            s = s + sConcatenado + "|";
            s = s + sCveArea + "|";
            s = s + sDsArea + "|";
            s = s + sDsPregunta + "|";
            s = s + sCveRespuesta + "|";
            s = s + sDsRespuesta + "|";
            s = s + sObservacion + "|";
            s = s + sFechaAplicacion + "|";
            s = s + sEdad + "|";
            s = s + sCvePregunta + "|";
            s = s + iCveTipoEvaluacion + "|";
            s = s + sObservacionEstatus + "|";
            s = s + iConsecutivo + "|";
            s = s + sDsExamen + "|";
            // ToShortDateString drops the time and follows the current culture's short date
            // pattern. With no value the field is empty, so if sDsExamen is "E" and the date is
            // null the text ends in E||.
            s = s + (dfechaNacimiento.HasValue ? dfechaNacimiento.Value.ToShortDateString() : "") + "|";
            return s;
        }
        #endregion
    }
}
