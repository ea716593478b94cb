using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase de tipo Data Transfer Object
    /// </summary>
    public class BajaDto:AbstractDto
    {
        #region Variables
        /// <summary>
        /// new int?() is a null int?, so a new withdrawal has no consecutive until one is assigned;
        /// all other fields except bEnviar also start null.
        /// </summary>
        private int? iconsecutivo = new int?();
        private string scURPNino;
        private DateTime? dfechaReingreso;
        private DateTime? dfechaBaja;
        private string scveTipoBaja;
        private string scveMotivoBaja;
        private string sobservaciones;
        private bool? benviar = false;
        #endregion

        #region Constructores
        /// <summary>
        /// Constructor por default
        /// </summary>
        public  BajaDto () { }

        /// <summary>
        /// Constructor que recibe la clase con todos los parametros
        /// </summary>
        /// <param name="consecutivo">valor del consecutivo del registro de la baja</param>
        /// <param name="CURPNino">valor de la CURP del niño</param>
        /// <param name="fechaReingreso">valor indicativo de la fecha de reingreso al CENDI</param>
        /// <param name="fechaBaja">valor indicativo de la fecha de baja al CENDI</param>
        /// <param name="cveTipoBaja">valor de la clave del tipo de baja del CENDI</param>
        /// <param name="cveMotivoBaja">valor de la clave del motivo de la baja del CENDI</param>
        /// <param name="observaciones">valor del comentario de la baja del CENDI</param>
        public BajaDto (int consecutivo, string CURPNino, DateTime fechaReingreso, DateTime fechaBaja, string cveTipoBaja, string cveMotivoBaja, string observaciones, bool benviar)
        {
            // Both dates are required here, so a record built this way always has a withdrawal
            // date and a reingreso date.
            this.iConsecutivo = consecutivo;
            this.sCURPNino = CURPNino;
            this.dFechaReingreso = fechaReingreso;
            this.dFechaBaja = fechaBaja;
            this.sCveTipoBaja = cveTipoBaja;
            this.sCveMotivoBaja = cveMotivoBaja;
            this.sObservaciones = observaciones;
            this.bEnviar = benviar;
        }
        /// <summary>
        /// Constructor que recibe un objeto BajaDto
        /// </summary>
        /// <param name="dto">Un objeto del tipo BajaDto</param>
        public BajaDto(BajaDto dto)
        {
            // Copies all eight values; the source must not be null.
            this.iConsecutivo = dto.iConsecutivo;
            this.sCURPNino = dto.sCURPNino;
            this.dFechaReingreso = dto.dFechaReingreso;
            this.dFechaBaja = dto.dFechaBaja;
            this.sCveTipoBaja = dto.sCveTipoBaja;
            this.sCveMotivoBaja = dto.sCveMotivoBaja;
            this.sObservaciones = dto.sObservaciones;
            this.bEnviar = dto.bEnviar;
        }
        #endregion

        #region DTO

        #region BajaDto
        /// <summary>
        /// Propiedad entera para obtener o asignar el consecutivo
        /// </summary>
        public int? iConsecutivo
        {
            get { return iconsecutivo; }
            set { iconsecutivo = value; }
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
        /// Propiedad DateTime para obtener o asignar la fecha de regreso al CENDI
        /// </summary>
        public DateTime? dFechaReingreso
        {
            get { return dfechaReingreso; }
            set { dfechaReingreso = value; }
        }

        /// <summary>
        /// Propiedad DateTime para obtener o asignar la fecha de baja al CENDI
        /// </summary>
        public DateTime? dFechaBaja
        {
            get { return dfechaBaja; }
            set { dfechaBaja = value; }
        }

        /// <summary>
        /// Propiedad string para obtener o asignar la clave del tipo de baja
        /// </summary>
        public string sCveTipoBaja
        {
            get { return scveTipoBaja; }
            set { scveTipoBaja = value; }
        }
        /// <summary>
        /// Propiedad string para obtener o asignar la clave del motivo de baja
        /// </summary>
        public string sCveMotivoBaja
        {
            get { return scveMotivoBaja; }
            set { scveMotivoBaja = value; }
        }

        /// <summary>
        /// Propiedad string para obtener o asignar el comentario de la baja
        /// </summary>
        public string sObservaciones
        {
            get { return sobservaciones; }
            set { sobservaciones = value; }
        }

        /// <summary>
        /// Propiedad booleana para obtener o asignar la bandera que indica si el registro fue enviado o no a central.
        /// </summary>
        public bool? bEnviar
        {
            get { return benviar; }
            set { benviar = value; }
        }
        #endregion
        #endregion

        /// <summary>
        /// Método que muestra toda la traza del objeto BajaDto
        /// </summary>
        /// <returns>Retorna los datos del contenido de un registro en el siguiente orden:
        /// iConsecutivo|sCURPNino|dFechaReingreso|dFechaBaja|sCveTipoBaja|sCveMotivoBaja|sObservaciones|bEnviar.</returns>
        public override string ToString()
        {
            string traza = "";
            traza += base.ToString();
            traza += iConsecutivo.ToString() + "|";
            traza += sCURPNino + "|";
            // Prints only the date part in the current culture's short format; a null date leaves
            // an empty slot, so the output shows two pipes in a row.
            traza += dFechaReingreso?.ToShortDateString() + "|";
            traza += dFechaBaja?.ToShortDateString() + "|";
            traza += sCveTipoBaja + "|";
            traza += sCveMotivoBaja + "|";
            traza += sObservaciones + "|";
            traza += bEnviar.ToString() + "|";
            return traza;
        }
        /// <summary>
        /// Metodo que inicializa un registro a vacio.
        /// </summary>
        public override void StartNullDto()
        {
            // Clears all eight values, including bEnviar, so the record no longer reads as either
            // sent or unsent.
            iConsecutivo = null;
            sCURPNino = null;
            dFechaReingreso = null;
            dFechaBaja = null;
            sCveTipoBaja = null;
            sCveMotivoBaja = null;
            sObservaciones = null;
            bEnviar = null;
        }
    }
}
