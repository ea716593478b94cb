using System;


namespace BELDETOR.Dto.HuellaDigital
{
    /// <summary>
    /// Describes la transferencia de datos para el objeto AseguradoPersonaAut
    /// </summary>
    public class AseguradoPersonaAutDto : AbstractDto
    {
       /// <summary>
        /// Foto
       /// </summary>
        private byte[] bfoto;
        /// <summary>
        /// CURP
        /// </summary>
        private string scurp = "";
        /// <summary>
        /// Apellido Paterno
        /// </summary>
        private string sapellidoPaterno = "";
        /// <summary>
        /// Apellido Materno
        /// </summary>
        private string sapellidoMaterno = "";
        /// <summary>
        /// Nombre
        /// </summary>
        private string snombre = "";
        /// <summary>
        /// Clave Tipo Persona
        /// </summary>
        private int icvetipoPersona = 0;
        /// <summary>
        /// descripcion
        /// </summary>
        private string sdescripcion = "";
        /// <summary>
        /// Fecha de Nacimiento
        /// </summary>
        private DateTime dfecNacimiento = DateTime.Now;
        /// <summary>
        /// Fecha de Inscripción
        /// </summary>
        private DateTime dfecInscripcion = DateTime.Now;
        /// <summary>
        /// NSS
        /// </summary>
        private string sNss = "";
        /// <summary>
        /// Genero
        /// </summary>
        private string sgenero = "";
        /// <summary>
        /// Clave Estatus
        /// </summary>
        private int iveestatus = 0;        
        /// <summary>
        /// Numero de Modificación
        /// </summary>
        private int inumModificacion = 0;
        /// <summary>
        /// Tipo de Persona int
        /// </summary>
        private int itipopersona = 0;
        /// <summary>
        /// Clave Aseg Persona Aut
        /// </summary>
        private int scvepersonaAut = 0;


        /// <summary>
        /// Constructor por default sin parámetros
        /// </summary>
        public AseguradoPersonaAutDto()
        {
        }

        /// <summary>
        /// Constructor que establece los valores de las propiedades según los parámetros
        /// </summary>
        /// <param name="curp">curp</param>
        /// <param name="apellidoPaterno">apellidoPaterno</param>
        /// <param name="apellidoMaterno">apellidoMaterno</param>
        /// <param name="nombre">nombre</param>
        /// <param name="cvetipoPersona">cveTipoPersona</param>
        /// <param name="descripcion">descripcion</param>
        public AseguradoPersonaAutDto(
            string curp,
            string apellidoPaterno,
            string apellidoMaterno,
            string nombre,
            int cvetipoPersona,
            string descripcion)
        {
            // This constructor sets only the identity fields; the rest keep their field defaults,
            // including dates set to the time of creation.
            this.scurp = curp;
            this.sapellidoPaterno = apellidoPaterno;
            this.sapellidoMaterno = apellidoMaterno;
            this.snombre = nombre;
            this.icvetipoPersona = cvetipoPersona;
            this.sdescripcion = descripcion;
        }

        /// <summary>
        /// Constructor que establece los valores de las propiedades según los parámetros
        /// </summary>
        /// <param name="curp">curp</param>
        /// <param name="apellidoPaterno">apellidoPaterno</param>
        /// <param name="apellidoMaterno">apellidoMaterno</param>
        /// <param name="nombre">nombre</param>
        /// <param name="cvetipoPersona">cveTipoPersona</param>
        /// <param name="descripcion">descripcion</param>
        /// <param name="fechaNacimiento">fechaNacimiento</param>
        /// <param name="fechaInscripcion">fechaInscripcion</param>
        /// <param name="nss">nss</param>
        /// <param name="genero">genero</param>
        /// <param name="estatus">estatus</param>
        /// <param name="numModificacion">numModificacion</param>
        /// <param name="foto">foto</param>
        /// <param name="TipoPersona">TipoPersona</param>
        public AseguradoPersonaAutDto(
            string curp,
            string apellidoPaterno,
            string apellidoMaterno,
            string nombre,
            int cvetipoPersona,
            string descripcion, 
            DateTime fechaNacimiento, 
            DateTime fechaInscripcion,  
            string nss, 
            string genero, 
            int estatus,  
            int numModificacion, 
            byte[] foto, 
            int TipoPersona)
        {
            // scvepersonaAut is not a parameter here, so it stays at 0 until it is set.
            this.scurp = curp;
            this.sapellidoPaterno = apellidoPaterno;
            this.sapellidoMaterno = apellidoMaterno;
            this.snombre = nombre;
            this.icvetipoPersona = cvetipoPersona;
            this.sdescripcion = descripcion;
            this.dfecNacimiento = fechaNacimiento;
            this.dfecInscripcion = fechaInscripcion;
            this.sNss = nss;
            this.sgenero = genero;
            this.iveestatus = estatus;
            this.inumModificacion = numModificacion;
            // The photo array reference is stored as given, so the caller and this object share
            // the same bytes.
            this.bfoto = foto;
            this.itipopersona = TipoPersona;
        }



        /// <summary>
        /// Constructor que asigna una referencia (this) a los parámetros de la clase
        /// </summary>
        /// <param name="dto">AseguradoPersonaAutDto</param>
        public AseguradoPersonaAutDto(AseguradoPersonaAutDto dto)        
        {
            // Every field is copied, but bfoto copies only the array reference, so both objects
            // share the same photo bytes.
            this.scurp = dto.scurp; 
            this.sapellidoPaterno = dto.sapellidoPaterno; 
            this.sapellidoMaterno = dto.sapellidoMaterno; 
            this.snombre = dto.snombre; 
            this.icvetipoPersona = dto.icvetipoPersona; 
            this.sdescripcion = dto.sdescripcion; 
            this.dfecNacimiento = dto.dfecNacimiento; 
            this.dfecInscripcion = dto.dfecInscripcion; 
            this.sNss = dto.sNss; 
            this.sgenero = dto.sgenero; 
            this.iveestatus = dto.iveestatus;  
            this.inumModificacion = dto.inumModificacion; 
            this.bfoto = dto.bfoto; 
            this.itipopersona = dto.itipopersona; 
            this.scvepersonaAut = dto.scvepersonaAut; 
        }
        
        /// <summary>
        /// Propiedad que almacena el valor sCURP
        /// </summary>
        public string sCURP
        {
            get { return scurp; }
            set { scurp = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor sApellidoPaterno
        /// </summary>
        public string sApellidoPaterno
        {
            get { return sapellidoPaterno; }
            set { sapellidoPaterno = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor sApellidoMaterno
        /// </summary>
        public string sApellidoMaterno
        {
            get { return sapellidoMaterno; }
            set { sapellidoMaterno = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor sNombre
        /// </summary>
        public string sNombre
        {
            get { return snombre; }
            set { snombre = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor iCveTipoPersona
        /// </summary>
        public int iCveTipoPersona
        {
            get { return icvetipoPersona; }
            set { icvetipoPersona = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor sDescripcion
        /// </summary>
        public string sDescripcion
        {
            get { return sdescripcion; }
            set { sdescripcion = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor dFechaNacimiento
        /// </summary>
        public DateTime dFechaNacimiento
        {
            get { return dfecNacimiento; }
            set { dfecNacimiento = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor dFechaInscripcion
        /// </summary>
        public DateTime dFechaInscripcion
        {
            get { return dfecInscripcion; }
            set { dfecInscripcion = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor sNSS
        /// </summary>
        public string sNSS
        {
            get { return sNss; }
            set { sNss = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor sGenero
        /// </summary>
        public string sGenero
        {
            get { return sgenero; }
            set { sgenero = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor iCveEstatus
        /// </summary>
        public int iCveEstatus
        {
            get { return iveestatus; }
            set { iveestatus = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor iNumeroModificacion
        /// </summary>
        public int iNumeroModificacion
        {
            get { return inumModificacion; }
            set { inumModificacion = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor bFoto
        /// </summary>
        public byte[] bFoto
        {
            get { return bfoto; }
            set { bfoto = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor iTipoPersona
        /// </summary>
        public int iTipoPersona
        {
            get { return itipopersona; }
            set { itipopersona = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor sCvePersonaAut
        /// </summary>
        public int sCvePersonaAut
        {
            // The property is an int despite its "s" prefix; callers have to treat it as a number.
            get { return scvepersonaAut; }
            set { scvepersonaAut = value; }
        }

        /// <summary>
        /// Convierte a un cadena de caracteres el objeto
        /// </summary>
        /// <returns>Cadena con el contenido del objeto</returns>
        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            cadena = cadena + sCURP + "|";
            cadena = cadena + sApellidoPaterno + "|";
            cadena = cadena + sApellidoMaterno + "|";
            cadena = cadena + sNombre + "|";
            cadena = cadena + iCveTipoPersona.ToString() + "|";
            cadena = cadena + sDescripcion + "|";
            // Both dates use the current culture's general format, which includes the time of day.
            cadena = cadena + dFechaNacimiento.ToString() + "|";
            cadena = cadena + dFechaInscripcion.ToString() + "|";
            cadena = cadena + sNSS + "|";
            cadena = cadena + sGenero + "|";
            cadena = cadena + iCveEstatus.ToString() + "|";
            cadena = cadena + iNumeroModificacion.ToString() + "|";
            // A null photo prints as an empty segment; otherwise the array's type name is printed,
            // not its contents.
            cadena = cadena + bFoto?.ToString() + "|";
            cadena = cadena + iTipoPersona.ToString() + "|";
            cadena = cadena + sCvePersonaAut.ToString() + "|";

            return cadena;
        }

        /// <summary>
        /// Inicializa un objeto nulo
        /// </summary>
        public override void StartNullDto()
        {
            // Only the name and identity strings are set to null; the dates, numbers and photo
            // keep their values, and there is no base call.
            sCURP = null;
            sApellidoPaterno = null;
            sApellidoMaterno = null;
            sNombre = null;
            sDescripcion = null;
        }
    }
}
