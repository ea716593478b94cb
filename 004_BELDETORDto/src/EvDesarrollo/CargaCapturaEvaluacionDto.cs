/*
 * Carries one line of a development evaluation capture: the child, exam, area, question and
 * answer, plus scoring totals, application and scheduling dates, and period values. The
 * 28-argument constructor fills every field except scverespuesta, which keeps its empty default
 * until sCveRespuesta is set. The copy constructor duplicates all 29 fields. ToString appends the
 * values after the base text as pipe-terminated segments. Nothing is computed or validated: the
 * percentage, points and dates are stored exactly as given.
 */
using System;
using BELDETOR.Dto;

namespace BELDETOR.Dto.EvDesarrollo
{
    public class CargaCapturaEvaluacionDto : AbstractDto
    {
        #region Atributos
        /// <summary>
        /// iconsecutivo and imaxconsecutivo are independent, and nothing keeps the first at or
        /// below the second.
        /// </summary>
        private int iconsecutivo = 0;
        private String scurpNino = "";
        private int icvetipoevaluacion = 0;
        private String sdstipoevaluacion = "";
        private String scveexamen = "";
        private String sconcatenado = "";
        private String sdsarea = "";
        private String scvepregunta = "";
        private String sdspregunta = "";
        /// <summary>
        /// This field shares its name with the local variable in ToString, which hides it inside
        /// that method.
        /// </summary>
        private String srespuesta = "";
        private String sobservaciones = "";
        private String scveNumeroSala = "";
        /// <summary>
        /// No constructor parameter feeds this field. It is reached only through sCveRespuesta or
        /// the copy constructor.
        /// </summary>
        private String scverespuesta = "";
        private int itotalpreguntas = 0;
        /// <summary>
        /// Points and percentage are decimals set by callers. fporcentaje is not derived here from
        /// fpuntosobtenidos and itotalpreguntas.
        /// </summary>
        private decimal fpuntosobtenidos = (decimal)0.0;
        private decimal fporcentaje = (decimal)0.0;
        private int imaxconsecutivo = 0;
        private String snombre = "";
        /// <summary>
        /// The application date exists twice, as this string and as dfechaaplicacion, and no code
        /// in the class keeps the two in step.
        /// </summary>
        private String sfechaaplicacion = "";
        /// <summary>
        /// Month and year are plain ints here, not shorts.
        /// </summary>
        private int imes = 0;
        private int ianio = 0;
        private String scverespuestaCve = "";
        private String sfechamesatrasado = "";
        /// <summary>
        /// new DateTime() equals DateTime.MinValue, so an unset schedule or application date prints
        /// as that minimum value in ToString.
        /// </summary>
        private DateTime dprogramadoDel = new DateTime();
        private DateTime dprogramadoAl = new DateTime();
        private String scvearea = "";
        private String sexamensala = "";
        private DateTime dfechaaplicacion = new DateTime();
        private String smesIngreso = "";

        #endregion

        #region Constructor

        public CargaCapturaEvaluacionDto() { }

        /// <summary>
        /// Parameters map to fields in declaration order, skipping scverespuesta. Several
        /// parameters share a field's name, which is why those assignments use this.
        /// </summary>
        public CargaCapturaEvaluacionDto(int consecutivo, string curpNino, int cvetipoevaluacion, string dstipoevaluacion, string cveexamen, string concatenado, string dsarea, string cvepregunta, string dspregunta,
                                         string respuesta, string observaciones, string scveNumeroSala, int itotalpreguntas, decimal fpuntosobtenidos, decimal fporcentaje, int imaxconsecutivo, string snombre, string sfechaaplicacion,
                                         int imes, int ianio, string scverespuestaCve, string sfechamesatrasado, DateTime programadoDel, DateTime programadoAl, string scvearea, string sexamensala, 
                                         DateTime dfechaaplicacion, String smesIngreso)
        {

            iconsecutivo = consecutivo;
            scurpNino = curpNino;
            icvetipoevaluacion = cvetipoevaluacion;
            sdstipoevaluacion = dstipoevaluacion;
            scveexamen = cveexamen;
            sconcatenado = concatenado;
            sdsarea = dsarea;
            scvepregunta = cvepregunta;
            sdspregunta = dspregunta;
            srespuesta = respuesta;
            sobservaciones = observaciones;
            // Without this, the parameter would be assigned to itself and the field would keep its
            // empty default.
            this.scveNumeroSala = scveNumeroSala;
            this.itotalpreguntas = itotalpreguntas;
            this.fpuntosobtenidos = fpuntosobtenidos;
            this.fporcentaje = fporcentaje;
            this.imaxconsecutivo = imaxconsecutivo;
            this.snombre = snombre;
            this.sfechaaplicacion = sfechaaplicacion;
            this.imes = imes;
            this.ianio = ianio;
            this.scverespuestaCve = scverespuestaCve;
            this.sfechamesatrasado = sfechamesatrasado;
            // DateTime is a value type, so the schedule dates are copied, not shared with the
            // caller.
            this.dprogramadoDel = programadoDel;
            this.dprogramadoAl = programadoAl;
            this.scvearea = scvearea;
            this.sexamensala = sexamensala;
            this.dfechaaplicacion = dfechaaplicacion;
            this.smesIngreso = smesIngreso;
        }

        /// <summary>
        /// Unlike the long constructor, this also copies scverespuesta, so a value set earlier
        /// through sCveRespuesta survives the copy. A null dto throws NullReferenceException.
        /// </summary>
        public CargaCapturaEvaluacionDto(CargaCapturaEvaluacionDto dto)
        {
            iconsecutivo = dto.iconsecutivo;
            scurpNino = dto.scurpNino;
            icvetipoevaluacion = dto.icvetipoevaluacion;
            sdstipoevaluacion = dto.sdstipoevaluacion;
            scveexamen = dto.scveexamen;
            sconcatenado = dto.sconcatenado;
            sdsarea = dto.sdsarea;
            scvepregunta = dto.scvepregunta;
            sdspregunta = dto.sdspregunta;
            srespuesta = dto.srespuesta;
            scverespuesta = dto.scverespuesta;
            sobservaciones = dto.sobservaciones;
            scveNumeroSala = dto.scveNumeroSala;
            itotalpreguntas = dto.itotalpreguntas;
            fpuntosobtenidos = dto.fpuntosobtenidos;
            fporcentaje = dto.fporcentaje;
            imaxconsecutivo = dto.imaxconsecutivo;
            snombre = dto.snombre;
            sfechaaplicacion = dto.sfechaaplicacion;
            imes = dto.imes;
            ianio = dto.ianio;
            scverespuestaCve = dto.scverespuestaCve;
            sfechamesatrasado = dto.sfechamesatrasado;
            this.dprogramadoDel = dto.dprogramadoDel;
            this.dprogramadoAl = dto.dprogramadoAl;
            scvearea = dto.scvearea;
            sexamensala = dto.sexamensala;
            dfechaaplicacion = dto.dfechaaplicacion;
            smesIngreso = dto.smesIngreso; 
        }
        #endregion


        #region Propiedades
        /// <summary>
        /// Each property below passes its field through with no checks, so null strings and
        /// negative numbers are stored as given.
        /// </summary>
        public int iConsecutivo
        {
            get
            {
                return iconsecutivo;
            }
            set
            {
                iconsecutivo = value;
            }
        }
        public String sCURPNino
        {
            get
            {
                return scurpNino;
            }
            set
            {
                scurpNino = value;
            }
        }
        public int iCveTipoEvaluacion
        {
            get
            {
                return icvetipoevaluacion;
            }
            set
            {
                icvetipoevaluacion = value;
            }
        }
        public String sDsTipoEvaluacion
        {
            get
            {
                return sdstipoevaluacion;
            }
            set
            {
                sdstipoevaluacion = value;
            }
        }
        public String sCveExamen
        {
            get
            {
                return scveexamen;
            }
            set
            {
                scveexamen = value;
            }
        }
        public String sConcatenado
        {
            get
            {
                return sconcatenado;
            }
            set
            {
                sconcatenado = value;
            }
        }
        public String sDsArea
        {
            get
            {
                return sdsarea;
            }
            set
            {
                sdsarea = value;
            }
        }
        public String sCvePregunta
        {
            get
            {
                return scvepregunta;
            }
            set
            {
                scvepregunta = value;
            }
        }
        public String sDsPregunta
        {
            get
            {
                return sdspregunta;
            }
            set
            {
                sdspregunta = value;
            }
        }
        public String sRespuesta
        {
            get
            {
                return srespuesta;
            }
            set
            {
                srespuesta = value;
            }
        }
        public String sObservaciones
        {
            get
            {
                return sobservaciones;
            }
            set
            {
                sobservaciones = value;
            }
        }

        public String sCveNumeroSala
        {
            get
            {
                return scveNumeroSala;
            }
            set
            {
                scveNumeroSala = value;
            }
        }
        public int iTotalPreguntas
        {
            get
            {
                return itotalpreguntas;
            }
            set
            {
                itotalpreguntas = value;
            }
        }

        public decimal fPuntosObtenidos
        {
            get
            {
                return fpuntosobtenidos;
            }
            set
            {
                fpuntosobtenidos = value;
            }
        }
        /// <summary>
        /// Assigning fPuntosObtenidos or iTotalPreguntas does not update this value. For example, 8
        /// points on 10 questions still leaves it at 0 until it is set.
        /// </summary>
        public decimal fPorcentaje
        {
            get
            {
                return fporcentaje;
            }
            set
            {
                fporcentaje = value;
            }
        }
        public int iMaxConsecutivo
        {
            get
            {
                return imaxconsecutivo;
            }
            set
            {
                imaxconsecutivo = value;
            }
        }

        public String sNombre
        {
            get
            {
                return snombre;
            }
            set
            {
                snombre = value;
            }
        }
        public String sFechaAplicacion
        {
            get
            {
                return sfechaaplicacion;
            }
            set
            {
                sfechaaplicacion = value;
            }
        }

        public int iMes
        {
            get
            {
                return imes;
            }
            set
            {
                imes = value;
            }
        }
        public int iAnio
        {
            get
            {
                return ianio;
            }
            set
            {
                ianio = value;
            }
        }
        /// <summary>
        /// sCveRespuesta and sCveRespuestaCve are separate fields. The long constructor fills only
        /// sCveRespuestaCve.
        /// </summary>
        public String sCveRespuesta
        {
            get
            {
                return scverespuesta;
            }
            set
            {
                scverespuesta = value;
            }
        }
        public String sCveRespuestaCve
        {
            get
            {
                return scverespuestaCve;
            }
            set
            {
                scverespuestaCve = value;
            }
        }
        public String sFechaMesAtrasado
        {
            get
            {
                return sfechamesatrasado;
            }
            set
            {
                sfechamesatrasado = value;
            }
        }

        /// <summary>
        /// No check keeps dProgramadoDel on or before dProgramadoAl.
        /// </summary>
        public DateTime dProgramadoDel
        {
            get
            {
                return dprogramadoDel;
            }
            set
            {
                dprogramadoDel = value;
            }
        }

        public DateTime dProgramadoAl
        {
            get
            {
                return dprogramadoAl;
            }

            set
            {
                dprogramadoAl = value;
            }
        }
        public String sCveArea
        {
            get
            {
                return scvearea;
            }

            set
            {
                scvearea = value;
            }
        }
        public String sExamenSala
        {
            get
            {
                return sexamensala;
            }

            set
            {
                sexamensala = value;
            }
        }

        public DateTime dFechaAplicacion
        {
            get
            {
                return dfechaaplicacion;
            }

            set
            {
                dfechaaplicacion = value;
            }
        }

        public String sMesIngreso
        {
            get
            {
                return smesIngreso;
            }

            set
            {
                smesIngreso = value;
            }
        }

        #endregion

        /// <summary>
        /// Appends 29 values after the base text, each followed by a pipe.
        /// </summary>
        public override string ToString()
        {
            // This local hides the field of the same name, so the answer value is reached below
            // through the sRespuesta property, not the bare name.
            string srespuesta = "";

            srespuesta += base.ToString();
            srespuesta += this.iConsecutivo + "|";
            srespuesta += this.sCURPNino + "|";
            srespuesta += this.iCveTipoEvaluacion + "|";
            srespuesta += this.sDsTipoEvaluacion + "|";
            srespuesta += this.sCveExamen + "|";
            srespuesta += this.sConcatenado + "|";
            srespuesta += this.sDsArea + "|";
            srespuesta += this.sCvePregunta + "|";
            srespuesta += this.sDsPregunta + "|";
            srespuesta += this.sRespuesta + "|";
            // The answer key follows the answer text even though its field is declared later, so
            // the output order is not the declaration order.
            srespuesta += this.sCveRespuesta + "|";
            srespuesta += this.sObservaciones + "|";
            srespuesta += this.sCveNumeroSala + "|";
            srespuesta += this.iTotalPreguntas + "|";
            srespuesta += this.fPuntosObtenidos + "|";
            srespuesta += this.fPorcentaje + "|";
            srespuesta += this.iMaxConsecutivo + "|";
            srespuesta += this.sNombre + "|";
            srespuesta += this.sFechaAplicacion + "|";
            srespuesta += this.iMes + "|";
            srespuesta += this.iAnio + "|";
            srespuesta += this.sCveRespuestaCve + "|";
            srespuesta += this.sFechaMesAtrasado + "|";
            // DateTime converts with the current culture's short date and time pattern, so this
            // segment's format varies with the thread culture.
            srespuesta += this.dProgramadoDel + "|";
            srespuesta += this.dProgramadoAl + "|";
            srespuesta += this.sCveArea + "|";
            srespuesta += this.sExamenSala + "|";
            srespuesta += this.dFechaAplicacion + "|";
            // The last segment also ends in a pipe, so the result always ends with "|".
            srespuesta += this.sMesIngreso + "|";
            return srespuesta;
        }
    }
}
