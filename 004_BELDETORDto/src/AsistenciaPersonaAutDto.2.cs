using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase de tipo Data Transfer Object
    /// </summary>
    public class AsistenciaPersonaAutDto:AbstractDto
    {
        #region Variables
        /// <summary>
        /// All fields start null, so a default instance traces as empty slots until they are
        /// assigned.
        /// </summary>
        private string smesIngreso;
        private DateTime? dfecha;
        private string scURPNino;
        private int? iconsecutivo;
        private string scvePersonaAutorizada;
        #endregion

        #region Constructores
        /// <summary>
        /// Constructor por default
        /// </summary>
        public  AsistenciaPersonaAutDto () { }

        /// <summary>
        /// Constructor que recibe la clase con todos los parametros
        /// </summary>
        /// <param name="mesIngreso">valor del mes de ingreso al CENDI</param>
        /// <param name="fecha">valor indicativo de la fecha</param>
        /// <param name="CURPNino">valor de la CURP del niño</param>
        /// <param name="consecutivo">valor del consecutivo del registro</param>
        /// <param name="cvePersonaAutorizada">valor de la clave de la persona autorizada</param>
        public AsistenciaPersonaAutDto (string mesIngreso, DateTime fecha, string CURPNino, int consecutivo, string cvePersonaAutorizada)
        {
            // The date and consecutive parameters are non-nullable, so both always hold values
            // after this constructor.
            this.sMesIngreso = mesIngreso;
            this.dFecha = fecha;
            this.sCURPNino = CURPNino;
            this.iConsecutivo = consecutivo;
            this.sCvePersonaAutorizada = cvePersonaAutorizada;
        }
        /// <summary>
        /// Constructor que recibe un objeto AsistenciaPersonaAutDto
        /// </summary>
        /// <param name="dto">Un objeto del tipo AsistenciaPersonaAutDto</param>
        public AsistenciaPersonaAutDto(AsistenciaPersonaAutDto dto)
        {
            // Copies field by field; the source must not be null.
            this.sMesIngreso = dto.sMesIngreso;
            this.dFecha = dto.dFecha;
            this.sCURPNino = dto.sCURPNino;
            this.iConsecutivo = dto.iConsecutivo;
            this.sCvePersonaAutorizada = dto.sCvePersonaAutorizada;
        }
        #endregion

        #region DTO
        #region AsistenciaPersonaAutDto
        /// <summary>
        /// Propiedad String para obtener o asignar el valor del mes de ingreso al CENDI
        /// </summary>
        public string sMesIngreso
        {
            get { return smesIngreso; }
            set { smesIngreso = value; }
        }

        /// <summary>
        /// Propiedad DateTime para obtener o asignar la fecha
        /// </summary>
        public DateTime? dFecha
        {
            get { return dfecha; }
            set { dfecha = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar la CURP del niño
        /// </summary>
        public string sCURPNino
        {
            get { return scURPNino; }
            set { scURPNino = value; }
        }

        /// <summary>
        /// Propiedad entera para obtener o asignar el consecutivo del registro
        /// </summary>
        public int? iConsecutivo
        {
            get { return iconsecutivo; }
            set { iconsecutivo = value; }
        }

       /// <summary>
       /// Propiedad String para obtener o asignar la clave de la persona autorizada
       /// </summary> 
        public string sCvePersonaAutorizada
        {
            get { return scvePersonaAutorizada; }
            set { scvePersonaAutorizada = value; }
        }
        #endregion
        #endregion

        /// <summary>
        /// Método que muestra toda la traza del objeto AsistenciaPersonaAutDto
        /// </summary>
        /// <returns>Retorna los datos del contenido de un registro en el siguiente orden:
        /// sMesIngreso|dFecha|sCURPNino|iConsecutivo|sCvePersonaAutorizada.</returns>
        public override string ToString()
        {
            string traza = "";
            traza += base.ToString();
            traza += sMesIngreso + "|";
            // A null date or consecutive prints as an empty string; a set date uses the current
            // culture's full date and time.
            traza += dFecha.ToString() + "|";
            traza += sCURPNino + "|";
            traza += iConsecutivo.ToString() + "|";
            traza += sCvePersonaAutorizada + "|";
            return traza;
        }
        /// <summary>
        /// Metodo que inicializa una registro a vacio
        /// </summary>
        public override void StartNullDto()
        {
            // Clears every field, so the trace then shows five empty slots after the reflection
            // part.
            sMesIngreso = null;
            dFecha = null;
            sCURPNino = null;
            iConsecutivo = null;
            sCvePersonaAutorizada = null;
        }
    }
}
