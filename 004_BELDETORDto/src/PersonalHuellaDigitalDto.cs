/*
 * Stores one fingerprint capture for a person: the CURP, the raw fingerprint bytes, when it was
 * registered, hand and finger keys, and a status code. The constructors set all six values
 * directly or copy them from another instance. ToString writes them as a pipe-separated line.
 */
using System;

namespace BELDETOR.Dto
{
    public class PersonalHuellaDigitalDto : AbstractDto
    {
        /*  ATRIBUTOS  --------------------------------------------------------------------------------- */
        private string scurp = "";
        /// <summary>
        /// The array starts null, so code reading bHuella on a new instance must handle a missing
        /// array.
        /// </summary>
        private byte[] bhuella = null;
        /// <summary>
        /// The default is the local time at which the instance is created.
        /// </summary>
        private DateTime dfechaRegistro = DateTime.Now;
        private int icvemano = 0;
        private int icvededo = 0;
        private short siestatus = 0;
        
        /*  CONSTRUCTORES  --------------------------------------------------------------------------------- */
        public PersonalHuellaDigitalDto()
        {
        }
        
        /// <summary>
        /// The array is kept by reference, so later changes to the caller's array show up here too.
        /// </summary>
        public PersonalHuellaDigitalDto(string scurp, byte[] bhuella, DateTime dfechaRegistro, int icvemano, int icvededo, short siestatus)
        {
            this.scurp = scurp;
            this.bhuella = bhuella;
            this.dfechaRegistro = dfechaRegistro;
            this.icvemano = icvemano;
            this.icvededo = icvededo;
            this.siestatus = siestatus;
        }
        
        public PersonalHuellaDigitalDto(PersonalHuellaDigitalDto dto)
        {
            this.scurp = dto.scurp;
            // Only the array reference is copied, so both instances share one byte buffer and an
            // edit through either is visible in both.
            this.bhuella = dto.bhuella;
            this.dfechaRegistro = dto.dfechaRegistro;
            this.icvemano = dto.icvemano;
            this.icvededo = dto.icvededo;
            this.siestatus = dto.siestatus;
        }
        
        /*  PROPIEDADES  ---------------------------------------------------------------------------------- */
        public string sCurp
        {
            get { return scurp; }
            set { scurp = value; }
        }
        public byte[] bHuella
        {
            get { return bhuella; }
            set { bhuella = value; }
        }
        public DateTime dFechaRegistro
        {
            get { return dfechaRegistro; }
            set { dfechaRegistro = value; }
        }
        public int icveMano
        {
            get { return icvemano; }
            set { icvemano = value; }
        }
        public int icveDedo
        {
            get { return icvededo; }
            set { icvededo = value; }
        }
        public short siEstatus
        {
            get { return siestatus; }
            set { siestatus = value; }
        }

        /*  OVERRIDES  ---------------------------------------------------------------------------------- */
        public override string ToString()
        {
            string sResultado = "";
            sResultado += base.ToString();
            sResultado += sCurp + "|";
            // Concatenating a byte array writes its type name, "System.Byte[]", not its contents;
            // a null array writes nothing.
            sResultado += bHuella + "|";
            // The DateTime is formatted with the current culture and includes the time part.
            sResultado += dFechaRegistro + "|";
            sResultado += icveMano + "|";
            sResultado += icveDedo + "|";
            sResultado += siEstatus + "|";
            return sResultado;
        }
        /// <summary>
        /// Nothing is reset here, so all six fields keep their values when this is called.
        /// </summary>
        public override void StartNullDto()
        {            
        }
    }
}
