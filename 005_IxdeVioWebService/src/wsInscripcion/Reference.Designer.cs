#pragma warning disable 1591

namespace IxdeVio.Web.Service.wsInscripcion {
    using System.Xml.Serialization;
    using System.Web.Services.Protocols;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")]
    public delegate void ConfirmaSolicitudDescargadaCompletedEventHandler(object sender, ConfirmaSolicitudDescargadaCompletedEventArgs e);
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.8.3752.0")]
    public delegate void ConsultaBecarioCompletedEventHandler(object sender, ConsultaBecarioCompletedEventArgs e);
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.8.3752.0")]
    public delegate void DescargaSolicitudesCompletedEventHandler(object sender, DescargaSolicitudesCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.8.3752.0")]
    public delegate void EnviaCorreoLiberaEspacioSalaCompletedEventHandler(object sender, EnviaCorreoLiberaEspacioSalaCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.8.3752.0")]
    public delegate void EnviaCorreoSolicitudTramiteInscripcionCompletedEventHandler(object sender, EnviaCorreoSolicitudTramiteInscripcionCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.8.3752.0")]
    public delegate void ObtenerSolicitudesNinoBajasCompletedEventHandler(object sender, ObtenerSolicitudesNinoBajasCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.8.3752.0")]
    public delegate void ObtenerSolicitudesNinoCompletedEventHandler(object sender, ObtenerSolicitudesNinoCompletedEventArgs e);
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.8.3752.0")]
    public delegate void RecibeBajaUnidadCompletedEventHandler(object sender, RecibeBajaUnidadCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.8.3752.0")]
    public delegate void RecibirDisponibilidadSalasCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.8.3752.0")]
    public delegate void RegistrarEnvioCorreoBitacoraCompletedEventHandler(object sender, RegistrarEnvioCorreoBitacoraCompletedEventArgs e);
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.8.3752.0")]
    public delegate void ReubicacionDerivadoQuejaCompletedEventHandler(object sender, ReubicacionDerivadoQuejaCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.8.3752.0")]
    public delegate void ReubicacionMenorInscritoCompletedEventHandler(object sender, ReubicacionMenorInscritoCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.8.3752.0")]
    public delegate void ReubicacionSolicitudTramiteCompletedEventHandler(object sender, ReubicacionSolicitudTramiteCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.8.3752.0")]
    public delegate void SalasDisponibilidadLugaresCompletedEventHandler(object sender, SalasDisponibilidadLugaresCompletedEventArgs e);
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.8.3752.0")]
    public delegate void TiempoServidorCompletedEventHandler(object sender, TiempoServidorCompletedEventArgs e);
}

#pragma warning restore 1591
