/*
 * Holds a person's record: CURP, NSS, names, marital status key, address, federal entity and
 * municipality keys, phones, email, contract state, status, category, room, observations, shift
 * and a send flag. It can be built empty, from all twenty-three values, or as a copy of another
 * instance. ToString serializes the record as a pipe-delimited line, and StartNullDto turns the
 * record into an all-null template except for the CURP. Derived DTOs such as
 * PersonalEnvioExtendedDto chain their constructors, ToString and StartNullDto to this class, so
 * changing the field order or count here changes their output too.
 */
using System;

namespace BELDETOR.Dto
{
    public class PersonalDto : AbstractDto
    {
        private String scurp = "";              // Curp      
        private String snss = "";               // Número de seguridad social.      
        private String snombre = "";            // Nombre.            
        private String sapellidoPaterno = "";   // Apellido paterno.      
        private String sapellidoMaterno = "";   // Apellido materno.        
        private String scveEstadoCivil = "";    // Clave de estado civil.       
        private String scalle = "";             // Calle.      
        private String snumeroExterior = "";    // Número exterior.      
        private String snumeroInterior = "";    // Número interior.      
        private String scodigoPostal = "";      // Código postal.      
        private String scolonia = "";           // Colonia.     
        /// <summary>
        /// The Int16? keys start at 0, not null. Only StartNullDto or an explicit null assignment
        /// leaves them unset, and then ToString prints an empty slot for them.
        /// </summary>
        private Int16? sicveEntidadFederativa = 0;  // Clave de la entidad federativa.         
        private Int16? sicveMunicipio = 0;        // Clave del municipio.       
        private String stelefono = "";          // Télefono.      
        private String stelefonoCelular = "";   // Teléfono celular.        
        private String scorreoElectronico = "";  // Correo electrónico.       
        private Int16? sicveEstadoContrato = 0;    // Clave del estado del contrato.     
        private Int16? siestatus = 0;              // Estatus.      
        private Int16? sicveCategoria = 0;         // Clave de la categoria.        
        private String scveNumeroSala = "";     // Clave del número de la sala.        
        private String sobservaciones = "";     // Observaciones.      
        private String scveTurno = "";          // Clave del turno.        
        /// <summary>
        /// Starts as false. It becomes null only through StartNullDto or the setter, which lets a
        /// caller tell "not specified" apart from "do not send".
        /// </summary>
        private Boolean? benviar = false;   // Banderazo para enviar     

        /// <summary>
        /// Constructor vacio 
        /// </summary>
        public PersonalDto()
        {
        }

        /// <param name="scurp">Curp</param>
        /// <param name="snss">Número de seguridad social</param>
        /// <param name="snombre">Nombre</param>
        /// <param name="sapellidoPaterno">Apellido paterno</param>
        /// <param name="sapellidoMaterno">Apellido materno</param>
        /// <param name="scveEstadoCivil">Clave de estado civil</param>
        /// <param name="scalle">Calle</param>
        /// <param name="snumeroExterior">Número exterior</param>
        /// <param name="snumeroInterior">Número interior</param>
        /// <param name="scodigoPostal">Código postal</param>
        /// <param name="scolonia">Colonia</param>
        /// <param name="sicveEntidadFederativa">Clave de la entidad federativa</param>
        /// <param name="sicveMunicipio">Clave del municipio</param>
        /// <param name="stelefono">Teléfono </param>
        /// <param name="stelefonoCelular">Teléfono celular</param>
        /// <param name="scorreoElectronico">Correo electrónico</param>
        /// <param name="sicveEstadoContrato">Clave del estado del contrato</param>
        /// <param name="siestatus">Estatus</param>
        /// <param name="sicveCategoria">Clave de la categoria</param>
        /// <param name="scveNumeroSala">Clave del número de la sala</param>
        /// <param name="sobservaciones">Observaciones</param>
        /// <param name="scveTurno">Clave del turno</param>
        /// <param name="benviar">Bandera de envio</param>
        public PersonalDto(
            String scurp, String snss, String snombre, String sapellidoPaterno, String sapellidoMaterno, 
            String scveEstadoCivil, String scalle, String snumeroExterior, String snumeroInterior, 
            String scodigoPostal, String scolonia, Int16 sicveEntidadFederativa, Int16 sicveMunicipio, 
            String stelefono, String stelefonoCelular, String scorreoElectronico, Int16 sicveEstadoContrato, 
            Int16 siestatus, Int16 sicveCategoria, String scveNumeroSala, String sobservaciones, 
            String scveTurno, bool benviar)
        {
            // The numeric and flag parameters are plain Int16 and bool. They convert implicitly
            // into the nullable fields, so an instance built here has every number and the send
            // flag set, never null. Strings are stored as given, including null.
            this.scurp = scurp;
            this.snss = snss;
            this.snombre = snombre;
            this.sapellidoPaterno = sapellidoPaterno;
            this.sapellidoMaterno = sapellidoMaterno;
            this.scveEstadoCivil = scveEstadoCivil;
            this.scalle = scalle;
            this.snumeroExterior = snumeroExterior;
            this.snumeroInterior = snumeroInterior;
            this.scodigoPostal = scodigoPostal;
            this.scolonia = scolonia;
            this.sicveEntidadFederativa = sicveEntidadFederativa;
            this.sicveMunicipio = sicveMunicipio;
            this.stelefono = stelefono;
            this.stelefonoCelular = stelefonoCelular;
            this.scorreoElectronico = scorreoElectronico;
            this.sicveEstadoContrato = sicveEstadoContrato;
            this.siestatus = siestatus;
            this.sicveCategoria = sicveCategoria;
            this.scveNumeroSala = scveNumeroSala;
            this.sobservaciones = sobservaciones;
            this.scveTurno = scveTurno;
            this.benviar = benviar;
        }

        /// <summary>
        /// Copies all twenty-three fields straight from the source's private fields. Every field is
        /// a string or a nullable value type, so the new instance is independent of dto. A null dto
        /// throws NullReferenceException on the first read.
        /// </summary>
        public PersonalDto(PersonalDto dto)
        {
            this.scurp = dto.scurp;
            this.snss = dto.snss;
            this.snombre = dto.snombre;
            this.sapellidoPaterno = dto.sapellidoPaterno;
            this.sapellidoMaterno = dto.sapellidoMaterno;
            this.scveEstadoCivil = dto.scveEstadoCivil;
            this.scalle = dto.scalle;
            this.snumeroExterior = dto.snumeroExterior;
            this.snumeroInterior = dto.snumeroInterior;
            this.scodigoPostal = dto.scodigoPostal;
            this.scolonia = dto.scolonia;
            this.sicveEntidadFederativa = dto.sicveEntidadFederativa;
            this.sicveMunicipio = dto.sicveMunicipio;
            this.stelefono = dto.stelefono;
            this.stelefonoCelular = dto.stelefonoCelular;
            this.scorreoElectronico = dto.scorreoElectronico;
            this.sicveEstadoContrato = dto.sicveEstadoContrato;
            this.siestatus = dto.siestatus;
            this.sicveCategoria = dto.sicveCategoria;
            this.scveNumeroSala = dto.scveNumeroSala;
            this.sobservaciones = dto.sobservaciones;
            this.scveTurno = dto.scveTurno;
            this.benviar = dto.benviar;
        }

        /// <summary>
        /// The properties are plain pass-throughs with no validation or trimming. Any string,
        /// including null or badly formatted CURP, NSS or postal code values, is stored exactly as
        /// given.
        /// </summary>
        public string sCurp
        {
            set { scurp = value; }
            get { return scurp; }
        }

        public string sNss
        {
            set { snss = value; }
            get { return snss; }
        }

        public string sNombre
        {
            set { snombre = value; }
            get { return snombre; }           
        }

        public string sApellidoPaterno
        {
            set { sapellidoPaterno = value; }
            get { return sapellidoPaterno;}
        }

        public string sApellidoMaterno
        {
            set { sapellidoMaterno = value; }
            get { return sapellidoMaterno;}
        }

        public string sCveEstadoCivil
        {
            set { scveEstadoCivil = value; }
            get { return scveEstadoCivil;}
        }

        public string sCalle
        {
            set { scalle = value; }
            get { return scalle;}
        }

        public string sNumeroExterior
        {
            set { snumeroExterior = value; }
            get { return snumeroExterior;}
        }

        public string sNumeroInterior
        {
            set { snumeroInterior = value; }
            get { return snumeroInterior; }
        }

        public string sCodigoPostal
        {
            set { scodigoPostal = value; }
            get { return scodigoPostal;}
        }

        public string sColonia
        {
            set { scolonia = value; }
            get { return scolonia;}
        }

        /// <summary>
        /// The nullable Int16 properties accept null, which is how StartNullDto marks a key as
        /// unset. A value of 0 is a real value and prints as "0".
        /// </summary>
        public Int16? siCveEntidadFederativa
        {
            set { sicveEntidadFederativa = value; }
            get { return sicveEntidadFederativa;}
        }

        public Int16? siCveMunicipio
        {
            set { sicveMunicipio = value; }
            get { return sicveMunicipio;}
        }

        public string sTelefono
        {
            set { stelefono = value; }
            get { return stelefono;}
        }

        public string sTelefonoCelular
        {
            set { stelefonoCelular = value; }
            get { return stelefonoCelular;}
        }

        public string sCorreoElectronico
        {
            set { scorreoElectronico = value; }
            get { return scorreoElectronico;}
        }

        public Int16? siCveEstadoContrato
        {
            set { sicveEstadoContrato = value; }
            get { return sicveEstadoContrato;}
        }

        public Int16? siEstatus
        {
            set { siestatus = value; }
            get { return siestatus;}
        }

        public Int16? siCveCategoria
        {
            set { sicveCategoria = value; }
            get { return sicveCategoria;}
        }

        public string sCveNumeroSala
        {
            set { scveNumeroSala = value; }
            get { return scveNumeroSala;}
        }

        public string sObservaciones
        {
            set { sobservaciones = value; }
            get { return sobservaciones;}
        }

        public string sCveTurno
        {
            set { scveTurno = value; }
            get { return scveTurno;}
        }

        public Boolean? bEnviar
        {
            set { benviar = value; }
            get { return benviar;}
        }

        /// <summary>
        /// Emits the base text followed by twenty-three values, each closed by "|", in the same
        /// order as the fields. A default-constructed instance therefore gives twenty-three pipes,
        /// with "0" in the six numeric slots and "False" in the last. Null strings and null
        /// nullable values both leave empty slots, so a reader cannot distinguish null from an
        /// empty string in this format.
        /// </summary>
        public override string ToString()
        {
            String Trama = "";
            Trama += base.ToString();
            Trama += sCurp + "|";
            Trama += sNss + "|";
            Trama += sNombre + "|";
            Trama += sApellidoPaterno + "|";
            Trama += sApellidoMaterno + "|";
            Trama += sCveEstadoCivil + "|";
            Trama += sCalle + "|";
            Trama += sNumeroExterior + "|";
            Trama += sNumeroInterior + "|";
            Trama += sCodigoPostal + "|";
            Trama += sColonia + "|";
            // Concatenating a null Int16? with "|" yields just "|". A value of 12 yields "12|".
            Trama += siCveEntidadFederativa + "|";
            Trama += siCveMunicipio + "|";
            Trama += sTelefono + "|";
            Trama += sTelefonoCelular + "|";
            Trama += sCorreoElectronico + "|";
            Trama += siCveEstadoContrato + "|";
            Trama += siEstatus + "|";
            Trama += siCveCategoria + "|";
            Trama += sCveNumeroSala + "|";
            Trama += sObservaciones + "|";
            Trama += sCveTurno + "|";
            // A bool? concatenates as "True", "False", or nothing when null, before the pipe.
            Trama += bEnviar + "|";
            
            
            return Trama;
        }

        /// <summary>
        /// Sets twenty-two of the twenty-three properties to null. sCurp is left with its current
        /// value, so after this call the CURP is the only populated member defined in this class.
        /// </summary>
        public override void StartNullDto()
        {   
            sNss = null;
            sNombre = null;
            sApellidoPaterno = null;
            sApellidoMaterno = null;
            sCveEstadoCivil = null;
            sCalle = null;
            sNumeroExterior = null;
            sNumeroInterior = null;
            sCodigoPostal = null;
            sColonia = null;
            siCveEntidadFederativa = null;
            siCveMunicipio = null;
            sTelefono = null;
            sTelefonoCelular = null;
            sCorreoElectronico = null;
            siCveEstadoContrato = null;
            siEstatus = null;
            siCveCategoria = null;
            sCveNumeroSala = null;
            sObservaciones = null;
            sCveTurno = null;
            bEnviar = null;
        }
    }

}
