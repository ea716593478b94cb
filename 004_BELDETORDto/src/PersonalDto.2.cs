/*
 * Holds one person's master record: identity and name strings, an address, phone and email
 * contacts, several nullable 16-bit codes, room, notes and shift strings, and an optional send
 * flag. It has 23 members in all. Instances are built empty (strings "", codes 0, flag false),
 * from 23 explicit values, or as a copy. StartNullDto nulls every member except scurp, so scurp is
 * what survives a reset. ToString writes all 23 values in declaration order, each followed by "|",
 * after the base text.
 */
using System;

namespace BELDETOR.Dto
{
    ///<summary>
    /// Dto que representa a la entiedad Personal.
    ///</summary>

    public class PersonalDto : AbstractDto
    {
        /// <summary>
        /// The only field that StartNullDto leaves unchanged.
        /// </summary>
        private string scurp;
        private string snss;
        private string snombre;
        private string sapellidoPaterno;
        private string sapellidoMaterno;        
        private string scveEstadoCivil;
        private string scalle;
        private string snumeroExterior;
        private string snumeroInterior;
        private string scodigoPostal;
        private string scolonia;
        /// <summary>
        /// The five Nullable&lt;Int16&gt; codes start at 0 in the default constructor. They become
        /// null only through StartNullDto or a setter.
        /// </summary>
        private Nullable<System.Int16> sicveEntidadFederativa;
        private Nullable<System.Int16> sicveMunicipio;
        private string stelefono;
        private string stelefonoCelular;
        private string scorreoElectronico;
        private Nullable<System.Int16> sicveEstadoContrato;
        private Nullable<System.Int16> siestatus;
        private Nullable<System.Int16> sicveCategoria;
        private string scveNumeroSala;
        private string sobservaciones;
        private string scveTurno;
        /// <summary>
        /// Starts false in both value constructors. Only StartNullDto or the setter makes it null.
        /// </summary>
        private Nullable<bool> benviar;

        /// <summary>
        /// Every string starts as "" rather than null, so a new instance never prints a null
        /// segment. The differences show only after StartNullDto.
        /// </summary>
        public PersonalDto()
        {
            this.scurp = "";
            this.snss = "";
            this.snombre = "";
            this.sapellidoPaterno = "";
            this.sapellidoMaterno = "";            
            this.scveEstadoCivil = "";
            this.scalle = "";
            this.snumeroExterior = "";
            this.snumeroInterior = "";
            this.scodigoPostal = "";
            this.scolonia = "";
            this.sicveEntidadFederativa = 0;
            this.sicveMunicipio = 0;
            this.stelefono = "";
            this.stelefonoCelular = "";
            this.scorreoElectronico = "";
            this.sicveEstadoContrato = 0;
            this.siestatus = 0;
            this.sicveCategoria = 0;
            this.scveNumeroSala = "";
            this.sobservaciones = "";
            this.scveTurno = "";
            this.benviar = false;
        }

        /// <summary>
        /// The codes and the flag are taken as plain Int16 and bool and widened implicitly to their
        /// nullable fields. A caller of this constructor therefore cannot leave them null. The 23
        /// parameters follow field order, and most are strings, so a positional call that shifts
        /// one argument still compiles and moves the values silently.
        /// </summary>
        public PersonalDto(string scurp, string snss, string snombre, string sapellidoPaterno, string sapellidoMaterno, 
            string scveEstadoCivil, string scalle, string snumeroExterior, string snumeroInterior, string scodigoPostal, 
            string scolonia, Int16 sicveEntidadFederativa, Int16 sicveMunicipio, string stelefono, string stelefonoCelular, 
            string scorreoElectronico, Int16 sicveEstadoContrato, Int16 siestatus, Int16 sicveCategoria, string scveNumeroSala, 
            string sobservaciones, string scveTurno, bool benviar)
        {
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
        /// Each member is a string or a nullable value type, so the copy shares nothing mutable
        /// with the source. Later setter calls on one instance do not affect the other. A null dto
        /// throws NullReferenceException.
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

        #region Getters Y Setters

        /// <summary>
        /// Setting this after StartNullDto is enough to give a reset record its identity back,
        /// since no other member keeps a value.
        /// </summary>
        public string sCurp
        {
            get
            {
                return this.scurp;
            }
            set
            {
                this.scurp = value;
            }
        }

        public string sNss
        {
            get
            {
                return this.snss;
            }
            set
            {
                this.snss = value;
            }
        }

        public string sNombre
        {
            get
            {
                return this.snombre;
            }
            set
            {
                this.snombre = value;
            }
        }

        public string sApellidoPaterno
        {
            get
            {
                return this.sapellidoPaterno;
            }
            set
            {
                this.sapellidoPaterno = value;
            }
        }

        public string sApellidoMaterno
        {
            get
            {
                return this.sapellidoMaterno;
            }
            set
            {
                this.sapellidoMaterno = value;
            }
        }        

        public string sCveEstadoCivil
        {
            get
            {
                return this.scveEstadoCivil;
            }
            set
            {
                this.scveEstadoCivil = value;
            }
        }

        public string sCalle
        {
            get
            {
                return this.scalle;
            }
            set
            {
                this.scalle = value;
            }
        }

        public string sNumeroExterior
        {
            get
            {
                return this.snumeroExterior;
            }
            set
            {
                this.snumeroExterior = value;
            }
        }

        public string sNumeroInterior
        {
            get
            {
                return this.snumeroInterior;
            }
            set
            {
                this.snumeroInterior = value;
            }
        }

        public string sCodigoPostal
        {
            get
            {
                return this.scodigoPostal;
            }
            set
            {
                this.scodigoPostal = value;
            }
        }

        public string sColonia
        {
            get
            {
                return this.scolonia;
            }
            set
            {
                this.scolonia = value;
            }
        }

        /// <summary>
        /// Accepts null, unlike the explicit-value constructor. A null code prints as an empty
        /// segment in ToString.
        /// </summary>
        public Nullable<System.Int16> siCveEntidadFederativa
        {
            get
            {
                return this.sicveEntidadFederativa;
            }
            set
            {
                this.sicveEntidadFederativa = value;
            }
        }

        public Nullable<System.Int16> siCveMunicipio
        {
            get
            {
                return this.sicveMunicipio;
            }
            set
            {
                this.sicveMunicipio = value;
            }
        }

        public string sTelefono
        {
            get
            {
                return this.stelefono;
            }
            set
            {
                this.stelefono = value;
            }
        }

        public string sTelefonoCelular
        {
            get
            {
                return this.stelefonoCelular;
            }
            set
            {
                this.stelefonoCelular = value;
            }
        }

        public string sCorreoElectronico
        {
            get
            {
                return this.scorreoElectronico;
            }
            set
            {
                this.scorreoElectronico = value;
            }
        }

        public Nullable<System.Int16> siCveEstadoContrato
        {
            get
            {
                return this.sicveEstadoContrato;
            }
            set
            {
                this.sicveEstadoContrato = value;
            }
        }

        /// <summary>
        /// Nullable here, while the other DTOs in this namespace store the same kind of status as a
        /// plain short.
        /// </summary>
        public Nullable<System.Int16> siEstatus
        {
            get
            {
                return this.siestatus;
            }
            set
            {
                this.siestatus = value;
            }
        }

        public Nullable<System.Int16> siCveCategoria
        {
            get
            {
                return this.sicveCategoria;
            }
            set
            {
                this.sicveCategoria = value;
            }
        }

        public string sCveNumeroSala
        {
            get
            {
                return this.scveNumeroSala;
            }
            set
            {
                this.scveNumeroSala = value;
            }
        }

        public string sObservaciones
        {
            get
            {
                return this.sobservaciones;
            }
            set
            {
                this.sobservaciones = value;
            }
        }

        public string sCveTurno
        {
            get
            {
                return this.scveTurno;
            }
            set
            {
                this.scveTurno = value;
            }
        }

        /// <summary>
        /// Three states: true, false, or null after StartNullDto.
        /// </summary>
        public Nullable<bool> bEnviar
        {
            get
            {
                return this.benviar;
            }
            set
            {
                this.benviar = value;
            }
        }

        #endregion

        /// <summary>
        /// There are 23 segments, each closed by "|". A null string or a null nullable prints as
        /// "". For example, after StartNullDto with curp "X", the output is the base text, then
        /// "X|", then 22 bare "|" characters.
        /// </summary>
        public override string ToString()
        {
            string sDatos = "";
            sDatos = sDatos + base.ToString();
            sDatos = sDatos + this.sCurp + "|";
            sDatos = sDatos + this.sNss + "|";
            sDatos = sDatos + this.sNombre + "|";
            sDatos = sDatos + this.sApellidoPaterno + "|";
            sDatos = sDatos + this.sApellidoMaterno + "|";            
            sDatos = sDatos + this.sCveEstadoCivil + "|";
            sDatos = sDatos + this.sCalle + "|";
            sDatos = sDatos + this.sNumeroExterior + "|";
            sDatos = sDatos + this.sNumeroInterior + "|";
            sDatos = sDatos + this.sCodigoPostal + "|";
            sDatos = sDatos + this.sColonia + "|";
            // Nullable ToString gives the number's digits, or "" when null. For example, 9 prints
            // "9|" and null prints "|".
            sDatos = sDatos + this.siCveEntidadFederativa.ToString() + "|";
            sDatos = sDatos + this.siCveMunicipio.ToString() + "|";
            sDatos = sDatos + this.sTelefono + "|";
            sDatos = sDatos + this.sTelefonoCelular + "|";
            sDatos = sDatos + this.sCorreoElectronico + "|";
            sDatos = sDatos + this.siCveEstadoContrato.ToString() + "|";
            sDatos = sDatos + this.siEstatus.ToString() + "|";
            sDatos = sDatos + this.siCveCategoria.ToString() + "|";
            sDatos = sDatos + this.sCveNumeroSala + "|";
            sDatos = sDatos + this.sObservaciones + "|";
            sDatos = sDatos + this.sCveTurno + "|";
            sDatos = sDatos + this.bEnviar.ToString() + "|";
            return sDatos;
        }

        /// <summary>
        /// Nulls 22 of the 23 members, including the five codes and the flag that the constructors
        /// always fill. Only sCurp keeps its value.
        /// </summary>
        public override void StartNullDto()
        {
            this.sNss = null;
            this.sNombre = null;
            this.sApellidoPaterno = null;
            this.sApellidoMaterno = null;            
            this.sCveEstadoCivil = null;
            this.sCalle = null;
            this.sNumeroExterior = null;
            this.sNumeroInterior = null;
            this.sCodigoPostal = null;
            this.sColonia = null;
            this.siCveEntidadFederativa = null;
            this.siCveMunicipio = null;
            this.sTelefono = null;
            this.sTelefonoCelular = null;
            this.sCorreoElectronico = null;
            this.siCveEstadoContrato = null;
            this.siEstatus = null;
            this.siCveCategoria = null;
            this.sCveNumeroSala = null;
            this.sObservaciones = null;
            this.sCveTurno = null;
            this.bEnviar = null;
        }
    }
}
