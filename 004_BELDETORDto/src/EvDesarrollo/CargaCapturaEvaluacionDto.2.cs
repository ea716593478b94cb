/*
 * Carries one row of a child's development evaluation capture: the evaluation type, exam, area,
 * question and answer keys with their descriptions, the observations, the room key, totals such as
 * points and percentage, the month and year, and scheduled and applied dates. Values enter through
 * a 28-argument constructor, a copy constructor or the property setters. ToString flattens them,
 * after the base text, into one pipe-terminated string. No property validates or derives anything;
 * each getter returns its field exactly as stored.
 */
using System;

namespace BELDETOR.Dto.EvDesarrollo
{
	public class CargaCapturaEvaluacionDto : AbstractDto
	{
        /// <summary>
        /// Strings start as empty strings and numbers as zero, so an instance from the
        /// parameterless constructor prints empty fields and 0 rather than nothing at all.
        /// </summary>
        private int     iconsecutivo            = 0;
        private string  scurpNino               = "";
        private int     icvetipoevaluacion      = 0;
        private string  sdstipoevaluacion     = "";
        private string  scveexamen              = "";
        private string  sconcatenado            = "";
        private string  sdsarea               = "";
        private string  scvepregunta            = "";
        private string  sdspregunta             = "";
        private string  srespuesta              = "";
        private string  sobservaciones          = "";
        private string  scveNumeroSala          = "";
        /// <summary>
        /// scverespuesta has no parameter in the long constructor. It is set only through
        /// sCveRespuesta or the copy constructor, and otherwise stays empty.
        /// </summary>
        private string  scverespuesta           = "";
        /// <summary>
        /// The question total, points and percentage are stored as given. Nothing here computes the
        /// percentage from the points and the total, so callers must keep the three consistent
        /// themselves.
        /// </summary>
        private int     itotalpreguntas         = 0;
        private decimal fpuntosobtenidos        = 0.0M;
        private decimal fporcentaje             = 0.0M;
        /// <summary>
        /// iconsecutivo and imaxconsecutivo are independent values, and the class does not relate
        /// one to the other.
        /// </summary>
        private int     imaxconsecutivo         = 0;
        private string  snombre                 = "";
        /// <summary>
        /// The application date exists twice: as text here and as a DateTime in dfechaaplicacion.
        /// The two are stored separately and never kept in step, so setting one leaves the other
        /// unchanged.
        /// </summary>
        private string  sfechaaplicacion        = "";
        /// <summary>
        /// Month and year are plain ints with no range check, and a value outside 1 to 12 is kept
        /// as is.
        /// </summary>
        private int     imes                    = 0;
        private int     ianio                   = 0;
        private string  scverespuestaCve        = "";
        private string  sfechamesatrasado       = "";
        /// <summary>
        /// new DateTime() is DateTime.MinValue, so an unset schedule or application date prints
        /// that value in full rather than as an empty field.
        /// </summary>
        private DateTime dprogramadoDel         = new DateTime();
        private DateTime dprogramadoAl          = new DateTime();
        private string  scvearea                = "";
        private string  sexamensala             = "";
        private DateTime dfechaaplicacion       = new DateTime();
        private string  smesIngreso             = "";

        public CargaCapturaEvaluacionDto()
        { }

        /// <summary>
        /// Arguments are assigned in order to the matching fields. Parameters from scveNumeroSala
        /// onward share the field names, so their assignments need this. to reach the field instead
        /// of reassigning the parameter. Null strings are stored as null, replacing the
        /// empty-string defaults.
        /// </summary>
        public CargaCapturaEvaluacionDto(int consecutivo, 
                                         string curpNino, 
                                         int cvetipoevaluacion, 
                                         string dstipoevaluacion, 
                                         string cveexamen, 
                                         string concatenado, 
                                         string dsarea, 
                                         string cvepregunta, 
                                         string dspregunta, 
                                         string respuesta, 
                                         string observaciones, 
                                         string scveNumeroSala,
                                         int itotalpreguntas,
                                         decimal fpuntosobtenidos,
                                         decimal fporcentaje,
                                         int imaxconsecutivo,
                                         string snombre,
                                         string sfechaaplicacion,
                                         int imes,
                                         int ianio,
                                         string scverespuestaCve,
                                         string sfechamesatrasado,
                                         DateTime programadoDel,
                                         DateTime programadoAl,
                                         string scvearea,
                                         string sexamensala,
                                         DateTime dfechaaplicacion,
                                         string smesIngreso)
        {
            this.iconsecutivo       = consecutivo;
	        this.scurpNino          = curpNino;
	        this.icvetipoevaluacion = cvetipoevaluacion;
	        this.sdstipoevaluacion  = dstipoevaluacion;
	        this.scveexamen         = cveexamen;
	        this.sconcatenado       = concatenado;
	        this.sdsarea            = dsarea;
	        this.scvepregunta       = cvepregunta;
	        this.sdspregunta        = dspregunta;
	        this.srespuesta         = respuesta;
	        this.sobservaciones     = observaciones;
            this.scveNumeroSala     = scveNumeroSala;
            this.itotalpreguntas    = itotalpreguntas;
            this.fpuntosobtenidos   = fpuntosobtenidos;
            this.fporcentaje        = fporcentaje; 
            this.imaxconsecutivo    = imaxconsecutivo;
            this.snombre            = snombre;
            this.sfechaaplicacion   = sfechaaplicacion;
            this.imes               = imes;
            this.ianio              = ianio;
            this.scverespuestaCve   = scverespuestaCve;
            this.sfechamesatrasado  = sfechamesatrasado;
            this.dprogramadoDel     = programadoDel;
            this.dprogramadoAl      = programadoAl;
            this.scvearea           = scvearea;
            this.sexamensala        = sexamensala;
            this.dfechaaplicacion   = dfechaaplicacion;
            this.smesIngreso        = smesIngreso;
        }

        /// <summary>
        /// Copies all 29 fields, including scverespuesta, which the long constructor cannot set. A
        /// field added to the class must be added here too, or copies will carry its default
        /// instead of the source value. Strings and DateTime values need no deep copy, because
        /// strings cannot be changed in place and DateTime is a value type.
        /// </summary>
        public CargaCapturaEvaluacionDto(CargaCapturaEvaluacionDto dto)
		    {
            this.iconsecutivo       = dto.iconsecutivo;
	        this.scurpNino          = dto.scurpNino;
	        this.icvetipoevaluacion = dto.icvetipoevaluacion;
	        this.sdstipoevaluacion  = dto.sdstipoevaluacion;
	        this.scveexamen         = dto.scveexamen;
	        this.sconcatenado       = dto.sconcatenado;
	        this.sdsarea            = dto.sdsarea;
	        this.scvepregunta       = dto.scvepregunta;
	        this.sdspregunta        = dto.sdspregunta;
	        this.srespuesta         = dto.srespuesta;
	        this.sobservaciones     = dto.sobservaciones;
            this.scveNumeroSala     = dto.scveNumeroSala;
            this.scverespuesta      = dto.scverespuesta;
            this.itotalpreguntas    = dto.itotalpreguntas;
            this.fpuntosobtenidos   = dto.fpuntosobtenidos;
            this.fporcentaje        = dto.fporcentaje;
            this.imaxconsecutivo    = dto.imaxconsecutivo;
            this.snombre            = dto.snombre;
            this.sfechaaplicacion   = dto.sfechaaplicacion;
            this.imes               = dto.imes;
            this.ianio              = dto.ianio;
            this.scverespuestaCve   = dto.scverespuestaCve;
            this.sfechamesatrasado  = dto.sfechamesatrasado;
            this.dprogramadoDel     = dto.dprogramadoDel;
            this.dprogramadoAl      = dto.dprogramadoAl;
            this.scvearea           = dto.scvearea;
            this.sexamensala        = dto.sexamensala;
            this.dfechaaplicacion   = dto.dfechaaplicacion;
            this.smesIngreso        = dto.smesIngreso;
		    }

        /// <summary>
        /// Each property below is a plain pass-through to its field with no checks, so a string
        /// property can hold null even though its field starts empty.
        /// </summary>
        public int iConsecutivo
	    {
		    get { return iconsecutivo; }
		    set { this.iconsecutivo = value; }
	    }
        public String sCURPNino
        {
            get { return scurpNino; }
            set { this.scurpNino = value; }
        }
        public int iCveTipoEvaluacion
        {
            get { return icvetipoevaluacion; }
            set { this.icvetipoevaluacion = value; }
        }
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
        public String sDsArea
        {
            get { return sdsarea; }
            set { this.sdsarea = value; }
        }
        public String sCvePregunta
        {
            get { return scvepregunta; }
            set { this.scvepregunta = value; }
        }
        public String sDsPregunta
        {
            get { return sdspregunta; }
            set { this.sdspregunta = value; }
        }
        public String sRespuesta
        {
            get { return srespuesta; }
            set { this.srespuesta = value; }
        }
        public String sObservaciones
        {
            get { return sobservaciones; }
            set { this.sobservaciones = value; }
        }
        public String sCveNumeroSala
        {
            get { return scveNumeroSala; }
            set { this.scveNumeroSala = value; }
        }
        public int iTotalPreguntas
        {
            get { return itotalpreguntas; }
            set { this.itotalpreguntas = value; }
        }
        public decimal fPuntosObtenidos
        {
            get { return fpuntosobtenidos; }
            set { this.fpuntosobtenidos = value; }
        }
        public decimal fPorcentaje
        {
            get { return fporcentaje; }
            set { this.fporcentaje = value; }
        }
        public int iMaxConsecutivo
        {
            get { return imaxconsecutivo; }
            set { this.imaxconsecutivo = value; }
        }
        public String sNombre
        {
            get { return snombre; }
            set { this.snombre = value; }
        }
        public String sFechaAplicacion
        {
            get { return sfechaaplicacion; }
            set { this.sfechaaplicacion = value; }
        }
        public int iMes
        {
            get { return imes; }
            set { this.imes = value; }
        }
        public int iAnio
        {
            get { return ianio; }
            set { this.ianio = value; }
        }
        /// <summary>
        /// sCveRespuesta and sCveRespuestaCve are separate fields, and the long constructor fills
        /// only sCveRespuestaCve.
        /// </summary>
        public String sCveRespuesta
        {
            get { return scverespuesta; }
            set { this.scverespuesta = value; }
        }
        public String sCveRespuestaCve
        {
            get { return scverespuestaCve; }
            set { this.scverespuestaCve = value; }
        }
        public String sFechaMesAtrasado
        {
            get { return sfechamesatrasado; }
            set { this.sfechamesatrasado = value; }
        }
        /// <summary>
        /// No order between dProgramadoDel and dProgramadoAl is checked here.
        /// </summary>
        public DateTime dProgramadoDel
        {
            get { return dprogramadoDel; }
            set { this.dprogramadoDel = value; }
        }
        public DateTime dProgramadoAl
        {
            get { return dprogramadoAl; }
            set { this.dprogramadoAl = value; }
        }
        public String sCveArea
        {
            get { return scvearea; }
            set { this.scvearea = value; }
        }
        public String sExamenSala
        {
            get { return sexamensala; }
            set { this.sexamensala = value; }
        }
        public DateTime dFechaAplicacion
        {
            get { return dfechaaplicacion; }
            set { this.dfechaaplicacion = value; }
        }
        public String sMesIngreso
        {
            get { return smesIngreso; }
            set { this.smesIngreso = value; }
        }
        /// <summary>
        /// Starts with the base text and then appends 29 values in a fixed order, each followed by
        /// '|'. That order is not the declaration order, since sCveRespuesta comes right after
        /// sRespuesta. Numbers and dates use the current culture's default formatting, so a decimal
        /// such as 85.5 may print as 85,5, and dates include the time of day.
        /// </summary>
        public override string ToString()
		    {
			    String sSalida = "";
          sSalida = sSalida +  base.ToString();
            sSalida = sSalida + this.iConsecutivo.ToString() + "|";
            // A null string adds nothing before its '|', because string concatenation treats null
            // as empty, so null and "" print the same.
            sSalida = sSalida + this.sCURPNino + "|";
            sSalida = sSalida + this.iCveTipoEvaluacion.ToString() + "|";
            sSalida = sSalida + this.sDsTipoEvaluacion + "|";
            sSalida = sSalida + this.sCveExamen + "|";
            sSalida = sSalida + this.sConcatenado + "|";
            sSalida = sSalida + this.sDsArea + "|";
            sSalida = sSalida + this.sCvePregunta + "|";
            sSalida = sSalida + this.sDsPregunta + "|";
            sSalida = sSalida + this.sRespuesta + "|";
            sSalida = sSalida + this.sCveRespuesta + "|";
            sSalida = sSalida + this.sObservaciones + "|";
            sSalida = sSalida + this.sCveNumeroSala + "|";
            sSalida = sSalida + this.iTotalPreguntas.ToString() + "|";
            sSalida = sSalida + this.fPuntosObtenidos.ToString() + "|";
            sSalida = sSalida + this.fPorcentaje.ToString() + "|";
            sSalida = sSalida + this.iMaxConsecutivo.ToString() + "|";
            sSalida = sSalida + this.sNombre + "|";
            sSalida = sSalida + this.sFechaAplicacion + "|";
            sSalida = sSalida + this.iMes.ToString() + "|";
            sSalida = sSalida + this.iAnio.ToString() + "|";
            sSalida = sSalida + this.sCveRespuestaCve + "|";
            sSalida = sSalida + this.sFechaMesAtrasado + "|";
            // An unset date prints DateTime.MinValue. Under the invariant culture that is
            // 01/01/0001 00:00:00.
            sSalida = sSalida + this.dProgramadoDel.ToString() + "|";
            sSalida = sSalida + this.dProgramadoAl.ToString() + "|";
            sSalida = sSalida + this.sCveArea + "|";
            sSalida = sSalida + this.sExamenSala + "|";
            sSalida = sSalida + this.dFechaAplicacion.ToString() + "|";
            sSalida = sSalida + this.sMesIngreso + "|";
            return sSalida;
        }
    }
}
