using System;
namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase de tipo Data Transfer Object
    /// </summary>
    public class AsistenciaDto:AbstractDto
    {
        #region Variables
        /// <summary>
        /// With these defaults a fresh record has consecutive 0, the creation date and time, empty
        /// texts, person type 0 and "not sent".
        /// </summary>
        private int? iconsecutivo = 0;
        private DateTime? dfecha = DateTime.Now;
        private string smesIngreso = "";
        private string scURPNino = "";
        /// <summary>
        /// A plain short, not nullable, so it starts at 0 and StartNullDto cannot clear it.
        /// </summary>
        private short iesManual;
        private string shora = "";
        private short? icveTipoPersona = 0;
        private bool? benviar = false;
        #endregion

        #region Constructores
        /// <summary>
        /// Constructor por default
        /// </summary>
        public  AsistenciaDto () { }

        /// <summary>
        /// Constructor que recibe la clase con todos los parametros
        /// </summary>
        /// <param name="iconsecutivo">valor del consecutivo del registro de asistencia</param>
        /// <param name="fecha">valor indicativo de la fecha</param>
        /// <param name="mesIngreso">valor del mes de ingreso del niño al CENDI</param>
        /// <param name="CURPNino">valor de la CURP del asegurado</param>
        /// <param name="esManual">si el registro de asistencia se hizo de forma manual</param>
        /// <param name="hora">valor de la hora del registro</param>
        /// <param name="cveTipoPersona">valor de la clave del tipo de persona que hizo el registro</param>
        public AsistenciaDto (int iconsecutivo, DateTime fecha, string mesIngreso, string CURPNino, short esManual, string hora, short cveTipoPersona, bool benviar)
        {
            this.iConsecutivo = iconsecutivo;
            this.dFecha = fecha;
            this.sMesIngreso = mesIngreso;
            this.sCURPNino = CURPNino;
            this.iEsManual = esManual;
            this.sHora = hora;
            this.iCveTipoPersona = cveTipoPersona;
            this.bEnviar = benviar;
        }

        /// <summary>
        /// Constructor que recibe un objeto AsistenciaDto
        /// </summary>
        /// <param name="dto">Un objeto del tipo AsistenciaDto</param>
        public AsistenciaDto(AsistenciaDto dto)
        {
            // Copies all eight values; the source must not be null.
            this.iConsecutivo = dto.iConsecutivo;
            this.dFecha = dto.dFecha;
            this.sMesIngreso = dto.sMesIngreso;
            this.sCURPNino = dto.sCURPNino;
            this.iEsManual = dto.iEsManual;
            this.sHora = dto.sHora;
            this.iCveTipoPersona = dto.iCveTipoPersona;
            this.bEnviar = dto.bEnviar;
        }
        #endregion

        #region DTO
        
        #region AsistenciaDto
        /// <summary>
        /// Propiedad entera para obtener o asignar el consecutivo
        /// </summary>
        public int? iConsecutivo
        {
            get { return iconsecutivo; }
            set { iconsecutivo = value; }
        }
        
        /// <summary>
        /// Propiedad DateTime para obtener o asignar la fecha del registro de asistencia
        /// </summary>
        public DateTime? dFecha
        {
            get { return dfecha; }
            set { dfecha = value; }
        }
        
        /// <summary>
        /// Propiedad string para obtener o asignar el mes de ingreso del niño
        /// </summary>
        public string sMesIngreso
        {
            get { return smesIngreso; }
            set { smesIngreso = value; }
        }
        
        /// <summary>
        /// Propiedad string para obtener o asignar la CURP del niño
        /// </summary>
        public string sCURPNino
        {
            get { return scURPNino; }
            set { scURPNino = value; }
        }
        
        /// <summary>
        /// Propiedad short para obtener o asignar el registro de asistencia fué manual
        /// </summary>
        public short iEsManual
        {
            get { return iesManual; }
            set { iesManual = value; }
        }
        
        /// <summary>
        /// Propiedad string para obtener o asignar el valor de la hora del registro de asistencia
        /// </summary>
        public string sHora
        {
            get { return shora; }
            set { shora = value; }
        }
        
        /// <summary>
        /// Propiedad entera para obtener o asignar el valor de la clave de la persona 
        /// </summary>
        public short? iCveTipoPersona
        {
            get { return icveTipoPersona; }
            set { icveTipoPersona = value; }
        }

        /// <summary>
        /// Propiedad booleana para obtener o asignar el valor de la variable benviar.   
        /// </summary>
        public bool? bEnviar
        {
            get { return benviar; }
            set { benviar = value; }
        }
        #endregion
        #endregion

        /// <summary>
        /// Método que muestra toda la traza del objeto AsistenciaDto
        /// </summary>
        /// <returns>Retorna los datos del contenido de un registro en el siguiente orden:
        /// iConsecutivo|dFecha|sMesIngreso|sCURPNino|iEsManual|sHora|iCveTipoPersona|bEnviar.</returns>
        public override string ToString()
        {
            string traza = "";
            traza += base.ToString();
            // Null nullables print empty. The date prints with its time in the current culture,
            // while sHora is kept as separate text.
            traza += iConsecutivo.ToString() + "|";
            traza += dFecha.ToString() + "|";
            traza += sMesIngreso + "|";
            traza += sCURPNino + "|";
            // Printed as a number, so a fresh instance shows 0 here.
            traza += iEsManual.ToString() + "|";
            traza += sHora + "|";
            traza += iCveTipoPersona.ToString() + "|";
            traza += bEnviar.ToString() + "|";
            return traza;
        }
        /// <summary>
        /// Metodo que inicializa un registro en vacio.
        /// </summary>
        public override void StartNullDto()
        {
            // iEsManual is left out because a short cannot hold null; it keeps whatever value it
            // had.
            iConsecutivo = null;
            dFecha = null;
            sMesIngreso = null;
            sCURPNino = null;
            sHora = null;
            iCveTipoPersona = null;
            bEnviar = null;
        }
    }
}
