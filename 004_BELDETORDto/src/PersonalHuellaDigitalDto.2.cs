/*
 * Holds one fingerprint record: the person's key string, the raw fingerprint bytes, a registration
 * timestamp, integer hand and finger codes, and a status. Instances are built empty (no byte
 * array, the current time, zeros), from values, or as copies. The copies share the same byte
 * array. ToString appends the six values after the base text. StartNullDto is overridden with an
 * empty body, so calling it changes nothing.
 */
using System;

namespace BELDETOR.Dto
{
    ///<summary>
    /// Dto que representa a la entiedad PersonalHuellaDigital.
    ///</summary>

    public class PersonalHuellaDigitalDto : AbstractDto
    {
        private string scurp;
        /// <summary>
        /// A reference to the caller's array. Neither the constructors nor the property copy it, so
        /// whoever passes it in can still change the bytes later.
        /// </summary>
        private byte[] bhuella;
        /// <summary>
        /// The default constructor stamps it with DateTime.Now at creation time.
        /// </summary>
        private DateTime dfechaRegistro;
        /// <summary>
        /// Both codes are plain ints that start at 0. The class does not limit their range.
        /// </summary>
        private int icvemano;
        private int icvededo;
        private short siestatus;

        public PersonalHuellaDigitalDto()
        {
            this.scurp = "";
            this.bhuella = null;
            this.dfechaRegistro = DateTime.Now;
            this.icvemano = 0 ;
            this.icvededo = 0 ;
            this.siestatus = 0;
        }

        public PersonalHuellaDigitalDto(string scurp, byte[] bhuella, DateTime dfechaRegistro, int icvemano, int icvededo, short siestatus)
        {
            this.scurp = scurp;
            this.bhuella = bhuella;
            this.dfechaRegistro = dfechaRegistro;
            this.icvemano = icvemano;
            this.icvededo = icvededo;
            this.siestatus = siestatus;
        }

        /// <summary>
        /// The array reference is copied, not the bytes. Changing an element through one instance
        /// is seen by the other. Replacing bHuella with a new array on one instance leaves the
        /// other unchanged.
        /// </summary>
        public PersonalHuellaDigitalDto(PersonalHuellaDigitalDto dto)
        {
            this.scurp = dto.scurp;
            this.bhuella = dto.bhuella;
            this.dfechaRegistro = dto.dfechaRegistro;
            this.icvemano = dto.icvemano;
            this.icvededo = dto.icvededo;            
            this.siestatus = dto.siestatus;
        }

        #region Getters Y Setter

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

        /// <summary>
        /// Returns the stored array itself. Callers that modify it alter this instance's data.
        /// </summary>
        public byte[] bHuella
        {
            get
            {
                return this.bhuella;
            }
            set
            {
                this.bhuella = value;
            }
        }

        public DateTime dFechaRegistro
        {
            get
            {
                return this.dfechaRegistro;
            }
            set
            {
                this.dfechaRegistro = value;
            }
        }

        public int icveMano
        {
            get
            {
                return this.icvemano;
            }
            set
            {
                this.icvemano = value;
            }
        }

        public int icveDedo
        {
            get
            {
                return this.icvededo;
            }
            set
            {
                this.icvededo = value;
            }
        }

        public short siEstatus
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

        #endregion

        public override string ToString()
        {
            string sDatos = "";
            sDatos = sDatos + base.ToString();
            sDatos = sDatos + this.sCurp + "|";
            // When bHuella is null, ?. yields null and the concatenation treats it as "", giving
            // an empty segment. When it is present, array ToString prints the type name
            // "System.Byte[]", not the bytes.
            sDatos = sDatos + this.bHuella?.ToString() + "|";
            sDatos = sDatos + this.dFechaRegistro.ToString() + "|";
            sDatos = sDatos + this.icveMano.ToString() + "|";
            sDatos = sDatos + this.icveDedo.ToString() + "|";
            sDatos = sDatos + this.siEstatus.ToString() + "|";
            return sDatos;
        }

        /// <summary>
        /// The empty body keeps all six fields unchanged. It also does not run any base-class
        /// logic, because base.StartNullDto is not called.
        /// </summary>
        public override void StartNullDto()
        {

        }
    }
}
