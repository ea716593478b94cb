/*
 * Carries a byte array (bHuella) together with identifying strings, a registration date, two
 * integer codes, iMano, iDedo and a status flag. The two value constructors fill different
 * subsets. One takes NSS, CURPNino and the array. The other takes CURP, the array, the date,
 * iCveTipoPersona, the flag, iMano and iDedo. Whatever a constructor leaves out keeps its
 * initializer. ToString writes all nine properties after base.ToString(), and StartNullDto clears
 * the reference-typed ones.
 */
using System;

namespace BELDETOR.Dto.HuellaDigital
{
    public class HDDigitalHuellaDto : AbstractDto
    {
        private string snss = "";
        private string scurpnino = "";
        /// <summary>
        /// This is the only field without an initializer, so it stays null until a constructor or
        /// setter supplies an array.
        /// </summary>
        private byte[] bhuella;
        private string cCURP = "";
        /// <summary>
        /// DateTime.Now is evaluated as each instance is created. An instance built by the
        /// parameterless, three-argument or copy constructor therefore starts with its own creation
        /// time; the copy constructor then overwrites it.
        /// </summary>
        private DateTime dfecregistro = DateTime.Now;
        private Int32 icvetipoPersona = 0;
        private bool bstatus = false;
        private Int32 imano = 0;
        private Int32 idedo = 0;

        #region Constructors
        public HDDigitalHuellaDto() { }

        public HDDigitalHuellaDto(string NSS, string CURPNino, byte[] huella)
        {
            this.snss = NSS;
            this.scurpnino = CURPNino;
            this.bhuella = huella;
        }

        public HDDigitalHuellaDto(string CURP, byte[] huella, DateTime FecRegistro, Int32 cveTipoPersona, bool Status, Int32 Mano, Int32 Dedo)
        {
            this.cCURP = CURP;
            this.bhuella = huella;
            this.dfecregistro = FecRegistro;
            this.icvetipoPersona = cveTipoPersona;
            this.bstatus = Status;
            this.imano = Mano;
            this.idedo = Dedo;
        }

        /// <summary>
        /// This is a shallow copy. bhuella is copied as a reference, so both instances share one
        /// array, and a change to its bytes shows through both.
        /// </summary>
        public HDDigitalHuellaDto(HDDigitalHuellaDto dto)
        {
            this.snss = dto.snss;
            this.scurpnino = dto.scurpnino;
            this.bhuella = dto.bhuella;
            this.cCURP = dto.cCURP;
            this.dfecregistro = dto.dfecregistro;
            this.icvetipoPersona = dto.icvetipoPersona;
            this.bstatus = dto.bstatus;
            this.imano = dto.imano;
            this.idedo = dto.idedo;
        }
        #endregion Constructors

        #region Getter y Setter
        /// <summary>
        /// Get and Set sNSS
        /// </summary>
        public string sNSS
        {
            get { return this.snss; }
            set { this.snss = value; }
        }

        /// <summary>
        /// Get and Set sCURPNino
        /// </summary>
        public string sCURPNino
        {
            get { return this.scurpnino; }
            set { this.scurpnino = value; }
        }

        /// <summary>
        /// Get and Set bHuella
        /// </summary>
        public byte[] bHuella
        {
            get { return this.bhuella; }
            set { this.bhuella = value; }
        }

        /// <summary>
        /// Get and Set sCURP
        /// </summary>
        public string sCURP
        {
            get { return this.cCURP; }
            set { this.cCURP = value; }
        }

        /// <summary>
        /// Get and Set dFecRegistro
        /// </summary>
        public DateTime dFecRegistro
        {
            get { return this.dfecregistro; }
            set { this.dfecregistro = value; }
        }

        /// <summary>
        /// Get and Set iCveTipoPersona
        /// </summary>
        public Int32 iCveTipoPersona
        {
            get { return this.icvetipoPersona; }
            set { this.icvetipoPersona = value; }
        }

        /// <summary>
        /// Get and Set bStatus
        /// </summary>
        public bool bStatus
        {
            get { return this.bstatus; }
            set { this.bstatus = value; }
        }

        public Int32 iMano
        {
            get { return this.imano; }
            set { this.imano = value; }
        }

        /// <summary>
        /// Get and Set iDedo
        /// </summary>
        public Int32 iDedo
        {
            get { return this.idedo; }
            set { this.idedo = value; }
        }
        #endregion
        #region Metodos
        /// <summary>
        /// Concatenating bHuella appends the array's type name (System.Byte[]), or nothing when it
        /// is null, never its bytes. dFecRegistro prints through DateTime.ToString() under the
        /// current culture.
        /// </summary>
        public override string ToString()
        {
            string row = "";
            row += base.ToString();
            row = row + this.sNSS + "|";
            row = row + this.sCURPNino + "|";
            row = row + this.bHuella + "|";
            row = row + this.sCURP + "|";
            row = row + this.dFecRegistro + "|";
            row = row + this.iCveTipoPersona + "|";
            row = row + this.bStatus + "|";
            row = row + this.iMano + "|";
            row = row + this.iDedo + "|";
            return row;
        }

        /// <summary>
        /// Sets only the four reference-typed properties to null. The date, codes and flag keep
        /// their values, because value types cannot hold null.
        /// </summary>
        public override void StartNullDto()
        {
            this.sNSS = null;
            this.sCURPNino = null;
            this.bHuella = null;
            this.sCURP = null;

        }
        #endregion Metodos
    }
}
