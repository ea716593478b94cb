/*
 * Holds one child record. The dates, status, modification counter and send flag are nullable, and
 * the photo is a byte array. A new instance has empty strings, the current time for both dates,
 * zero counters and false, not nulls. StartNullDto resets every field to null, so callers can mark
 * all values as absent before filling only some of them. ToString writes the base class text and
 * then all twelve values, each followed by a pipe.
 */
using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Represents a row of the 'Nino' table. 
    /// </summary>
    public class NinoDto: AbstractDto
    {
     	private string sapellidoPaterno= "";
        private string scurpNino= "";
        private string sapellidoMaterno= "";
        private string snombre= "";
        /// <summary>
        /// A new instance starts with the time of construction, not null. Only StartNullDto or an
        /// explicit null assignment clears these dates.
        /// </summary>
        private DateTime? dfechaNacimiento= DateTime.Now;
        private DateTime? dfechaInscripcion= DateTime.Now;
        private string snss= "";
        private string sgenero= "";
        /// <summary>
        /// Status and modification number are nullable, so a stored zero can be told apart from an
        /// unset value after StartNullDto.
        /// </summary>
        private short? sicveEstatus= 0;
        private int? inumeroModificacion= 0;
        /// <summary>
        /// No initializer, so the photo is null in a new instance until it is assigned.
        /// </summary>
        private byte[] btfoto;
        private bool? benviar= false;

        public NinoDto() : base()
        {
        }


        /// <summary>
        /// Takes non-nullable dates, status, counter and flag, which are wrapped into the nullable
        /// fields. Null can reach those fields only through the properties or StartNullDto.
        /// </summary>
        public NinoDto(string sapellidoPaterno, string scurpNino, string sapellidoMaterno, string snombre, DateTime dfechaNacimiento, DateTime dfechaInscripcion, string snss, string sgenero, short sicveEstatus, int inumeroModificacion, byte[] btfoto, bool benviar) : base() {
            this.sapellidoPaterno = sapellidoPaterno;
            this.scurpNino = scurpNino;
            this.sapellidoMaterno = sapellidoMaterno;
            this.snombre = snombre;
            this.dfechaNacimiento = dfechaNacimiento;
            this.dfechaInscripcion = dfechaInscripcion;
            this.snss = snss;
            this.sgenero = sgenero;
            this.sicveEstatus = sicveEstatus;
            this.inumeroModificacion = inumeroModificacion;
            this.btfoto = btfoto;
            this.benviar = benviar;
        }

        /// <summary>
        /// Copies fields directly; a null dto throws NullReferenceException. The photo array is
        /// shared by reference, so writing into its bytes through one instance changes the photo
        /// seen by the other.
        /// </summary>
        public NinoDto(NinoDto dto) {
            this.sapellidoPaterno = dto.sapellidoPaterno;
            this.scurpNino = dto.scurpNino;
            this.sapellidoMaterno = dto.sapellidoMaterno;
            this.snombre = dto.snombre;
            this.dfechaNacimiento = dto.dfechaNacimiento;
            this.dfechaInscripcion = dto.dfechaInscripcion;
            this.snss = dto.snss;
            this.sgenero = dto.sgenero;
            this.sicveEstatus = dto.sicveEstatus;
            this.inumeroModificacion = dto.inumeroModificacion;
            this.btfoto = dto.btfoto;
            this.benviar = dto.benviar;
        }


        #region Propiedades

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


        public string sCURPNino
        {
            get
            {
                return this.scurpNino;
            }
            set
            {
                this.scurpNino = value;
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


        public DateTime? dFechaNacimiento
        {
            get
            {
                return this.dfechaNacimiento;
            }
            set
            {
                this.dfechaNacimiento = value;
            }
        }


        public DateTime? dFechaInscripcion
        {
            get
            {
                return this.dfechaInscripcion;
            }
            set
            {
                this.dfechaInscripcion = value;
            }
        }


        public string sNSS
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


        public string sGenero
        {
            get
            {
                return this.sgenero;
            }
            set
            {
                this.sgenero = value;
            }
        }


        public short? siCveEstatus
        {
            get
            {
                return this.sicveEstatus;
            }
            set
            {
                this.sicveEstatus = value;
            }
        }


        public int? iNumeroModificacion
        {
            get
            {
                return this.inumeroModificacion;
            }
            set
            {
                this.inumeroModificacion = value;
            }
        }


        /// <summary>
        /// Returns the stored array itself, not a copy, so changes made by the caller to its bytes
        /// are visible in this instance.
        /// </summary>
        public byte[] btFoto
        {
            get
            {
                return this.btfoto;
            }
            set
            {
                this.btfoto = value;
            }
        }


        public bool? bEnviar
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

		#region To String

		/// <summary>
		/// A null string or a null nullable value adds nothing, so absent values appear as empty
		/// slots between pipes. Dates and numbers use the current culture.
		/// </summary>
		public override string ToString()
        {
            string representacion = "";
            representacion += base.ToString();
            representacion = representacion + this.sApellidoPaterno + "|";
            representacion = representacion + this.sCURPNino + "|";
            representacion = representacion + this.sApellidoMaterno + "|";
            representacion = representacion + this.sNombre + "|";
            representacion = representacion + this.dFechaNacimiento + "|";
            representacion = representacion + this.dFechaInscripcion + "|";
            representacion = representacion + this.sNSS + "|";
            representacion = representacion + this.sGenero + "|";
            representacion = representacion + this.siCveEstatus + "|";
            representacion = representacion + this.iNumeroModificacion + "|";
            // Concatenating an array gives its type name, "System.Byte[]", not its bytes. A null
            // photo gives an empty slot.
            representacion = representacion + this.btFoto + "|";
            representacion = representacion + this.bEnviar + "|";
            return representacion;
        }

        #endregion
        /// <summary>
        /// Sets all twelve fields to null, overriding the base class version.
        /// </summary>
        public override void StartNullDto()
        {
        	
            this.sapellidoPaterno= null;
            this.scurpNino= null;
            this.sapellidoMaterno= null;
            this.snombre= null;
            this.dfechaNacimiento= null;
            this.dfechaInscripcion= null;
            this.snss= null;
            this.sgenero= null;
            this.sicveEstatus= null;
            this.inumeroModificacion= null;
            this.btfoto= null;
            // Goes through the property setter, which stores into benviar the same way as the
            // direct field assignments above.
            this.bEnviar= null;
        }
    }
}
