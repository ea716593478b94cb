using System;


namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase de tipo Data Transfer Object
    /// </summary>
    public class AseguradoDto:AbstractDto
    {
        #region Variables
        /// <summary>
        /// Text fields start as empty strings, so a new instance traces "" for them; StartNullDto
        /// is the only method here that sets them to null.
        /// </summary>
        private string sapellidoPaterno = "";
        private string snSS = "";
        private string sapellidoMaterno ="";
        private string snombre = "";
        private string scalle = "";
        private string snumeroExterior="";
        private string snumeroInterior="";
        private string scolonia="";
        private string scodigoPostal ="";
        private string scurp ="";
        private string stelefono = "";
        private string sgenero = "";
        /// <summary>
        /// This flag starts null, unlike the other flags; iestatusSINDO, btfoto and iidCatTipoTutor
        /// also start null.
        /// </summary>
        private Boolean? bpuedeDarBaja;
        /// <summary>
        /// Both dates default to the moment the object is built, so an instance whose dates are
        /// never assigned still carries one. Only StartNullDto or an explicit null clears them.
        /// </summary>
        private DateTime? dfechaBajaSINDO = DateTime.Now;
        private string sadscripcion = "";
        private string scorreoElectronico = "";
        private string scveEstadoCivil = "";
        private string scveUnidadMedica = "";
        private string scveParentesco = "";
        private string scveDelegacion = "";
        /// <summary>
        /// Catalogue keys start at 0, not null, until StartNullDto runs.
        /// </summary>
        private short? sicveEstatus = 0;
        private short? sicveMovimiento = 0;
        private short? sicveMunicipio = 0;
        private short? sicveEntidadFederativa = 0;
        /// <summary>
        /// An unset record reads as not verified, not adapted and not sent to central, because
        /// these flags start false.
        /// </summary>
        private Boolean? bverificarDerecho = false;
        private Boolean? badaptacion = false;
        private DateTime? dfechaUltimaVerificacion = DateTime.Now;
        private int? iestatusSINDO;
        private byte[] btfoto;
        private Boolean? benviar = false;
        /// <summary>
        /// Set only through iIdCatTipoTutor; neither constructor, nor the trace, nor StartNullDto
        /// touches it.
        /// </summary>
        private short? iidCatTipoTutor;
        private Boolean? bbecario = false;
        #endregion

        #region Constructores
        /// <summary>
        /// Constructor por default
        /// </summary>
        public  AseguradoDto () { }

        /// <summary>
        /// Constructor que recibe la clase con todos los parametros
        /// </summary>
        /// <param name="apellidoPaterno">valor de apellido paterno del asegurado</param>
        /// <param name="NSS">Número de Seguridad Social</param>
        /// <param name="apellidoMaterno">valor de apellido materno del asegurado</param>
        /// <param name="nombre">valor de nombre del asegurado</param>
        /// <param name="calle">valor de calle del asegurado</param>
        /// <param name="numeroExterior">valor de número exterior del asegurado</param>
        /// <param name="numeroInterior">valor de número interior del asegurado</param>
        /// <param name="colonia">valor de colonia del asegurado</param>
        /// <param name="codigoPostal">valor de código postal del asegurado</param>
        /// <param name="CURP">valor de CURP del asegurado</param>
        /// <param name="telefono">valor de teléfono del asegurado</param>
        /// <param name="genero">valor de género del asegurado</param>
        /// <param name="fechaBajaSINDO">valor de fecha de baja del asegurado</param>
        /// <param name="puedeDarBaja">valor indicativo al asegurado de que puede dar de baja</param>
        /// <param name="adscripcion">valor de adscripción del asegurado</param>
        /// <param name="correoElectronico">valor de correo electrónico del asegurado</param>
        /// <param name="cveEstadoCivil">valor de estado civil del asegurado</param>
        /// <param name="cveUnidadMedica">valor de unidad médica del asegurado</param>
        /// <param name="cveParentesco">valor de parentesco del asegurado</param>
        /// <param name="cveDelegacion">valor de clave de la delegación del asegurado</param>
        /// <param name="cveEstatus">valor indicativo del estatus del asegurado</param>
        /// <param name="cveMovimiento">valor de clave de movimiento del asegurado</param>
        /// <param name="cveMunicipio">valor de clave del municipio del asegurado</param>
        /// <param name="cveEntidadFederativa">valor de la clave de la entidad federativa del asegurado</param>
        /// <param name="verificarDerecho">valor indicativo del estatus que guarda el derecho del asegurado</param>
        /// <param name="adaptacion">Valor bolean de tipo adaptación</param>
        /// <param name="fechaUltimaVerificacion">valor indicativo de la última vez que se actualizó el asegurado</param>
        /// <param name="estatusSINDO">valor indicativo del estatus que guarda el asegurado en SINDO</param>
        /// <param name="foto">Imagen de tipo bytes</param>
        /// <param name="benviar">bandera que indica si un registro fue enviado a central.</param>
        public AseguradoDto (string apellidoPaterno, string NSS, string apellidoMaterno, string nombre, string calle, string numeroExterior, string numeroInterior, string colonia, string codigoPostal,
                            string CURP, string telefono, string genero, DateTime fechaBajaSINDO, bool puedeDarBaja, string adscripcion, string correoElectronico, string cveEstadoCivil,
                            string cveUnidadMedica, string cveParentesco, string cveDelegacion, short cveEstatus, short cveMovimiento, short cveMunicipio, short cveEntidadFederativa, 
                            bool verificarDerecho, bool adaptacion, DateTime fechaUltimaVerificacion, int estatusSINDO, byte[] foto, bool becario, bool benviar)
        {
            // The date, flag and key parameters are non-nullable, so all of them hold a value
            // right after this constructor; strings and the photo may still be null.
            this.sApellidoPaterno = apellidoPaterno; 
            this.sNSS = NSS;
            this.sApellidoMaterno = apellidoMaterno;
            this.sNombre = nombre;
            this.sCalle = calle;
            this.sNumeroExterior = numeroExterior;
            this.sNumeroInterior = numeroInterior;
            this.sColonia = colonia;
            this.sCodigoPostal = codigoPostal;
            this.sCURP = CURP;
            this.sTelefono = telefono;
            this.sGenero = genero;
            this.dFechaBajaSINDO = fechaBajaSINDO;
            this.bPuedeDarBaja = puedeDarBaja;
            this.sAdscripcion = adscripcion;
            this.sCorreoElectronico = correoElectronico;
            this.sCveEstadoCivil = cveEstadoCivil;
            this.sCveUnidadMedica = cveUnidadMedica;
            this.sCveParentesco = cveParentesco;
            this.sCveDelegacion = cveDelegacion;
            this.siCveEstatus = cveEstatus;
            this.siCveMovimiento = cveMovimiento;
            this.siCveMunicipio = cveMunicipio;
            this.siCveEntidadFederativa = cveEntidadFederativa;
            this.bVerificarDerecho = verificarDerecho;
            this.bAdaptacion = adaptacion;
            this.dFechaUltimaVerificacion = fechaUltimaVerificacion;
            this.iEstatusSINDO = estatusSINDO;
            // The photo array is stored by reference, so later changes to the caller's array show
            // through here.
            this.btFoto = foto;
            this.bEnviar = benviar;
        }

        /// <summary>
        /// Constructor que recibe un objeto AseguradoDto
        /// </summary>
        /// <param name="dto">Un objeto del tipo AseguradoDto</param>
        public AseguradoDto(AseguradoDto dto)
        {
            // Copies every field except iIdCatTipoTutor, which stays null in the new instance; the
            // source must not be null.
            this.sApellidoPaterno = dto.sApellidoPaterno;
            this.sNSS = dto.sNSS;
            this.sApellidoMaterno = dto.sApellidoMaterno;
            this.sNombre = dto.sNombre;
            this.sCalle = dto.sCalle;
            this.sNumeroExterior = dto.sNumeroExterior;
            this.sNumeroInterior = dto.sNumeroInterior;
            this.sColonia = dto.sColonia;
            this.sCodigoPostal = dto.sCodigoPostal;
            this.sCURP = dto.sCURP;
            this.sTelefono = dto.sTelefono;
            this.sGenero = dto.sGenero;
            this.dFechaBajaSINDO = dto.dFechaBajaSINDO;
            this.bPuedeDarBaja = dto.bPuedeDarBaja;
            this.sAdscripcion = dto.sAdscripcion;
            this.sCorreoElectronico = dto.sCorreoElectronico;
            this.sCveEstadoCivil = dto.sCveEstadoCivil;
            this.sCveUnidadMedica = dto.sCveUnidadMedica;
            this.sCveParentesco = dto.sCveParentesco;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.siCveEstatus = dto.siCveEstatus;
            this.siCveMovimiento = dto.siCveMovimiento;
            this.siCveMunicipio = dto.siCveMunicipio;
            this.siCveEntidadFederativa = dto.siCveEntidadFederativa;
            this.bVerificarDerecho = dto.bVerificarDerecho;
            this.bAdaptacion = dto.bAdaptacion;
            this.dFechaUltimaVerificacion = dto.dFechaUltimaVerificacion;
            this.iEstatusSINDO = dto.iEstatusSINDO;
            // Both instances share the same photo array, so changing a byte in one is seen by the
            // other.
            this.btFoto = dto.btFoto;
            this.bEnviar = dto.bEnviar;
        }
        #endregion

        #region DTO
        #region AseguradoDto
        /// <summary>
        /// Propiedad String para obtener o asignar el valor de apellido paterno
        /// </summary>
        public string sApellidoPaterno
        {
            get { return sapellidoPaterno; }
            set { sapellidoPaterno = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar el valor de Número de Seguridad Social
        /// </summary>
        public string sNSS
        {
            get { return snSS; }
            set { snSS = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar el valor de apellido materno
        /// </summary>
        public string sApellidoMaterno
        {
            get { return sapellidoMaterno; }
            set { sapellidoMaterno = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar el valor de nombre
        /// </summary>
        public string sNombre
        {
            get { return snombre; }
            set { snombre = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar el valor de la calle
        /// </summary>
        public string sCalle
        {
            get { return scalle; }
            set { scalle = value; }
        }
            
        /// <summary>
        /// Propiedad String para obtener o asignar el valor del número exterior
        /// </summary>
        public string sNumeroExterior
        {
            get { return snumeroExterior; }
            set { snumeroExterior = value; }
        }
        
        /// <summary>
        /// Propiedad String para obtener o asignar el valor del número interior
        /// </summary>
        public string sNumeroInterior
        {
            get { return snumeroInterior; }
            set { snumeroInterior = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar el valor de la colonia
        /// </summary>
        public string sColonia
        {
            get { return scolonia; }
            set { scolonia = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar el valor del código postal
        /// </summary>
        public string sCodigoPostal
        {
            get { return scodigoPostal; }
            set { scodigoPostal = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar el valor de la CURP
        /// </summary>
        public string sCURP
        {
            get { return scurp; }
            set { scurp = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar el valor del teléfono
        /// </summary>
        public string sTelefono
        {
            get { return stelefono; }
            set { stelefono = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar el valor del género
        /// </summary>
        public string sGenero
        {
            get { return sgenero; }
            set { sgenero = value; }
        }

        /// <summary>
        /// Propiedad DateTime para obtener o asignar la fecha de baja sindo
        /// </summary>
        public DateTime? dFechaBajaSINDO
        {
            get { return dfechaBajaSINDO; }
            set { dfechaBajaSINDO = value; }
        }

        /// <summary>
        /// Propiedad Bool para obtener o asignar si puede dar de baja el asegurado
        /// </summary>
        public bool? bPuedeDarBaja
        {
            get { return bpuedeDarBaja; }
            set { bpuedeDarBaja = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar la adscripción
        /// </summary>
        public string sAdscripcion
        {
            get { return sadscripcion; }
            set { sadscripcion = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar el correo electrónico
        /// </summary>
        public string sCorreoElectronico
        {
            get { return scorreoElectronico; }
            set { scorreoElectronico = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar la clave del estado civil
        /// </summary>
        public string sCveEstadoCivil
        {
            get { return scveEstadoCivil; }
            set { scveEstadoCivil = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar la clave de la unidad médica
        /// </summary>
        public string sCveUnidadMedica
        {
            get { return scveUnidadMedica; }
            set { scveUnidadMedica = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar la clave de parentesco
        /// </summary>
        public string sCveParentesco
        {
            get { return scveParentesco; }
            set { scveParentesco = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar la clave de la delegación
        /// </summary>
        public string sCveDelegacion
        {
            get { return scveDelegacion; }
            set { scveDelegacion = value; }
        }

        /// <summary>
        /// Propiedad Short para obtener o asignar la clave de estatus
        /// </summary>
        public short? siCveEstatus
        {
            get { return sicveEstatus; }
            set { sicveEstatus = value; }
        }

        /// <summary>
        /// Propiedad Short para obtener o asignar la clave de movimiento
        /// </summary>
        public short? siCveMovimiento
        {
            get { return sicveMovimiento; }
            set { sicveMovimiento = value; }
        }

        /// <summary>
        /// Propiedad Short para obtener o asignar la clave del municipio
        /// </summary>
        public short? siCveMunicipio
        {
            get { return sicveMunicipio; }
            set { sicveMunicipio = value; }
        }

        /// <summary>
        /// Propiedad Short para obtener o asignar la clave de la entidad federativa
        /// </summary>
        public short? siCveEntidadFederativa
        {
            get { return sicveEntidadFederativa; }
            set { sicveEntidadFederativa = value; }
        }

        /// <summary>
        /// Propiedad Bolean para obtener o asignar la bandera de verificación del derecho
        /// </summary>
        public bool? bVerificarDerecho
        {
            get { return bverificarDerecho; }
            set { bverificarDerecho = value; }
        }

        /// <summary>
        /// Propiedad Bolean para obtener o asignar la bandera de adaptación
        /// </summary>
        public bool? bAdaptacion
        {
            get { return badaptacion; }
            set { badaptacion = value; }
        }
        
        /// <summary>
        /// Propiedad DateTime para obtener o asignar la fecha de la última verificación
        /// </summary>
        public DateTime? dFechaUltimaVerificacion
        {
            get { return dfechaUltimaVerificacion; }
            set { dfechaUltimaVerificacion = value; }
        }

        /// <summary>
        /// Propiedad entero para obtener o asignar el estatus sindo
        /// </summary>
        public int? iEstatusSINDO
        {
            get { return iestatusSINDO; }
            set { iestatusSINDO = value; }
        }
        
        /// <summary>
        /// Propiedad Bytes para obtener o asignar la foto del asegurado
        /// </summary>
        public byte[] btFoto
        {
            get { return btfoto; }
            set { btfoto = value; }
        }
        
        /// <summary>
        /// Propiedad Bolean para obtener o asignar la bandera que indica si un registro fué enviado o no a central
        /// </summary>
        public bool? bEnviar
        {
            get { return benviar; }
            set { benviar = value; }
        }

        /// <summary>
        /// Propiedad entero para obtener o asignar el id del catalogo del tipo de tutor.
        /// </summary>
        public short? iIdCatTipoTutor
        {
            get { return iidCatTipoTutor; }
            set { iidCatTipoTutor = value; }
        }

        public Boolean? bBecario {
            get { return this.bbecario; }
            set { this.bbecario = value; }
        }
        #endregion
        #endregion

        /// <summary>
        /// Método que muestra toda la traza del objeto AseguradoDto
        /// </summary>
        /// <returns>Retorna los datos del contenido de un registro en el siguiente orden:
        /// sApellidoPaterno|sNSS|sApellidoMaterno|sNombre|sCalle|sNumeroExterior|sNumeroInterior|sColonia|sCodigoPostal|sCURP|sTelefono|sGenero|dFechaBajaSINDO|        
        ///   bPuedeDarBaja|sAdscripcion|sCorreoElectronico|sCveEstadoCivil|sCveUnidadMedica|sCveParentesco|sCveDelegacion|siCveEstatus|siCveMovimiento|siCveMunicipio|
        ///   siCveEntidadFederativa|bVerificarDerecho|bAdaptacion|dFechaUltimaVerificacion|iEstatusSINDO|btFoto|bEnviar.</returns>
        public override string ToString()
        {
            // The trace is the reflection dump from AbstractDto followed by each field and a "|",
            // so every value appears twice and the result ends in "|". The reflection part also
            // contains " | ", so splitting on "|" does not yield the fields alone.
            string traza = "";
            traza += base.ToString();
            traza += sApellidoPaterno + "|";
            traza += sNSS + "|";
            traza += sApellidoMaterno + "|";
            traza += sNombre + "|";
            traza += sCalle + "|";
            traza += sNumeroExterior + "|";
            traza += sNumeroInterior + "|";
            traza += sColonia + "|";
            traza += sCodigoPostal + "|";
            traza += sCURP + "|";
            traza += sTelefono + "|";
            traza += sGenero + "|";
            // A null nullable prints as an empty string, which leaves just the "|" for that
            // position. Dates use the current culture's full date and time.
            traza += dFechaBajaSINDO.ToString() + "|";
            traza += bPuedeDarBaja.ToString() + "|";
            traza += sAdscripcion + "|";
            traza += sCorreoElectronico + "|";
            traza += sCveEstadoCivil + "|";
            traza += sCveUnidadMedica + "|";
            traza += sCveParentesco + "|";
            traza += sCveDelegacion + "|";
            // Short keys print as plain numbers: 0 on a fresh instance, empty after StartNullDto.
            traza += siCveEstatus.ToString() + "|";
            traza += siCveMovimiento.ToString() + "|";
            traza += siCveMunicipio.ToString() + "|";
            traza += siCveEntidadFederativa.ToString() + "|";
            traza += bVerificarDerecho.ToString() + "|";
            traza += bAdaptacion.ToString() + "|";
            traza += dFechaUltimaVerificacion.ToString() + "|";
            traza += iEstatusSINDO.ToString() + "|";
            // Prints the array's type name, not its bytes; a null photo gives an empty slot.
            traza += btFoto?.ToString() + "|";
            traza += bEnviar.ToString() + "|";
            return traza;
        }
        /// <summary>
        /// Metodo que inicializa un registro a vacio.
        /// </summary>
        public override void StartNullDto()
        {
            // Every field cleared here is nullable, so afterwards the trace shows empty slots for
            // all of them; iIdCatTipoTutor keeps its value.
            sApellidoPaterno = null;
            sNSS = null;
            sApellidoMaterno = null;
            sNombre = null;
            sCalle = null;
            sNumeroExterior = null;
            sNumeroInterior = null;
            sColonia = null;
            sCodigoPostal = null;
            sCURP = null;
            sTelefono = null;
            sGenero = null;
            dFechaBajaSINDO = null;
            bPuedeDarBaja = null;
            sAdscripcion = null;
            sCorreoElectronico = null;
            sCveEstadoCivil = null;
            sCveUnidadMedica = null;
            sCveParentesco = null;
            sCveDelegacion = null;
            // The cast only gives the null literal a type; assigning null directly clears the
            // value the same way.
            siCveEstatus = (short?)null;
            siCveMovimiento = (short?)null;
            siCveMunicipio = (short?)null;
            siCveEntidadFederativa = (short?)null;
            bVerificarDerecho = null;
            bAdaptacion = null;
            dFechaUltimaVerificacion = null;
            iEstatusSINDO = null;
            btFoto = null;
            bEnviar = null;
            
        }
    }
}
