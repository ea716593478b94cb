/*
 * Holds one room-level row of a monthly population statistics report: unit, locality and room
 * keys, year and month, enrolment, withdrawal, attendance and absence counts, and a validation
 * result. Nothing in the class computes or checks values. Totals, averages and the decimal factor
 * are stored exactly as callers set them, and each property reads or writes exactly one private
 * field. The copy constructor duplicates all 46 fields. ToString emits all 46 after the base text
 * in a fixed pipe-terminated order, so reordering lines there shifts the position of every later
 * value in the output.
 */
using System;
using BELDETOR.Dto;

namespace BELDETOR.Dto.ControlPoblacion
{
    public class ReporteEstadisticoDto : AbstractDto
    {
        #region Atributos

        /// <summary>
        /// The key fields start as empty strings rather than null, so an instance that was never
        /// filled still prints empty segments between pipes.
        /// </summary>
        private String scvenumerounidad = "";
        private String scveesquema = "";
        private String scvelocalidad = "";
        private String scvetipomovimiento = "";
        /// <summary>
        /// Year is declared short and month Int16, which are the same System.Int16 type under two
        /// spellings. Both start at 0 until a caller assigns them.
        /// </summary>
        private short sianio = 0;
        private Int16 imes = 0;
        private int idiaslaborados = 0;
        private String scvedelegacion = "";
        /// <summary>
        /// Mother and father counts are kept in four separate ints, and nothing in the class sums
        /// them or compares them.
        /// </summary>
        private int iaseguradosmadres = 0;
        private int iaseguradospadres = 0;
        private int imadresimss = 0;
        private int ipadresimss = 0;
        private String scvenumerosala = "";
        private int icapacidadinstalada = 0;
        private int ipoblacionmesanterior = 0;
        private int ininosentran = 0;
        private int ininossalen = 0;
        private String smesanterior = "";
        /// <summary>
        /// These four counters are short and can hold at most 32767. Assigning a larger int needs
        /// an explicit cast, which in an unchecked context wraps to a negative number.
        /// </summary>
        private short siasegurados = 0;
        private short siusuariosasegurados = 0;
        private short sininos = 0;
        private short sitotalimss = 0;
        private int isolicitudesasegurados = 0;
        private int isolicitudesimss = 0;
        private int ifaltasjustificadas = 0;
        private String smessiguiente = "";
        private int ipoblacionninos = 0;
        private int ipoblacionninas = 0;
        private int ipoblacionfinmes = 0;
        private int iasistencias = 0;
        /// <summary>
        /// The daily average is an int, so it can carry no fractional part. Whatever division
        /// produced it happened before it was set.
        /// </summary>
        private int ipromediodiarioasistencias = 0;
        private int ialiniciomes = 0;
        private int idurantemes = 0;
        private int itotalinscripciones = 0;
        private int iretiroslimiteedad = 0;
        private int iretirosotrascausas = 0;
        /// <summary>
        /// Totals such as itotalretiros, itotalinscripciones and itotalfaltas are stored
        /// independently of their parts. Setting iRetirosLimiteEdad or iRetirosOtrasCausas leaves
        /// iTotalRetiros unchanged.
        /// </summary>
        private int itotalretiros = 0;
        private int idiasporsala = 0;
        private int ifaltasinjustificadas = 0;
        private int itotalfaltas = 0;
        private int ininosaseguradas = 0;
        private int ininosimss = 0;
        private String sresultadovalidacion = "";
        private String sdescripcionsala = "";
        /// <summary>
        /// The only decimal field. The cast turns the double literal into a decimal zero, so the
        /// field never holds a floating-point value.
        /// </summary>
        private decimal ffactorninoporsala = (decimal)0.0;
        /// <summary>
        /// Declared last, yet the copy constructor and ToString both handle it before
        /// sdescripcionsala and ffactorninoporsala.
        /// </summary>
        private String smesConsulta = "";

        #endregion

        #region Constructores

        /// <summary>
        /// Leaves every field at its initializer: empty strings, numeric zeros and a decimal zero.
        /// </summary>
        public ReporteEstadisticoDto()
        { }

        /// <summary>
        /// Copies all 46 fields straight from the source's private fields, bypassing the
        /// properties. A null dto throws NullReferenceException on the first read, before any field
        /// is written.
        /// </summary>
        public ReporteEstadisticoDto(ReporteEstadisticoDto dto)
        {
            scvenumerounidad = dto.scvenumerounidad;
            scveesquema = dto.scveesquema;
            scvelocalidad = dto.scvelocalidad;
            scvetipomovimiento = dto.scvetipomovimiento;
            sianio = dto.sianio;
            imes = dto.imes;
            idiaslaborados = dto.idiaslaborados;
            scvedelegacion = dto.scvedelegacion;
            iaseguradosmadres = dto.iaseguradosmadres;
            iaseguradospadres = dto.iaseguradospadres;
            imadresimss = dto.imadresimss;
            ipadresimss = dto.ipadresimss;
            scvenumerosala = dto.scvenumerosala;
            icapacidadinstalada = dto.icapacidadinstalada;
            ipoblacionmesanterior = dto.ipoblacionmesanterior;
            ininosentran = dto.ininosentran;
            ininossalen = dto.ininossalen;
            smesanterior = dto.smesanterior;
            siasegurados = dto.siasegurados;
            siusuariosasegurados = dto.siusuariosasegurados;
            sininos = dto.sininos;
            sitotalimss = dto.sitotalimss;
            isolicitudesasegurados = dto.isolicitudesasegurados;
            isolicitudesimss = dto.isolicitudesimss;
            ifaltasjustificadas = dto.ifaltasjustificadas;
            smessiguiente = dto.smessiguiente;
            ipoblacionninos = dto.ipoblacionninos;
            ipoblacionninas = dto.ipoblacionninas;
            ipoblacionfinmes = dto.ipoblacionfinmes;
            iasistencias = dto.iasistencias;
            ipromediodiarioasistencias = dto.ipromediodiarioasistencias;
            ialiniciomes = dto.ialiniciomes;
            idurantemes = dto.idurantemes;
            itotalinscripciones = dto.itotalinscripciones;
            iretiroslimiteedad = dto.iretiroslimiteedad;
            iretirosotrascausas = dto.iretirosotrascausas;
            itotalretiros = dto.itotalretiros;
            idiasporsala = dto.idiasporsala;
            ifaltasinjustificadas = dto.ifaltasinjustificadas;
            itotalfaltas = dto.itotalfaltas;
            ininosaseguradas = dto.ininosaseguradas;
            ininosimss = dto.ininosimss;
            sresultadovalidacion = dto.sresultadovalidacion;
            smesConsulta = dto.smesConsulta;
            sdescripcionsala = dto.sdescripcionsala;
            ffactorninoporsala = dto.ffactorninoporsala;
        }

        #endregion

        #region Propiedades

        /// <summary>
        /// Like every property below, this is a plain pass-through with no validation. Any string
        /// property can store null, and any counter accepts negative values.
        /// </summary>
        public String sCveNumeroUnidad
        {
            get
            {
                return scvenumerounidad;
            }
            set
            {
                scvenumerounidad = value;
            }
        }
        public String sCveEsquema
        {
            get
            {
                return scveesquema;
            }
            set
            {
                scveesquema = value;
            }
        }
        public String sCveLocalidad
        {
            get
            {
                return scvelocalidad;
            }
            set
            {
                scvelocalidad = value;
            }
        }
        public String sCveTipoMovimiento
        {
            get
            {
                return scvetipomovimiento;
            }
            set
            {
                scvetipomovimiento = value;
            }
        }
        public short siAnio
        {
            get
            {
                return sianio;
            }
            set
            {
                sianio = value;
            }
        }
        /// <summary>
        /// Typed Int16, the same type as short, so it accepts any value from -32768 to 32767 and
        /// not just month numbers.
        /// </summary>
        public Int16 iMes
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
        public int iDiasLaborados
        {
            get
            {
                return idiaslaborados;
            }
            set
            {
                idiaslaborados = value;
            }
        }
        public String sCveDelegacion
        {
            get
            {
                return scvedelegacion;
            }
            set
            {
                scvedelegacion = value;
            }
        }
        public int iAseguradosMadres
        {
            get
            {
                return iaseguradosmadres;
            }
            set
            {
                iaseguradosmadres = value;
            }
        }
        public int iAseguradosPadres
        {
            get
            {
                return iaseguradospadres;
            }
            set
            {
                iaseguradospadres = value;
            }
        }
        /// <summary>
        /// The name differs from its backing field imadresimss. The same holds for iPadresDRARONO,
        /// siTotalDRARONO, iSolicitudesDRARONO and iNinosDRARONO, so a search by field name will
        /// not find these properties.
        /// </summary>
        public int iMadresDRARONO
        {
            get
            {
                return imadresimss;
            }
            set
            {
                imadresimss = value;
            }
        }
        public int iPadresDRARONO
        {
            get
            {
                return ipadresimss;
            }
            set
            {
                ipadresimss = value;
            }
        }
        public String sCveNumeroSala
        {
            get
            {
                return scvenumerosala;
            }
            set
            {
                scvenumerosala = value;
            }
        }
        public int iCapacidadInstalada
        {
            get
            {
                return icapacidadinstalada;
            }
            set
            {
                icapacidadinstalada = value;
            }
        }
        public int iPoblacionMesAnterior
        {
            get
            {
                return ipoblacionmesanterior;
            }
            set
            {
                ipoblacionmesanterior = value;
            }
        }
        public int iNinosEntran
        {
            get
            {
                return ininosentran;
            }
            set
            {
                ininosentran = value;
            }
        }
        public int iNinosSalen
        {
            get
            {
                return ininossalen;
            }
            set
            {
                ininossalen = value;
            }
        }
        public String sMesAnterior
        {
            get
            {
                return smesanterior;
            }
            set
            {
                smesanterior = value;
            }
        }
        /// <summary>
        /// Reads and writes the short field siasegurados. Callers holding an int count must cast,
        /// within the short range.
        /// </summary>
        public short siAsegurados
        {
            get
            {
                return siasegurados;
            }
            set
            {
                siasegurados = value;
            }
        }
        public short siUsuariosAsegurados
        {
            get
            {
                return siusuariosasegurados;
            }
            set
            {
                siusuariosasegurados = value;
            }
        }
        public short siNinos
        {
            get
            {
                return sininos;
            }
            set
            {
                sininos = value;
            }
        }
        public short siTotalDRARONO
        {
            get
            {
                return sitotalimss;
            }
            set
            {
                sitotalimss = value;
            }
        }
        public int iSolicitudesAsegurados
        {
            get
            {
                return isolicitudesasegurados;
            }
            set
            {
                isolicitudesasegurados = value;
            }
        }
        public int iSolicitudesDRARONO
        {
            get
            {
                return isolicitudesimss;
            }
            set
            {
                isolicitudesimss = value;
            }
        }
        public int iFaltasJustificadas
        {
            get
            {
                return ifaltasjustificadas;
            }
            set
            {
                ifaltasjustificadas = value;
            }
        }
        public String sMesSiguiente
        {
            get
            {
                return smessiguiente;
            }
            set
            {
                smessiguiente = value;
            }
        }
        public int iPoblacionNinos
        {
            get
            {
                return ipoblacionninos;
            }
            set
            {
                ipoblacionninos = value;
            }
        }
        public int iPoblacionNinas
        {
            get
            {
                return ipoblacionninas;
            }
            set
            {
                ipoblacionninas = value;
            }
        }
        /// <summary>
        /// Stored as given; it is not computed from iPoblacionMesAnterior, iNinosEntran and
        /// iNinosSalen, nor from iPoblacionNinos plus iPoblacionNinas.
        /// </summary>
        public int iPoblacionFinmes
        {
            get
            {
                return ipoblacionfinmes;
            }
            set
            {
                ipoblacionfinmes = value;
            }
        }
        public int iAsistencias
        {
            get
            {
                return iasistencias;
            }
            set
            {
                iasistencias = value;
            }
        }
        /// <summary>
        /// Whole numbers only. A caller averaging 107 attendances over 5 days must choose whether
        /// to store 21 or 22.
        /// </summary>
        public int iPromedioDiarioAsistencias
        {
            get
            {
                return ipromediodiarioasistencias;
            }
            set
            {
                ipromediodiarioasistencias = value;
            }
        }
        public int iAlinicioMes
        {
            get
            {
                return ialiniciomes;
            }
            set
            {
                ialiniciomes = value;
            }
        }
        public int iDuranteMes
        {
            get
            {
                return idurantemes;
            }
            set
            {
                idurantemes = value;
            }
        }
        public int iTotalInscripciones
        {
            get
            {
                return itotalinscripciones;
            }
            set
            {
                itotalinscripciones = value;
            }
        }
        public int iRetirosLimiteEdad
        {
            get
            {
                return iretiroslimiteedad;
            }
            set
            {
                iretiroslimiteedad = value;
            }
        }
        public int iRetirosOtrasCausas
        {
            get
            {
                return iretirosotrascausas;
            }
            set
            {
                iretirosotrascausas = value;
            }
        }
        /// <summary>
        /// Returns only what was last assigned. For example, with 2 age-limit and 3 other-cause
        /// withdrawals set, this still returns 0 until 5 is assigned explicitly.
        /// </summary>
        public int iTotalRetiros
        {
            get
            {
                return itotalretiros;
            }
            set
            {
                itotalretiros = value;
            }
        }
        public int iDiasPorSala
        {
            get
            {
                return idiasporsala;
            }
            set
            {
                idiasporsala = value;
            }
        }
        public int iFaltasInjustificadas
        {
            get
            {
                return ifaltasinjustificadas;
            }
            set
            {
                ifaltasinjustificadas = value;
            }
        }
        /// <summary>
        /// Holds its own value, independent of iFaltasJustificadas and iFaltasInjustificadas.
        /// </summary>
        public int iTotalFaltas
        {
            get
            {
                return itotalfaltas;
            }
            set
            {
                itotalfaltas = value;
            }
        }
        public int iNinosAseguradas
        {
            get
            {
                return ininosaseguradas;
            }
            set
            {
                ininosaseguradas = value;
            }
        }
        public int iNinosDRARONO
        {
            get
            {
                return ininosimss;
            }
            set
            {
                ininosimss = value;
            }
        }
        public String sResultadoValidacion
        {
            get
            {
                return sresultadovalidacion;
            }
            set
            {
                sresultadovalidacion = value;
            }
        }
        public String sMesConsulta
        {
            get
            {
                return smesConsulta;
            }
            set
            {
                smesConsulta = value;
            }
        }
        public String sDescripcionSala
        {
            get
            {
                return sdescripcionsala;
            }
            set
            {
                sdescripcionsala = value;
            }
        }
        /// <summary>
        /// Decimal keeps exact base-10 values, and no rounding or scale is applied on set.
        /// </summary>
        public decimal fFactorNinoPorSala
        {
            get
            {
                return ffactorninoporsala;
            }
            set
            {
                ffactorninoporsala = value;
            }
        }

        #endregion

        #region Metodos

        /// <summary>
        /// Builds the report line by repeated string concatenation, starting from whatever
        /// AbstractDto.ToString returns and then adding the 46 values, each terminated by a pipe.
        /// </summary>
        public override string ToString()
        {
            string srespuesta = "";

            // The base text comes first, with no separator between it and the first key. Any pipe
            // boundary there depends on what AbstractDto emits.
            srespuesta += base.ToString();
            srespuesta += this.sCveNumeroUnidad + "|";
            srespuesta += this.sCveEsquema + "|";
            srespuesta += this.sCveLocalidad + "|";
            srespuesta += this.sCveTipoMovimiento + "|";
            // Numeric values are converted with their default ToString. A default instance
            // therefore produces "0|0|0|" for year, month and days worked.
            srespuesta += this.siAnio + "|";
            srespuesta += this.iMes + "|";
            srespuesta += this.iDiasLaborados + "|";
            srespuesta += this.sCveDelegacion + "|";
            srespuesta += this.iAseguradosMadres + "|";
            srespuesta += this.iAseguradosPadres + "|";
            srespuesta += this.iMadresDRARONO + "|";
            srespuesta += this.iPadresDRARONO + "|";
            srespuesta += this.sCveNumeroSala + "|";
            srespuesta += this.iCapacidadInstalada + "|";
            srespuesta += this.iPoblacionMesAnterior + "|";
            srespuesta += this.iNinosEntran + "|";
            srespuesta += this.iNinosSalen + "|";
            // Null strings concatenate as empty, so a null month text yields an empty segment
            // rather than an exception.
            srespuesta += this.sMesAnterior + "|";
            srespuesta += this.siAsegurados + "|";
            srespuesta += this.siUsuariosAsegurados + "|";
            srespuesta += this.siNinos + "|";
            srespuesta += this.siTotalDRARONO + "|";
            srespuesta += this.iSolicitudesAsegurados + "|";
            srespuesta += this.iSolicitudesDRARONO + "|";
            srespuesta += this.iFaltasJustificadas + "|";
            srespuesta += this.sMesSiguiente + "|";
            srespuesta += this.iPoblacionNinos + "|";
            srespuesta += this.iPoblacionNinas + "|";
            srespuesta += this.iPoblacionFinmes + "|";
            srespuesta += this.iAsistencias + "|";
            srespuesta += this.iPromedioDiarioAsistencias + "|";
            srespuesta += this.iAlinicioMes + "|";
            srespuesta += this.iDuranteMes + "|";
            srespuesta += this.iTotalInscripciones + "|";
            srespuesta += this.iRetirosLimiteEdad + "|";
            srespuesta += this.iRetirosOtrasCausas + "|";
            srespuesta += this.iTotalRetiros + "|";
            srespuesta += this.iDiasPorSala + "|";
            srespuesta += this.iFaltasInjustificadas + "|";
            srespuesta += this.iTotalFaltas + "|";
            srespuesta += this.iNinosAseguradas + "|";
            srespuesta += this.iNinosDRARONO + "|";
            // From here the order is validation result, query month, room description and factor,
            // which differs from the field declaration order.
            srespuesta += this.sResultadoValidacion + "|";
            srespuesta += this.sMesConsulta + "|";
            srespuesta += this.sDescripcionSala + "|";
            // Decimal-to-string conversion follows the current culture, so the decimal separator
            // of the factor depends on the thread's culture settings.
            srespuesta += this.fFactorNinoPorSala + "|";

            return srespuesta;
        }

        #endregion
    }
}
