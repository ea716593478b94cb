/*
 * Holds one room row of a monthly statistical report as private fields behind get/set properties,
 * plus a few auto-properties, and renders the row as pipe-delimited text. A copy constructor
 * duplicates a row member by member. The properties only store and return, so totals, averages and
 * population figures are kept exactly as callers set them. Two static helpers work on rows. One
 * trims a room key. PromediosPorSala gathers attendance from a list of rows into fixed slots,
 * hands those slots to a caller-supplied function, and maps that function's results back to the
 * rows in list order.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto;

namespace BELDETOR.Dto.ControlPoblacion
{
    /// <summary>
    /// Derives from AbstractDto, whose own ToString text becomes the start of this class's ToString
    /// output.
    /// </summary>
    public class ReporteEstadisticoDto : AbstractDto
    {
        /// <summary>
        /// This auto-property starts as null, unlike the string fields below, which start as "".
        /// Concatenating null yields nothing, so ToString prints an empty segment for it either
        /// way.
        /// </summary>
        public string sNombreEsquema { get; set; }
        /// <summary>
        /// The string fields start as "" and the numeric fields as 0. A fresh row therefore prints
        /// empty segments and zeros, and callers reading an unset string get no null.
        /// </summary>
        private string scvenumerounidad = "";
        private string scveesquema = "";
        private string scvelocalidad = "";
        private string scvetipomovimiento = "";
        /// <summary>
        /// sianio and imes are short, so year and month must fit in -32768..32767. Assigning an int
        /// expression to their properties needs an explicit cast.
        /// </summary>
        private short sianio = 0;
        private short imes = 0;
        private int idiaslaborados = 0;
        private string scvedelegacion = "";
        private int imadresasegurados = 0;
        private int ipadresasegurados = 0;
        private int imadresimss = 0;
        private int ipadresimss = 0;
        private int imadresbecariosimss = 0;
        private int ipadresbecariosimss = 0;
        private int imadrescontinuidad = 0;
        private int ipadrescontinuidad = 0;
        private string scvenumerosala = "";
        private int icapacidadinstalada = 0;
        private int ipoblacionmesanterior = 0;
        private int ininosentran = 0;
        private int ininossalen = 0;
        private string smesanterior = "";
        /// <summary>
        /// These four counters are short like the year and month, unlike the int counters around
        /// them. A count above 32767 cannot be stored, and an int value needs a cast.
        /// </summary>
        private short siasegurados = 0;
        private short siusuariosasegurados = 0;
        private short sininos = 0;
        private short sitotalimss = 0;
        private int isolicitudespendientesasegurados = 0;
        private int isolicitudespendientesimss = 0;
        private int isolicitudespendientesbecariosimss = 0;
        private int ifaltasjustificadas = 0;
        private string smessiguiente = "";
        private int ipoblacionninos = 0;
        private int ipoblacionninas = 0;
        private int ipoblacionfinmes = 0;
        private int iasistencias = 0;
        private int ipromediodiarioasistencias = 0;
        private int ialiniciomes = 0;
        private int idurantemes = 0;
        private int itotalinscripciones = 0;
        private int iretiroslimiteedad = 0;
        private int iretirosotrascausas = 0;
        private int itotalretiros = 0;
        private int idiasporsala = 0;
        private int ifaltasinjustificadas = 0;
        private int itotalfaltas = 0;
        private int ininosaseguradas = 0;
        private int ininosimss = 0;
        private int ininosbecarios = 0;
        private int ininoscontinuidad = 0;
        private int itotalninos = 0;
        private string sresultadovalidacion = "";
        private string sdescripcionsala = "";
        /// <summary>
        /// Decimal keeps the per-room factor's fractional digits exactly. ToString prints it with
        /// the current culture's decimal separator.
        /// </summary>
        private decimal ffactorninoporsala = 0.0M;
        /// <summary>
        /// The month is held here as text, separate from the numeric imes. Nothing in the class
        /// keeps the two in step.
        /// </summary>
        private string smesConsulta = "";

        /// <summary>
        /// Leaves every member at its initializer: "" for the string fields, 0 for the counters,
        /// null for sNombreEsquema and for dFechaUltimoDiaServicio.
        /// </summary>
        public ReporteEstadisticoDto()
        {
        }

        /// <summary>
        /// Builds an independent row from dto. A null dto throws NullReferenceException on the
        /// first read below. iClasificacionReporte is not among the copied members, so the new row
        /// keeps 0 there whatever dto held.
        /// </summary>
        public ReporteEstadisticoDto( ReporteEstadisticoDto dto)
        {
            // Most values are read and written through the private fields, bypassing the
            // properties. Because the accessors only store and return, this gives the same result
            // as going through them.
            scvenumerounidad              = dto.scvenumerounidad;
            scveesquema                   = dto.scveesquema;
            scvelocalidad                 = dto.scvelocalidad;
            scvetipomovimiento            = dto.scvetipomovimiento;
            sianio                        = dto.sianio;
            imes                          = dto.imes;
            idiaslaborados                = dto.idiaslaborados;
            scvedelegacion                = dto.scvedelegacion;
            imadresasegurados             = dto.imadresasegurados;
            ipadresasegurados             = dto.ipadresasegurados;
            imadresimss                   = dto.imadresimss;
            ipadresimss                   = dto.ipadresimss;
            imadresbecariosimss           = dto.imadresbecariosimss;
            ipadresbecariosimss           = dto.ipadresbecariosimss;
            imadrescontinuidad            = dto.imadrescontinuidad;
            ipadrescontinuidad            = dto.ipadrescontinuidad;
            scvenumerosala                = dto.scvenumerosala;
            icapacidadinstalada           = dto.icapacidadinstalada;
            ipoblacionmesanterior         = dto.ipoblacionmesanterior;
            ininosentran                  = dto.ininosentran;
            ininossalen                   = dto.ininossalen;
            smesanterior                  = dto.smesanterior;
            siasegurados                  = dto.siasegurados;
            siusuariosasegurados          = dto.siusuariosasegurados;
            sininos                       = dto.sininos;
            sitotalimss                   = dto.sitotalimss;
            isolicitudespendientesasegurados = dto.isolicitudespendientesasegurados;
            isolicitudespendientesimss    = dto.isolicitudespendientesimss;
            isolicitudespendientesbecariosimss = dto.isolicitudespendientesbecariosimss;
            ifaltasjustificadas           = dto.ifaltasjustificadas;
            smessiguiente                 = dto.smessiguiente;
            ipoblacionninos               = dto.ipoblacionninos;
            ipoblacionninas               = dto.ipoblacionninas;
            ipoblacionfinmes              = dto.ipoblacionfinmes;
            iasistencias                  = dto.iasistencias;
            ipromediodiarioasistencias    = dto.ipromediodiarioasistencias;
            ialiniciomes                  = dto.ialiniciomes;
            idurantemes                   = dto.idurantemes;
            itotalinscripciones           = dto.itotalinscripciones;
            iretiroslimiteedad            = dto.iretiroslimiteedad;
            iretirosotrascausas           = dto.iretirosotrascausas;
            itotalretiros                 = dto.itotalretiros;
            idiasporsala                  = dto.idiasporsala;
            ifaltasinjustificadas         = dto.ifaltasinjustificadas;
            itotalfaltas                  = dto.itotalfaltas;
            ininosaseguradas              = dto.ininosaseguradas;
            ininosimss                    = dto.ininosimss;
            ininosbecarios                = dto.ininosbecarios;
            ininoscontinuidad             = dto.ininoscontinuidad;
            itotalninos                   = dto.itotalninos;
            sresultadovalidacion          = dto.sresultadovalidacion;
            // This one member goes through its property rather than smesConsulta. The property
            // reads and writes that same field, so the copy is unchanged.
            sMesConsulta                  = dto.sMesConsulta;
            sdescripcionsala              = dto.sdescripcionsala;
            ffactorninoporsala            = dto.ffactorninoporsala;
            // Nullable<DateTime> is a value type, so the copy holds its own date and a null date
            // stays null. Strings are copied as shared references, which neither row can alter
            // because strings are immutable.
            dFechaUltimoDiaServicio       = dto.dFechaUltimoDiaServicio;
            iTotalSolicitudesPendientes   = dto.iTotalSolicitudesPendientes;
            iSolicitudesTramite           = dto.iSolicitudesTramite;
            iBecadosSEP                   = dto.iBecadosSEP;
            iDispAutorizada               = dto.iDispAutorizada;
            iDispSugerida                 = dto.iDispSugerida;
            iDiasHabiles                  = dto.iDiasHabiles;
            // The auto-properties are copied last, in the same order ToString prints them.
            sNombreEsquema                = dto.sNombreEsquema;
        }
        //Numero de Unidad (Guarderia)
        public string sCveNumeroUnidad
        {
            get { return scvenumerounidad; }
            set { scvenumerounidad = value; }
        }
        //Esquema
        public string sCveEsquema
        {
            get { return scveesquema; }
            set { scveesquema = value; }
        }
        //Codigo Localidad
        public string sCveLocalidad
        {
            get { return scvelocalidad; }
            set { scvelocalidad = value; }
        }
        //Movimiento
        public string sCveTipoMovimiento
        {
            get { return scvetipomovimiento; }
            set { scvetipomovimiento = value; }
        }
        //Año de Consulta
        public short siAnio
        {
            get { return sianio; }
            set { sianio = value; }
        }
        //Mes de Consulta
        public short iMes
        {
            // The name carries an i prefix but the type is short, matching the backing field imes.
            get { return imes; }
            set { imes = value; }
        }
        //Dias Laborados (Mes en curso)
        public int iDiasLaborados
        {
            get { return idiaslaborados; }
            set { idiaslaborados = value; }
        }
        //Delegación
        public string sCveDelegacion
        {
            get { return scvedelegacion; }
            set { scvedelegacion = value; }
        }
        //Madres Red
        public int iMadresAsegurados
        {
            get { return imadresasegurados; }
            set { imadresasegurados = value; }
        }
        //Padres Red
        public int iPadresAsegurados
        {
            get { return ipadresasegurados; }
            set { ipadresasegurados = value; }
        }
        //Madres DRARONO
        public int iMadresDRARONO
        {
            // Reads and writes the field named imadresimss; the other DRARONO properties map to
            // the fields with "drarono" in their names the same way.
            get { return imadresimss; }
            set { imadresimss = value; }
        }
        //Padres DRARONO   
        public int iPadresDRARONO
        {
            get { return ipadresimss; }
            set { ipadresimss = value; }
        }
	    //Madres Becarios DRARONO
        public int iMadresBecariosDRARONO
        {
            get { return imadresbecariosimss; }
            set { imadresbecariosimss = value; }
        }
	    //Padres Becarios DRARONO
        public int iPadresBecariosDRARONO
        {
            get { return ipadresbecariosimss; }
            set { ipadresbecariosimss = value; }
        }
        //Madres Continuidad
        public int iMadresContinuidad
        {
            get { return imadrescontinuidad; }
            set { imadrescontinuidad = value; }
        }
        //Padres Continuidad
        public int iPadresContinuidad
        {
            get { return ipadrescontinuidad; }
            set { ipadrescontinuidad = value; }
        }
        //Numero de Sala
        public string sCveNumeroSala
        {
            get { return scvenumerosala; }
            set { scvenumerosala = value; }
        }
        //Capacidad instalada
        public int iCapacidadInstalada
        {
            get { return icapacidadinstalada; }
            set { icapacidadinstalada = value; }
        }
        //Población Menor Edad Mes Anterior
        public int iPoblacionMesAnterior
        {
            get { return ipoblacionmesanterior; }
            set { ipoblacionmesanterior = value; }
        }
        //Niños entran al mes actual
        public int iNinosEntran
        {
            get { return ininosentran; }
            set { ininosentran = value; }
        }
        //Niños Salen del Mes actual
        public int iNinosSalen
        {
            get { return ininossalen; }
            set { ininossalen = value; }
        }
        //Mes Anterior
        public string sMesAnterior
        {
            get { return smesanterior; }
            set { smesanterior = value; }
        }
        //Asegurados
        public short siAsegurados
        {
            get { return siasegurados; }
            set { siasegurados = value; }
        }
        //Usuarios Asegurados
        public short siUsuariosAsegurados
        {
            get { return siusuariosasegurados; }
            set { siusuariosasegurados = value; }
        }
        //Niños
        public short siNinos
        {
            get { return sininos; }
            set { sininos = value; }
        }
        //Total DRARONO
        public short siTotalDRARONO
        {
            // The total is stored as given. The class does not derive it from siAsegurados,
            // siUsuariosAsegurados or siNinos.
            get { return sitotalimss; }
            set { sitotalimss = value; }
        }
        //Solicitudes pendientes asegurados
        public int iSolicitudesPendientesAsegurados
        {
            get { return isolicitudespendientesasegurados; }
            set { isolicitudespendientesasegurados = value; }
        }
        //Solicitudes pendientes DRARONO
        public int iSolicitudesPendientesDRARONO
        {
            get { return isolicitudespendientesimss; }
            set { isolicitudespendientesimss = value; }
        }
	    //Solicitudes pendientes Becarios DRARONO
        public int iSolicitudesPendientesBecariosDRARONO
        {
            get { return isolicitudespendientesbecariosimss; }
            set { isolicitudespendientesbecariosimss = value; }
        }
        //Faltas Justificadas
        public int iFaltasJustificadas
        {
            get { return ifaltasjustificadas; }
            set { ifaltasjustificadas = value; }
        }
        //Mes Siguiente
        public string sMesSiguiente
        {
            get { return smessiguiente; }
            set { smessiguiente = value; }
        }
        //Poblacion Niños
        public int iPoblacionNinos
        {
            get { return ipoblacionninos; }
            set { ipoblacionninos = value; }
        }
        //Poblacion Niñas
        public int iPoblacionNinas
        {
            get { return ipoblacionninas; }
            set { ipoblacionninas = value; }
        }
        //Poblacion Fin de Mes
        public int iPoblacionFinmes
        {
            // The end-of-month population is stored as given. It is not recomputed from the
            // previous month's population plus iNinosEntran minus iNinosSalen, nor from the boys
            // and girls counts.
            get { return ipoblacionfinmes; }
            set { ipoblacionfinmes = value; }
        }
        //Asistencias
        public int iAsistencias
        {
            get { return iasistencias; }
            set { iasistencias = value; }
        }
        //Promedio Diario Asistencias
        public int iPromedioDiarioAsistencias
        {
            // The setter only stores the value. PromediosPorSala returns averages but never writes
            // them into rows, so a caller must assign each result here itself.
            get { return ipromediodiarioasistencias; }
            set { ipromediodiarioasistencias = value; }
        }
        //A inicio de mes
        public int iAlinicioMes
        {
            get { return ialiniciomes; }
            set { ialiniciomes = value; }
        }
        //Durante el mes
        public int iDuranteMes
        {
            get { return idurantemes; }
            set { idurantemes = value; }
        }
        //TOTAL DE INSCRIPCIONES
        public int iTotalInscripciones
        {
            // Nothing here adds iAlinicioMes and iDuranteMes into this total; callers must keep
            // them consistent.
            get { return itotalinscripciones; }
            set { itotalinscripciones = value; }
        }
        //RETIROS POR LIMITE DE EDAD
        public int iRetirosLimiteEdad
        {
            get { return iretiroslimiteedad; }
            set { iretiroslimiteedad = value; }
        }
        //RETIROS POR OTRAS CAUSAS
        public int iRetirosOtrasCausas
        {
            get { return iretirosotrascausas; }
            set { iretirosotrascausas = value; }
        }
        //TOTAL RETIROS Datos del Mes Siguiente
        public int iTotalRetiros
        {
            // Like the enrolment total, this is stored as given and not summed from the two
            // withdrawal counters.
            get { return itotalretiros; }
            set { itotalretiros = value; }
        }
        //DIAS POR SALA
        public int iDiasPorSala
        {
            get { return idiasporsala; }
            set { idiasporsala = value; }
        }
        //FALTAS INJUSTIFICADAS
        public int iFaltasInjustificadas
        {
            get { return ifaltasinjustificadas; }
            set { ifaltasinjustificadas = value; }
        }
        //TOTAL FALTAS
        public int iTotalFaltas
        {
            // Not derived from iFaltasJustificadas and iFaltasInjustificadas; the stored value is
            // whatever the caller set.
            get { return itotalfaltas; }
            set { itotalfaltas = value; }
        }
        //NIÑOS ASEGURADAS
        public int iNinosAseguradas
        {
            get { return ininosaseguradas; }
            set { ininosaseguradas = value; }
        }
        //NIÑOS DRARONO
        public int iNinosDRARONO
        {
            get { return ininosimss; }
            set { ininosimss = value; }
        }
        //NIÑOS BECARIOS
        public int iNinosBecarios
        {
            get { return ininosbecarios; }
            set { ininosbecarios = value; }
        }
        //NIÑOS CONTINUIDAD
        public int iNinosContinuidad
        {
            get { return ininoscontinuidad; }
            set { ininoscontinuidad = value; }
        }
        //TOTAL NIÑOS
        public int iTotalNinos
        {
            // Also stored as given, independent of the four per-category children counts above it.
            get { return itotalninos; }
            set { itotalninos = value; }
        }
        //RESULTADO VALIDACION
        public string sResultadoValidacion
        {
            get { return sresultadovalidacion; }
            set { sresultadovalidacion = value; }
        }
        //Mes de consulta
        public string sMesConsulta
        {
            get { return smesConsulta; }
            set { smesConsulta = value; }
        }
        //Descripcion de la sala
        public string sDescripcionSala
        {
            get { return sdescripcionsala; }
            set { sdescripcionsala = value; }
        }
        //Factor de nino por sala por mes
        public decimal fFactorNinoPorSala
        {
            get { return ffactorninoporsala; }
            set { ffactorninoporsala = value; }
        }
        //Fecha del ultimo dia de servicio
        public Nullable<DateTime> dFechaUltimoDiaServicio { get; set; }

        /// <summary>
        /// These auto-properties have no backing fields and default to 0. The copy constructor and
        /// ToString reach them through the properties.
        /// </summary>
        public int iTotalSolicitudesPendientes { get; set; }
        public int iSolicitudesTramite { get; set; }
        public int iBecadosSEP { get; set; }
        public int iDispAutorizada { get; set; }
        public int iDispSugerida { get; set; }
        public int iDiasHabiles { get; set; }

        //Campo solo para clasificar reportes, no afecta en nada los demas.
        public int iClasificacionReporte { get; set; }

        /// <summary>
        /// The room's level as the statistics sheets classify it (regular or special rooms): the
        /// room key of the report row without surrounding blanks.
        /// </summary>
        public static string ConstruyeTipoNivelEstadistico(string sCveNumeroSala)
        {
            // Normalises a room key. Null becomes "", and blanks at both ends are removed, so " 03
            // " gives "03". Inner blanks are kept.
            return (sCveNumeroSala ?? "").Trim();
        }

        /// <summary>
        /// One daily average per room row of a statistical report, in list order: the ordinary rooms
        /// (regulares) fill the eleven attendance slots of one promedioDiario call and the special
        /// rooms (especiales) four slots of another, with the first row's days worked; a room of
        /// neither kind gets 0.
        /// </summary>
        public static int[] PromediosPorSala(List<ReporteEstadisticoDto> salas, IList<string> regulares, IList<string> especiales,
            Func<long, long, long, long, long, long, long, long, long, long, long, long, int[]> promedioDiario)
        {
            // The slot counts are fixed at eleven regular and four special rooms. A twelfth
            // matching regular row or a fifth special row throws IndexOutOfRangeException. Slots
            // no row fills stay 0 and are still passed to promedioDiario.
            long[] asistencias = new long[11];
            long[] asistenciasEspeciales = new long[4];
            // r and e count the rows matched so far of each kind, so each also points at the next
            // free slot.
            int r = 0, e = 0;
            foreach (ReporteEstadisticoDto sala in salas)
            {
                // Keys are compared as stored, with no trimming. A key present in both lists takes
                // a slot in each array.
                if (regulares.Contains(sala.sCveNumeroSala))
                    asistencias[r++] = sala.iAsistencias;
                if (especiales.Contains(sala.sCveNumeroSala))
                    asistenciasEspeciales[e++] = sala.iAsistencias;
            }
            // The first row's iDiasLaborados is the twelfth argument for every room, so an empty
            // list throws ArgumentOutOfRangeException here. All regular slots go into one call,
            // and the returned array needs an entry for each matched regular row.
            int[] promediosRegulares = promedioDiario(asistencias[0], asistencias[1], asistencias[2], asistencias[3], asistencias[4], asistencias[5], asistencias[6], asistencias[7], asistencias[8], asistencias[9], asistencias[10], salas[0].iDiasLaborados);
            // Only four special slots exist, so the seven remaining attendance arguments are
            // passed as 0.
            int[] promediosEspeciales = promedioDiario(asistenciasEspeciales[0], asistenciasEspeciales[1], asistenciasEspeciales[2], asistenciasEspeciales[3], 0, 0, 0, 0, 0, 0, 0, salas[0].iDiasLaborados);
            // One result per input row. Rows whose key is in neither list keep the default 0.
            int[] promedios = new int[salas.Count];
            // The counters restart so this pass reads results in the order the first pass filled
            // the slots. Example: rows A (regular, 200), B (special, 90) and C (neither), with 20
            // days on the first row. The slots become [200,0,…] and [90,0,0,0], and the result is
            // [promediosRegulares[0], promediosEspeciales[0], 0].
            r = 0;
            e = 0;
            for (int i = 0; i < salas.Count; i++)
            {
                if (regulares.Contains(salas[i].sCveNumeroSala))
                    promedios[i] = promediosRegulares[r++];
                // This test runs after the regular one, so a key in both lists ends with the
                // special result. It still advances r.
                if (especiales.Contains(salas[i].sCveNumeroSala))
                    promedios[i] = promediosEspeciales[e++];
            }
            return promedios;
        }

        public override string ToString()
        {
            // The text is built by repeated concatenation. Each value is followed by "|", so the
            // result ends with a separator, and an empty or null string shows as an empty segment.
            string sCampos = "";

            // The base class text comes first, with no separator added between it and the unit
            // key.
            sCampos += base.ToString();
            sCampos += sCveNumeroUnidad + "|";
            sCampos += sCveEsquema + "|";
            sCampos += sCveLocalidad + "|";
            sCampos += sCveTipoMovimiento + "|";
            // Numbers use their default formatting with no padding, so month 3 prints as 3 and not
            // 03.
            sCampos += siAnio + "|";
            sCampos += iMes + "|";
            sCampos += iDiasLaborados + "|";
            sCampos += sCveDelegacion + "|";
            sCampos += iMadresAsegurados + "|";
            sCampos += iPadresAsegurados + "|";
            sCampos += iMadresDRARONO + "|";
            sCampos += iPadresDRARONO + "|";
            sCampos += iMadresBecariosDRARONO + "|";
            sCampos += iPadresBecariosDRARONO + "|";
            sCampos += iMadresContinuidad + "|";
            sCampos += iPadresContinuidad + "|";
            sCampos += sCveNumeroSala + "|";
            sCampos += iCapacidadInstalada + "|";
            sCampos += iPoblacionMesAnterior + "|";
            sCampos += iNinosEntran + "|";
            sCampos += iNinosSalen + "|";
            sCampos += sMesAnterior + "|";
            sCampos += siAsegurados + "|";
            sCampos += siUsuariosAsegurados + "|";
            sCampos += siNinos + "|";
            sCampos += siTotalDRARONO + "|";
            sCampos += iSolicitudesPendientesAsegurados + "|";
            sCampos += iSolicitudesPendientesDRARONO + "|";
            sCampos += iSolicitudesPendientesBecariosDRARONO + "|";
            sCampos += iFaltasJustificadas + "|";
            sCampos += sMesSiguiente + "|";
            sCampos += iPoblacionNinos + "|";
            sCampos += iPoblacionNinas + "|";
            sCampos += iPoblacionFinmes + "|";
            sCampos += iAsistencias + "|";
            sCampos += iPromedioDiarioAsistencias + "|";
            sCampos += iAlinicioMes + "|";
            sCampos += iDuranteMes + "|";
            sCampos += iTotalInscripciones + "|";
            sCampos += iRetirosLimiteEdad + "|";
            sCampos += iRetirosOtrasCausas + "|";
            sCampos += iTotalRetiros + "|";
            sCampos += iDiasPorSala + "|"; 
            sCampos += iFaltasInjustificadas + "|";
            sCampos += iTotalFaltas + "|";
            // After iNinosDRARONO the output moves straight to sResultadoValidacion.
            // iNinosBecarios, iNinosContinuidad, iTotalNinos and iClasificacionReporte do not
            // appear in this text.
            sCampos += iNinosAseguradas + "|";
            sCampos += iNinosDRARONO + "|";
            sCampos += sResultadoValidacion + "|";
            sCampos += sMesConsulta + "|";
            sCampos += sDescripcionSala + "|";
            // Printed with the current culture, so the decimal separator can be a comma or a dot
            // depending on the thread's settings.
            sCampos += fFactorNinoPorSala + "|";
            // A null date yields an empty segment. Otherwise ToShortDateString formats the date
            // with the current culture's short date pattern.
            sCampos += (dFechaUltimoDiaServicio.HasValue ? dFechaUltimoDiaServicio.Value.ToShortDateString() : "") + "|";
            sCampos += iTotalSolicitudesPendientes + "|";
            sCampos += iSolicitudesTramite + "|";
            sCampos += iBecadosSEP + "|";
            sCampos += iDispAutorizada + "|";
            sCampos += iDispSugerida + "|";
            sCampos += iDiasHabiles + "|";
            // sNombreEsquema is the last segment, even though it is the first member declared in
            // the class.
            sCampos += sNombreEsquema + "|";

            return sCampos;
        }
    }
}
