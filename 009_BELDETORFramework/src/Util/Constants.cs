using System;
using System.Collections;
using System.Collections.Generic;
using System.Configuration;
using System.Text.RegularExpressions;
using BELDETOR.Dto.ControlPoblacion;

namespace BELDETOR.Framework.Util
{
    /// <summary>
    /// The application's globals. The unit's keys and names are filled at start by the code that
    /// loads them (InicioCargaVariablesCmd and the main form); until then they hold the empty
    /// values below. The web-service addresses are settings (appSettings keys named as the
    /// members) and point at this machine when no setting is given.
    /// </summary>
    public static partial class Constants
    {
        #region Unit and session
        public static string gsCveDelegacion = "";
        public static string gsCveNumeroUnidad = "";
        public static string gsCveEsquema = "";
        public static string gsCveLocalidad = "";
        public static string gsDescDelegacion = "";
        public static string gsDescLocalidad = "";
        public static string gsDescUnidad = "";
        public static string gsNombreDirectora = "";
        /// <summary>
        /// The user's name as the statistical reports sign it.
        /// </summary>
        public static string Nombre = "";
        public static string NombreCompleto = "";
        public static int iCveEstatus = 0;
        public static bool gbVersionPilotoPlaCA = false;
        public static bool gbSobreInscripcion = false;
        public static bool gbExistePreescolar = false;
        public static int gnMsgConfirmaAsistencia = 0;
        public static ArrayList gaVacunasOmitidas = new ArrayList();
        /// <summary>
        /// The month being worked on in population control (frmNuevoCambioSala sets it).
        /// </summary>
        public static VariableMesDto dtoVariableMes = new VariableMesDto();

        /// <summary>
        /// The application's folder, ending in a path separator: the report templates and images
        /// are joined to it directly.
        /// </summary>
        public static string gsAppPath = AppDomain.CurrentDomain.BaseDirectory;

        /// <summary>
        /// Date format of the SQL Server language (InicioCargaVariablesCmd: month first for
        /// us_english, day first otherwise).
        /// </summary>
        public static string sFormatoFechaIdiomaServidor = "dd/MM/yyyy";

        /// <summary>
        /// Pause, in milliseconds, after stopping the database service before its files are
        /// touched (frmBackUpBD).
        /// </summary>
        public static int giSleepThread = 3000;
        #endregion

        #region Fixed values
        public const string CADENA_VACIA = "";
        /// <summary>
        /// The registro patronal of a Becario DRARONO tutor, in the form frmAcciones checks (NRP
        /// with its check digit, modality 10) and names as the DRARONO's own (ObtenerRegPatronalDRARONO).
        /// </summary>
        public const string sRegistroPatronalDRARONO = "01051129102";

        /// <summary>
        /// The preschool room ("111") and the special rooms ("112" to "115"), which get no
        /// development evaluations.
        /// </summary>
        public static List<string> salasPreescolaresYEspeciales = new List<string>() { "111", "112", "113", "114", "115" };

        /// <summary>
        /// Excel's alignment constants, for the forms that format sheets through Constants.
        /// </summary>
        public const int xlCenter = -4108;
        public const int xlRight = -4152;
        public const int xlContext = -5002;
        #endregion

        #region Web-service addresses
        public static string gsServerInscripcion = Servidor("gsServerInscripcion", "Inscripcion.asmx");
        public static string gsServerSINDO = Servidor("gsServerSINDO", "Vigencia.asmx");
        public static string gsServerBELDETORSync = Servidor("gsServerBELDETORSync", "BeldetorSyncSmartClient.asmx");
        public static string gsServerReporteEstadistico = Servidor("gsServerReporteEstadistico", "RecepcionEstadistico.asmx");
        public static string gsServerListaAsistencia = Servidor("gsServerListaAsistencia", "RecepcionEstadistico.asmx");
        public static string gsServerIndicadorPersonal = Servidor("gsServerIndicadorPersonal", "RecepcionEstadistico.asmx");
        public static string gsServerSeguriBELDETOR = Servidor("gsServerSeguriBELDETOR", "RecepcionEstadistico.asmx");

        /// <summary>
        /// The appSettings value named clave, or the service on the central-services stand-in of
        /// this machine.
        /// </summary>
        private static string Servidor(string clave, string servicio)
        {
            string valor = ConfigurationManager.AppSettings[clave];
            return String.IsNullOrEmpty(valor) ? "http://127.0.0.1:8090/SIAGC_WS/" + servicio : valor;
        }
        #endregion

        #region Functions
        private static readonly string[] meses = { "Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio",
            "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre" };

        /// <summary>
        /// The name of month 1 to 12: 3 gives "Marzo".
        /// </summary>
        public static string RegresaMes(int mes)
        {
            return meses[mes - 1];
        }

        /// <summary>
        /// The number of the schedule a meal time belongs to, to tell apart the same meal at two
        /// schedules: " 2" for the times of Lactantes_2, Comidas_2, Tran_2 or Normal_2, and "" for
        /// a key outside the catalogue.
        /// </summary>
        public static string PcaDeterminarNumeroHorarioAlimentacion(int iCveHorarioAlimentacion)
        {
            foreach (string nombre in Enum.GetNames(typeof(EPca_HorarioAlimentacion)))
            {
                Match horario = Regex.Match(nombre, "^(Lactantes|Comidas|Tran|Normal)_([0-9])_");
                if (horario.Success && (int)Enum.Parse(typeof(EPca_HorarioAlimentacion), nombre) == iCveHorarioAlimentacion)
                    return " " + horario.Groups[2].Value;
            }
            return "";
        }
        #endregion

        #region Catalogue keys
        // Where two copies of a command use different names for one key, both names are members
        // with one value. These values are the catalogue keys the database must hold.

        /// <summary>
        /// Status of a child, request or insured person (siCveEstatus / iCveEstatus).
        /// </summary>
        public enum EEstatus
        {
            PorInscribir = 1,
            Tramite = 2,
            Inscrito = 3,
            Baja = 4,
            BAJA = Baja,
            VigenciaConDeficienciasDocumentalConGuarderia = 5,
            PERIODORENOVACION = 6
        }

        public enum EstadoNino
        {
            PendienteInscribir = 1,
            EnProceso = 2,
            Inscrito = 3
        }

        public enum EstadoSolicitudInscripcion
        {
            Aceptado = 2,
            PorCorregir = 3
        }

        public enum EEstatusSolicitud
        {
            Extemporaneo = 7
        }

        /// <summary>
        /// Status of a request made on the internet, as the central service returns it.
        /// </summary>
        public enum EEstatusSolicitudInternet
        {
            Pendiente = 1,
            PendienteDeValidacion = Pendiente,
            Disponible = Pendiente,
            PENDIENTE_AZCAPOTZALCO = Pendiente,
            Activa = 2,
            EnProceso = Activa,
            Autorizada = Activa,
            VALIDADO = Activa,
            EnTramite = 3,
            Historica = EnTramite,
            ParaExpedir = EnTramite,
            INSCRITO = EnTramite
        }

        public enum EPrioridad
        {
            UnidadConvenio = 1,
            Sistema = UnidadConvenio,
            MismoCentroTrabajo = 2,
            Hermano = 3,
            HermanoenGuarderia = Hermano,
            Baja = 4,
            BerecariosConSentencia = 5
        }

        public enum EMotivoBaja
        {
            BajaPorFaltasConsecutivas = 3,
            BajaPorProgramacionBajaPorContinuidad = 4,
            BajaPorProgramacionBajaPorLimiteServicio = 7,
            StioEstanciaRemodelacion = 8
        }

        public enum ECredencial
        {
            BAJA = 8
        }

        public enum ETipoEvaluacion
        {
            OPORTUNO = 2,
            EVALUACION_INMEDIATA = OPORTUNO
        }

        public enum eTipoTutor
        {
            A = 1,
            BI = 2
        }

        /// <summary>
        /// Sent to the statistical service as a flag: Guarderia is false.
        /// </summary>
        public enum eTipoEnvioLineaCaptura
        {
            Guarderia = 0
        }

        /// <summary>
        /// Mode of the fingerprint reader; the value is Huella.ProgramMode.Enrolar.
        /// </summary>
        public enum BiometricMode
        {
            Enrollment = 1,
            Enroll = Enrollment
        }

        public enum BiometricSubjectType
        {
            Tutor = 1,
            Autorizado = 2
        }

        /// <summary>
        /// Result code at the head of the fingerprint reader's result text.
        /// </summary>
        public enum EEvento
        {
            OBTENCION_HUELLA_OK = 0,
            CAPTURA_INCORRECTA = 1
        }

        /// <summary>
        /// Diet regimens: 1 and 2 infants, 3 to 5 the three meal plans, 6 and 7 transition, 8 and
        /// 9 normal. All of them may swap meal times.
        /// </summary>
        public enum EPca_CatRegimenAlimenticio
        {
            ALIMENTOS_BASICOS = 1,
            NocturnaCenaVal = ALIMENTOS_BASICOS
        }

        /// <summary>
        /// Meal times of the census (iCveHorarioAlimentacion), in the order of the regimens and of
        /// the parameters of usp_Pca_GenerarMinutasDesarrolladas, keyed as Pca_CensoDao reads them
        /// (the transition regimens' Hidratacion_1 are 64 and 65).
        /// </summary>
        public enum EPca_HorarioAlimentacion
        {
            Lactantes_1_Tomas_1 = 1,
            Lactantes_1_Tomas_2 = 2,
            Lactantes_1_Hidratacion_1 = 3,
            Lactantes_1_Tomas_3 = 4,
            Lactantes_1_Tomas_4 = 5,
            Lactantes_1_Tomas_5 = 6,
            Lactantes_2_Tomas_1 = 7,
            Lactantes_2_Tomas_2 = 8,
            Lactantes_2_Hidratacion_1 = 9,
            Lactantes_2_Tomas_3 = 10,
            Lactantes_2_Tomas_4 = 11,
            Lactantes_2_Tomas_5 = 12,
            Comidas_1_Desayuno = 13,
            Comidas_1_Tomas_1 = 14,
            Comidas_1_Hidratacion_1 = 15,
            Comidas_1_Comida = 16,
            Comidas_1_Tomas_2 = 17,
            Comidas_1_Hidratacion_2 = 18,
            Comidas_1_Tomas_3 = 19,
            Comidas_1_Tomas_4 = 20,
            Comidas_2_Desayuno = 21,
            Comidas_2_Tomas_1 = 22,
            Comidas_2_Hidratacion_1 = 23,
            Comidas_2_Comida = 24,
            Comidas_2_Tomas_2 = 25,
            Comidas_2_Hidratacion_2 = 26,
            Comidas_2_Merienda = 27,
            Comidas_2_Tomas_3 = 28,
            Comidas_2_Tomas_4 = 29,
            Comidas_3_Desayuno = 30,
            Comidas_3_Tomas_1 = 31,
            Comidas_3_Hidratacion_1 = 32,
            Comidas_3_Comida = 33,
            Comidas_3_Tomas_2 = 34,
            Comidas_3_Hidratacion_2 = 35,
            Comidas_3_Merienda = 36,
            Comidas_3_Tomas_3 = 37,
            Comidas_3_Tomas_4 = 38,
            Tran_1_Desayuno = 39,
            Tran_1_Tomas_1 = 40,
            Tran_1_Hidratacion_1 = 64,
            Tran_1_Comida = 41,
            Tran_1_Tomas_2 = 42,
            Tran_1_Hidratacion_2 = 43,
            Tran_1_ComidaRefrigeradas_1 = 44,
            Tran_1_Merienda = 45,
            Tran_1_Tomas_3 = 46,
            Tran_1_ComidaRefrigeradas_2 = 47,
            Tran_2_Desayuno = 48,
            Tran_2_Tomas_1 = 49,
            Tran_2_Hidratacion_1 = 65,
            Tran_2_Comida = 50,
            Tran_2_Tomas_2 = 51,
            Tran_2_Hidratacion_2 = 52,
            Tran_2_ComidaRefrigeradas_1 = 53,
            Tran_2_Merienda = 54,
            Tran_2_Tomas_3 = 55,
            Tran_2_ComidaRefrigeradas_2 = 56,
            Normal_1_Desayuno = 57,
            Normal_1_ComidaMatutina = 58,
            Normal_1_Comida = 59,
            Normal_1_ComidaVespertina = 60,
            Normal_1_ComidasRefrigeradas_1 = 61,
            Normal_1_Merienda = 62,
            Normal_1_ComidasRefrigeradas_2 = 63,
            Normal_2_Desayuno = 66,
            Normal_2_ComidaMatutina = 67,
            Normal_2_Comida = 68,
            Normal_2_ComidaVespertina = 69,
            Normal_2_ComidasRefrigeradas_1 = 70,
            Normal_2_Merienda = 71,
            Normal_2_ComidasRefrigeradas_2 = 72,
            // The same keys under the names the other copy of Pca_MinutaDesarrolladaDao uses,
            // paired through the procedure parameter each one fills.
            Desayuno_Laminados = Lactantes_1_Tomas_1,
            Desayuno_Hidratado = Lactantes_1_Tomas_2,
            Desayuno_Fresco = Lactantes_1_Hidratacion_1,
            Desayuno_Suple_Vespertino_1 = Lactantes_1_Tomas_3,
            Desayuno_Suple_Vespertino_2 = Lactantes_1_Tomas_4,
            Desayuno_Suple_Terapeutico = Lactantes_1_Tomas_5,
            Refrigerio_Refrigerio_Desayuno = Lactantes_2_Tomas_1,
            Refrigerio_Refrigerio_Desayuno_Hidratado = Lactantes_2_Tomas_2,
            Refrigerio_Refrigerio_Desayuno_Fresco = Lactantes_2_Hidratacion_1,
            Refrigerio_Refrigerio_Matutino = Lactantes_2_Tomas_3,
            Refrigerio_Refrigerio_Vespertino1 = Lactantes_2_Tomas_4,
            Refrigerio_Refrigerio_Vespertino2 = Lactantes_2_Tomas_5,
            Comida_Desayuno = Comidas_1_Desayuno,
            Comida_Desayuno_Laminados = Comidas_1_Tomas_1,
            Comida_Desayuno_Fresco = Comidas_1_Hidratacion_1,
            Comida_Comida = Comidas_1_Comida,
            Comida_Comida_Laminados = Comidas_1_Tomas_2,
            Comida_Comida_Fresco = Comidas_1_Hidratacion_2,
            Comida_Comida_Hidratado = Comidas_1_Tomas_3,
            Comida_Cena = Comidas_1_Tomas_4,
            Comida_Suple_Vespertino_2 = Comidas_2_Desayuno,
            Comida_Suple_Terapeutico = Comidas_2_Tomas_1,
            Comida_Comida_y_Hortaliza = Comidas_2_Hidratacion_1,
            Comida_Comida_y_Compota = Comidas_2_Comida,
            Comida_Refrigerio_Comida_y_Hortaliza = Comidas_2_Tomas_2,
            Comida_Suple_Refrigerio_Comida_y_Hortaliza = Comidas_2_Hidratacion_2,
            Comida_Suple_Refrigerio_Comida_y_Compota = Comidas_2_Merienda,
            Comida_Suple_Refrigerio_Comida_y_Hortaliza_Laminados = Comidas_2_Tomas_3,
            Comida_Suple_Refrigerio_Comida_y_Hortaliza_Hidratado = Comidas_2_Tomas_4,
            Comida_Complemento3_Desayuno = Comidas_3_Desayuno,
            Comida_Complemento3_Desayuno_Laminados = Comidas_3_Tomas_1,
            Comida_Complemento3_Desayuno_Fresco = Comidas_3_Hidratacion_1,
            Comida_Complemento3_Comida = Comidas_3_Comida,
            Comida_Complemento3_Comida_Laminados = Comidas_3_Tomas_2,
            Comida_Complemento3_Comida_Fresco = Comidas_3_Hidratacion_2,
            Comida_Complemento3_Comida_Hidratado = Comidas_3_Merienda,
            Comida_Complemento3_Suple_1 = Comidas_3_Tomas_3,
            Comida_Complemento3_Suple_2 = Comidas_3_Tomas_4,
            Comida_Terapeutico_Desayuno = Tran_1_Desayuno,
            Comida_Terapeutico_Desayuno_Laminados = Tran_1_Tomas_1,
            Comida_Terapeutico_Desayuno_Fresco = Tran_1_Hidratacion_1,
            Comida_Terapeutico_Comida = Tran_1_Comida,
            Comida_Terapeutico_Comida_Laminados = Tran_1_Tomas_2,
            Comida_Terapeutico_Comida_Fresco = Tran_1_Hidratacion_2,
            Comida_Terapeutico_Comida_ColRef1 = Tran_1_ComidaRefrigeradas_1,
            Comida_Terapeutico_Comida_Hidratado = Tran_1_Merienda,
            Comida_Terapeutico_Suple_1 = Tran_1_Tomas_3,
            Comida_Terapeutico_Suple_1_ColRef2 = Tran_1_ComidaRefrigeradas_2,
            Refrigerio_Terapeutico_Refrigerio_Desayuno = Tran_2_Desayuno,
            Refrigerio_Terapeutico_Refrigerio_Desayuno_Laminados = Tran_2_Tomas_1,
            Refrigerio_Terapeutico_Refrigerio_Desayuno_Fresco = Tran_2_Hidratacion_1,
            Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida = Tran_2_Comida,
            Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_Laminados = Tran_2_Tomas_2,
            Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_Fresco = Tran_2_Hidratacion_2,
            Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_ColRef1 = Tran_2_ComidaRefrigeradas_1,
            Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_Hidratado = Tran_2_Merienda,
            Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_Suple_1 = Tran_2_Tomas_3,
            Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_Suple_1_ColRef2 = Tran_2_ComidaRefrigeradas_2,
            Normal_Desayuno = Normal_1_Desayuno,
            Normal_Desayuno_Materno = Normal_1_ComidaMatutina,
            Normal_Colacion = Normal_1_Comida,
            Normal_Ves_Supl_1_Colacion = Normal_1_ComidaVespertina,
            Normal_Desayuno_ColRef1 = Normal_1_ComidasRefrigeradas_1,
            Normal_Desayuno_Hidratado = Normal_1_Merienda,
            Normal_Ves_Supl_1_Colacion_ColRef2 = Normal_1_ComidasRefrigeradas_2,
            Normal_Ves_Supl_2_Desayuno = Normal_2_Desayuno,
            Normal_Ves_Supl_2_Desayuno_Materno = Normal_2_ComidaMatutina,
            Normal_Ves_Supl_2_Colacion = Normal_2_Comida,
            Normal_Ves_Supl_2_Colacion_Vespertino = Normal_2_ComidaVespertina,
            Normal_Ves_Supl_2_Desayuno_ColRef1 = Normal_2_ComidasRefrigeradas_1,
            Normal_Ves_Supl_2_Desayuno_Hidratado = Normal_2_Merienda,
            Normal_Ves_Supl_2_Colacion_ColRef2 = Normal_2_ComidasRefrigeradas_2
        }
        #endregion
    }
}
