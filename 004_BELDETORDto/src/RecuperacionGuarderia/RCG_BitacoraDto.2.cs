using System;

namespace BELDETOR.Dto.RecuperacionGuarderia
{
    /// <summary>
    /// Recovery log entry for one request: state, time, delegation, unit, scheme and locality.
    /// </summary>
    public class RCG_BitacoraDto:AbstractDto
    {
        #region Campos
        /// <summary>
        /// Guid.Empty means no request has been assigned yet.
        /// </summary>
        private Guid gidsolicitud = Guid.Empty;
        private string sestado = "";
        /// <summary>
        /// Defaults to creation time unless a constructor or a caller sets it.
        /// </summary>
        private DateTime dfecha = DateTime.Now;       
        private string scvedelegacion = "";
        private string scvenumeroUnidad = "";       
        private string scveesquema = "";
        private string scvelocalidad = "";     
        #endregion

        #region Constructores

        /// <summary>
        /// Constructor de acceso predeterminado para esta clase. 
        /// </summary>
        /// <returns>una referencia a un objeto nuevo del tipo RCG_BitacoraDto</returns>
        public RCG_BitacoraDto():base()
        {

        }
        /// <summary>
        /// Constructor de acceso publico que pide los valores de la bitacora
        /// </summary>
        /// <returns>una referencia de un nuevo objeto del tipo RCG_BitacoraDto</returns>
        public RCG_BitacoraDto(Guid idsolicitud, string estado, DateTime fecha, string cvedelegacion, string cvenumeroUnidad, string cveesquema, string cvelocalidad)
        {
            // This constructor has no :base() clause, but C# still calls AbstractDto's
            // parameterless constructor implicitly.
            gidsolicitud = idsolicitud;
            sestado = estado;
            dfecha = fecha;
            scvedelegacion = cvedelegacion;
            scvenumeroUnidad = cvenumeroUnidad;
            scveesquema = cveesquema;
            scvelocalidad = cvelocalidad;
        }
        /// <summary>
        /// Constructor de acceso publico que pide como parametro un RCG_BitacoraDto.
        /// </summary>
        /// <returns>una referencia de un nuevo objeto de tipo RCG_BitacoraDto</returns>
        public RCG_BitacoraDto(RCG_BitacoraDto dto)
        {
            // Copies all seven fields from dto; the Guid and DateTime are value types, so they are
            // copied by value.
            gidsolicitud = dto.gidsolicitud;
            sestado = dto.sestado;
            dfecha = dto.dfecha;
            scvedelegacion = dto.scvedelegacion;
            scvenumeroUnidad = dto.scvenumeroUnidad;
            scveesquema = dto.scveesquema;
            scvelocalidad = dto.scvelocalidad;
        }
        #endregion

        #region Propiedades
        public Guid gIdSolicitud
        {
            get { return gidsolicitud; }
            set { gidsolicitud = value; }
        }
        public string sEstado
        {
            get { return sestado; }
            set { sestado = value; }
        }
        public DateTime dFecha
        {
            get { return dfecha; }
            set { dfecha = value; }
        }
        public string sCveDelegacion
        {
            get { return scvedelegacion; }
            set { scvedelegacion = value; }
        }
        public string sCveNumeroUnidad
        {
            get { return scvenumeroUnidad; }
            set { scvenumeroUnidad = value; }
        }
        public string sCveEsquema
        {
            get { return scveesquema; }
            set { scveesquema = value; }
        }
        public string sCveLocalidad
        {
            get { return scvelocalidad; }
            set { scvelocalidad = value; }
        }
        #endregion
    }
}
