namespace IxdeVio.Web.Service.wsRecepcionEstadistico {
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://guarderias.example/webservices")]
    public class ListaAsistenciaDto {
        
        private string cveNumeroSalaField;
        
        private string cveTurnoField;
        
        private string tipoAsistenciaField;
        
        private string cURPNinoField;
        
        private System.DateTime fechaInscripcionField;
        
        private System.DateTime fechaField;
        
        private bool esAseguradoDRARONOField;
        
        private string salaAnteriorField;
        
        private string horaEntradaField;
        
        private short cveTipoPersonaEntradaField;
        
        private short esManualEntradaField;
        
        private string cvePersonaAutorizadaEntradaField;
        
        private string horaSalidaField;
        
        private short cveTipoPersonaSalidaField;
        
        private short esManualSalidaField;
        
        private string cvePersonaAutorizadaSalidaField;
        
        private decimal factorNinoField;
        
        private System.Nullable<short> tipoTutorInicioField;
        
        private System.Nullable<short> tipoTutorFinalField;
        
        private System.Nullable<System.DateTime> fechaCambioTipoTutorField;
        
        private System.Nullable<bool> continuidadInicioField;
        
        private System.Nullable<bool> continuidadFinalField;
        
        private System.Nullable<System.DateTime> fechaContinuidadField;
        
        /// <remarks/>
        public string CveNumeroSala {
            get {
                return this.cveNumeroSalaField;
            }
            set {
                this.cveNumeroSalaField = value;
            }
        }
        
        /// <remarks/>
        public string CveTurno {
            get {
                return this.cveTurnoField;
            }
            set {
                this.cveTurnoField = value;
            }
        }
        
        /// <remarks/>
        public string TipoAsistencia {
            get {
                return this.tipoAsistenciaField;
            }
            set {
                this.tipoAsistenciaField = value;
            }
        }
        
        /// <remarks/>
        public string CURPNino {
            get {
                return this.cURPNinoField;
            }
            set {
                this.cURPNinoField = value;
            }
        }
        
        /// <remarks/>
        public System.DateTime FechaInscripcion {
            get {
                return this.fechaInscripcionField;
            }
            set {
                this.fechaInscripcionField = value;
            }
        }
        
        /// <remarks/>
        public System.DateTime Fecha {
            get {
                return this.fechaField;
            }
            set {
                this.fechaField = value;
            }
        }
        
        /// <remarks/>
        public bool EsAseguradoDRARONO {
            get {
                return this.esAseguradoDRARONOField;
            }
            set {
                this.esAseguradoDRARONOField = value;
            }
        }
        
        /// <remarks/>
        public string SalaAnterior {
            get {
                return this.salaAnteriorField;
            }
            set {
                this.salaAnteriorField = value;
            }
        }
        
        /// <remarks/>
        public string HoraEntrada {
            get {
                return this.horaEntradaField;
            }
            set {
                this.horaEntradaField = value;
            }
        }
        
        /// <remarks/>
        public short CveTipoPersonaEntrada {
            get {
                return this.cveTipoPersonaEntradaField;
            }
            set {
                this.cveTipoPersonaEntradaField = value;
            }
        }
        
        /// <remarks/>
        public short EsManualEntrada {
            get {
                return this.esManualEntradaField;
            }
            set {
                this.esManualEntradaField = value;
            }
        }
        
        /// <remarks/>
        public string CvePersonaAutorizadaEntrada {
            get {
                return this.cvePersonaAutorizadaEntradaField;
            }
            set {
                this.cvePersonaAutorizadaEntradaField = value;
            }
        }
        
        /// <remarks/>
        public string HoraSalida {
            get {
                return this.horaSalidaField;
            }
            set {
                this.horaSalidaField = value;
            }
        }
        
        /// <remarks/>
        public short CveTipoPersonaSalida {
            get {
                return this.cveTipoPersonaSalidaField;
            }
            set {
                this.cveTipoPersonaSalidaField = value;
            }
        }
        
        /// <remarks/>
        public short EsManualSalida {
            get {
                return this.esManualSalidaField;
            }
            set {
                this.esManualSalidaField = value;
            }
        }
        
        /// <remarks/>
        public string CvePersonaAutorizadaSalida {
            get {
                return this.cvePersonaAutorizadaSalidaField;
            }
            set {
                this.cvePersonaAutorizadaSalidaField = value;
            }
        }
        
        /// <remarks/>
        public decimal FactorNino {
            get {
                return this.factorNinoField;
            }
            set {
                this.factorNinoField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> TipoTutorInicio {
            get {
                return this.tipoTutorInicioField;
            }
            set {
                this.tipoTutorInicioField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> TipoTutorFinal {
            get {
                return this.tipoTutorFinalField;
            }
            set {
                this.tipoTutorFinalField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> FechaCambioTipoTutor {
            get {
                return this.fechaCambioTipoTutorField;
            }
            set {
                this.fechaCambioTipoTutorField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<bool> ContinuidadInicio {
            get {
                return this.continuidadInicioField;
            }
            set {
                this.continuidadInicioField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<bool> ContinuidadFinal {
            get {
                return this.continuidadFinalField;
            }
            set {
                this.continuidadFinalField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> FechaContinuidad {
            get {
                return this.fechaContinuidadField;
            }
            set {
                this.fechaContinuidadField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://guarderias.example/webservices")]
    public class ReporteEstadisticoDto {
        
        private int anioField;
        
        private int mesField;
        
        private int diasLaboradosField;
        
        private string cveTipoMovimientoField;
        
        private int aseguradosMadresField;
        
        private int aseguradosPadresField;
        
        private int madresDRARONOField;
        
        private int padresDRARONOField;
        
        private string cveNumeroSalaField;
        
        private int capacidadInstaladaField;
        
        private int poblacionMesAnteriorField;
        
        private int ninosEntranField;
        
        private int ninosSalenField;
        
        private string mesAnteriorField;
        
        private int aseguradosField;
        
        private int usuariosAseguradosField;
        
        private int ninosField;
        
        private int totalDraronoField;
        
        private int solicitudesAseguradosField;
        
        private int solicitudesDraronoField;

        private int faltasJustificadasField;

        private string mesSiguienteField;

        private int poblacionNinosField;

        private int poblacionNinasField;

        private int poblacionFinMesField;

        private int asistenciasField;

        private int promedioDiarioAsistenciasField;

        private int alInicioMesField;

        private int duranteMesField;

        private int totalInscripcionesField;

        private int retirosLimiteEdadField;

        private int retirosOtrasCausasField;

        private int totalRetirosField;

        private int diasPorSalaField;

        private int faltasInjustificadasField;

        private int totalFaltasField;

        private int ninosAseguradasField;

        private int ninosDRARONOField;

        private decimal factorSalaField;

        private System.DateTime fechaUltimoDiaServicioField;

        private int totalSolicitudesPendientesField;

        private int solicitudesTramiteField;

        private int becadosSEPField;

        private int dispAutorizadaField;

        private int dispSugeridaField;

        private int diasHabilesField;

        private System.Nullable<int> ninosBecariosDRARONOField;

        private System.Nullable<int> ninosContinuidadField;

        private System.Nullable<int> totalNinosField;

        private System.Nullable<int> solicitudesBecariosDRARONOField;

        private System.Nullable<int> madresBecariosDRARONOField;

        private System.Nullable<int> padresBecariosDRARONOField;

        private System.Nullable<int> madresContinuidadField;

        private System.Nullable<int> padresContinuidadField;

        private short idTipoEstadisticoField;
        
        /// <remarks/>
        public int Anio {
            get {
                return this.anioField;
            }
            set {
                this.anioField = value;
            }
        }
        
        /// <remarks/>
        public int Mes {
            get {
                return this.mesField;
            }
            set {
                this.mesField = value;
            }
        }
        
        /// <remarks/>
        public int DiasLaborados {
            get {
                return this.diasLaboradosField;
            }
            set {
                this.diasLaboradosField = value;
            }
        }
        
        /// <remarks/>
        public string CveTipoMovimiento {
            get {
                return this.cveTipoMovimientoField;
            }
            set {
                this.cveTipoMovimientoField = value;
            }
        }
        
        /// <remarks/>
        public int AseguradosMadres {
            get {
                return this.aseguradosMadresField;
            }
            set {
                this.aseguradosMadresField = value;
            }
        }
        
        /// <remarks/>
        public int AseguradosPadres {
            get {
                return this.aseguradosPadresField;
            }
            set {
                this.aseguradosPadresField = value;
            }
        }
        
        /// <remarks/>
        public int MadresDRARONO {
            get {
                return this.madresDRARONOField;
            }
            set {
                this.madresDRARONOField = value;
            }
        }
        
        /// <remarks/>
        public int PadresDRARONO {
            get {
                return this.padresDRARONOField;
            }
            set {
                this.padresDRARONOField = value;
            }
        }
        
        /// <remarks/>
        public string CveNumeroSala {
            get {
                return this.cveNumeroSalaField;
            }
            set {
                this.cveNumeroSalaField = value;
            }
        }
        
        /// <remarks/>
        public int CapacidadInstalada {
            get {
                return this.capacidadInstaladaField;
            }
            set {
                this.capacidadInstaladaField = value;
            }
        }
        
        /// <remarks/>
        public int PoblacionMesAnterior {
            get {
                return this.poblacionMesAnteriorField;
            }
            set {
                this.poblacionMesAnteriorField = value;
            }
        }
        
        /// <remarks/>
        public int NinosEntran {
            get {
                return this.ninosEntranField;
            }
            set {
                this.ninosEntranField = value;
            }
        }
        
        /// <remarks/>
        public int NinosSalen {
            get {
                return this.ninosSalenField;
            }
            set {
                this.ninosSalenField = value;
            }
        }
        
        /// <remarks/>
        public string MesAnterior {
            get {
                return this.mesAnteriorField;
            }
            set {
                this.mesAnteriorField = value;
            }
        }
        
        /// <remarks/>
        public int Asegurados {
            get {
                return this.aseguradosField;
            }
            set {
                this.aseguradosField = value;
            }
        }
        
        /// <remarks/>
        public int UsuariosAsegurados {
            get {
                return this.usuariosAseguradosField;
            }
            set {
                this.usuariosAseguradosField = value;
            }
        }
        
        /// <remarks/>
        public int Ninos {
            get {
                return this.ninosField;
            }
            set {
                this.ninosField = value;
            }
        }
        
        /// <remarks/>
        public int TotalDrarono {
            get {
                return this.totalDraronoField;
            }
            set {
                this.totalDraronoField = value;
            }
        }
        
        /// <remarks/>
        public int SolicitudesAsegurados {
            get {
                return this.solicitudesAseguradosField;
            }
            set {
                this.solicitudesAseguradosField = value;
            }
        }
        
        /// <remarks/>
        public int SolicitudesDrarono {
            get {
                return this.solicitudesDraronoField;
            }
            set {
                this.solicitudesDraronoField = value;
            }
        }

        /// <remarks/>
        public int FaltasJustificadas {
            get {
                return this.faltasJustificadasField;
            }
            set {
                this.faltasJustificadasField = value;
            }
        }

        /// <remarks/>
        public string MesSiguiente {
            get {
                return this.mesSiguienteField;
            }
            set {
                this.mesSiguienteField = value;
            }
        }

        /// <remarks/>
        public int PoblacionNinos {
            get {
                return this.poblacionNinosField;
            }
            set {
                this.poblacionNinosField = value;
            }
        }

        /// <remarks/>
        public int PoblacionNinas {
            get {
                return this.poblacionNinasField;
            }
            set {
                this.poblacionNinasField = value;
            }
        }

        /// <remarks/>
        public int PoblacionFinMes {
            get {
                return this.poblacionFinMesField;
            }
            set {
                this.poblacionFinMesField = value;
            }
        }

        /// <remarks/>
        public int Asistencias {
            get {
                return this.asistenciasField;
            }
            set {
                this.asistenciasField = value;
            }
        }

        /// <remarks/>
        public int PromedioDiarioAsistencias {
            get {
                return this.promedioDiarioAsistenciasField;
            }
            set {
                this.promedioDiarioAsistenciasField = value;
            }
        }

        /// <remarks/>
        public int AlInicioMes {
            get {
                return this.alInicioMesField;
            }
            set {
                this.alInicioMesField = value;
            }
        }

        /// <remarks/>
        public int DuranteMes {
            get {
                return this.duranteMesField;
            }
            set {
                this.duranteMesField = value;
            }
        }

        /// <remarks/>
        public int TotalInscripciones {
            get {
                return this.totalInscripcionesField;
            }
            set {
                this.totalInscripcionesField = value;
            }
        }

        /// <remarks/>
        public int RetirosLimiteEdad {
            get {
                return this.retirosLimiteEdadField;
            }
            set {
                this.retirosLimiteEdadField = value;
            }
        }

        /// <remarks/>
        public int RetirosOtrasCausas {
            get {
                return this.retirosOtrasCausasField;
            }
            set {
                this.retirosOtrasCausasField = value;
            }
        }

        /// <remarks/>
        public int TotalRetiros {
            get {
                return this.totalRetirosField;
            }
            set {
                this.totalRetirosField = value;
            }
        }

        /// <remarks/>
        public int DiasPorSala {
            get {
                return this.diasPorSalaField;
            }
            set {
                this.diasPorSalaField = value;
            }
        }

        /// <remarks/>
        public int FaltasInjustificadas {
            get {
                return this.faltasInjustificadasField;
            }
            set {
                this.faltasInjustificadasField = value;
            }
        }

        /// <remarks/>
        public int TotalFaltas {
            get {
                return this.totalFaltasField;
            }
            set {
                this.totalFaltasField = value;
            }
        }

        /// <remarks/>
        public int NinosAseguradas {
            get {
                return this.ninosAseguradasField;
            }
            set {
                this.ninosAseguradasField = value;
            }
        }

        /// <remarks/>
        public int NinosDRARONO {
            get {
                return this.ninosDRARONOField;
            }
            set {
                this.ninosDRARONOField = value;
            }
        }

        /// <remarks/>
        public decimal FactorSala {
            get {
                return this.factorSalaField;
            }
            set {
                this.factorSalaField = value;
            }
        }

        /// <remarks/>
        public System.DateTime FechaUltimoDiaServicio {
            get {
                return this.fechaUltimoDiaServicioField;
            }
            set {
                this.fechaUltimoDiaServicioField = value;
            }
        }

        /// <remarks/>
        public int TotalSolicitudesPendientes {
            get {
                return this.totalSolicitudesPendientesField;
            }
            set {
                this.totalSolicitudesPendientesField = value;
            }
        }

        /// <remarks/>
        public int SolicitudesTramite {
            get {
                return this.solicitudesTramiteField;
            }
            set {
                this.solicitudesTramiteField = value;
            }
        }

        /// <remarks/>
        public int BecadosSEP {
            get {
                return this.becadosSEPField;
            }
            set {
                this.becadosSEPField = value;
            }
        }

        /// <remarks/>
        public int DispAutorizada {
            get {
                return this.dispAutorizadaField;
            }
            set {
                this.dispAutorizadaField = value;
            }
        }

        /// <remarks/>
        public int DispSugerida {
            get {
                return this.dispSugeridaField;
            }
            set {
                this.dispSugeridaField = value;
            }
        }

        /// <remarks/>
        public int DiasHabiles {
            get {
                return this.diasHabilesField;
            }
            set {
                this.diasHabilesField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<int> NinosBecariosDRARONO {
            get {
                return this.ninosBecariosDRARONOField;
            }
            set {
                this.ninosBecariosDRARONOField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<int> NinosContinuidad {
            get {
                return this.ninosContinuidadField;
            }
            set {
                this.ninosContinuidadField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<int> TotalNinos {
            get {
                return this.totalNinosField;
            }
            set {
                this.totalNinosField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<int> SolicitudesBecariosDRARONO {
            get {
                return this.solicitudesBecariosDRARONOField;
            }
            set {
                this.solicitudesBecariosDRARONOField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<int> MadresBecariosDRARONO {
            get {
                return this.madresBecariosDRARONOField;
            }
            set {
                this.madresBecariosDRARONOField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<int> PadresBecariosDRARONO {
            get {
                return this.padresBecariosDRARONOField;
            }
            set {
                this.padresBecariosDRARONOField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<int> MadresContinuidad {
            get {
                return this.madresContinuidadField;
            }
            set {
                this.madresContinuidadField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<int> PadresContinuidad {
            get {
                return this.padresContinuidadField;
            }
            set {
                this.padresContinuidadField = value;
            }
        }

        /// <remarks/>
        public short IdTipoEstadistico {
            get {
                return this.idTipoEstadisticoField;
            }
            set {
                this.idTipoEstadisticoField = value;
            }
        }
    }


    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://guarderias.example/webservices")]
    public class ConfirmacionInicioProceso {
        
        private string idProcesoField;
        
        private string folioField;
        
        /// <remarks/>
        public string IdProceso {
            get {
                return this.idProcesoField;
            }
            set {
                this.idProcesoField = value;
            }
        }
        
        /// <remarks/>
        public string Folio {
            get {
                return this.folioField;
            }
            set {
                this.folioField = value;
            }
        }
    }
}
