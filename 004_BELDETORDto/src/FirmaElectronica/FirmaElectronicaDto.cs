namespace BELDETOR.Dto.FirmaElectronica
{
    /// <summary>
    /// Clase de modelo para recibir un objeto Dto en formato JSON (dentro del cuerpo del request).
    /// </summary>    
    public class ValidaCMSRequestDto
    {
        /// <summary>
        /// nombre de la aplicación solicitante
        /// </summary>        
        public string aplicacion { get; set; }

        /// <summary>
        /// identificador del usuario que firma el documento
        /// </summary>        
        public string idUsuario { get; set; }

        /// <summary>
        /// cms que contiene el documento firmado
        /// </summary>        
        public string cms { get; set; }

        /// <summary>
        /// indica si se debe regresar los datos del usuario/documento que firma
        /// </summary>        
        public string[] salida { get; set; }
    }



    /// <summary>
    /// Clase de modelo para dar respuesta en formato JSON desde el servicio 
    /// </summary>    
    public class ValidaCertificadoResponseDto
    {        
        /// <summary>
        /// respuesta de validación sobre el certificado de firma vigente
        /// </summary>     
        public string estado { get; set; }
    }
}
