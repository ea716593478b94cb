/*
 * Holds one record of three name strings (sApellidoPaterno, sApellidoMaterno, sNombre), a CURP
 * string, two dates, NSS and gender strings, a status key, a modification counter, a byte array
 * btFoto and a send flag. The dates, status, counter and flag are Nullable, so StartNullDto can
 * set all twelve properties to null. The full constructor accepts only non-null values and wraps
 * them. The copy constructor moves each field across, and ToString renders all twelve values
 * separated by pipes after the base text.
 */
using System;

namespace BELDETOR.Dto
{    public class NinoDto : AbstractDto {
        #region Atributos
        /// <summary>
        /// Starts null, unlike the string fields, which start empty. Code reading btFoto must
        /// handle null even on a freshly built instance.
        /// </summary>
        private byte[] btfoto = null;
            private string sapellidoPaterno="";
            private string scurpNino="";
            private string sapellidoMaterno="";
            private string snombre="";
            /// <summary>
            /// Both dates default to the construction time rather than null. Only StartNullDto or
            /// an explicit assignment makes them null.
            /// </summary>
            private Nullable<System.DateTime> dfechaNacimiento=new Nullable<System.DateTime>(System.DateTime.Now);
            private Nullable<System.DateTime> dfechaInscripcion=new Nullable<System.DateTime>(System.DateTime.Now);
            private string snss="";
            private string sgenero="";
            /// <summary>
            /// The status key and the counter start at zero and the send flag at false, each
            /// wrapped in Nullable so they can later be cleared.
            /// </summary>
            private Nullable<Int16> sicveEstatus=new Nullable<Int16>((Int16)0);
            private Nullable<Int32> inumeroModificacion=new Nullable<Int32>(0);
            private Nullable<bool> benviar=new Nullable<bool>(false);
        #endregion
        #region Contructores
        public NinoDto() {
        }

        /// <summary>
        /// Every value-type argument is non-nullable and wrapped here, so an instance from this
        /// constructor has no null dates, status, counter or flag. btfoto is stored by reference,
        /// so later changes to the caller's array show through btFoto.
        /// </summary>
        public NinoDto(string sapellidoPaterno, string scurpNino, string sapellidoMaterno, string snombre, System.DateTime dfechaNacimiento, System.DateTime dfechaInscripcion, string snss, string sgenero, Int16 sicveEstatus, Int32 inumeroModificacion, byte[] btfoto, Boolean benviar) {
            this.sapellidoPaterno = sapellidoPaterno;
            this.scurpNino = scurpNino;
            this.sapellidoMaterno = sapellidoMaterno;
            this.snombre = snombre;
            this.dfechaNacimiento = new Nullable<System.DateTime>(dfechaNacimiento);
            this.dfechaInscripcion = new Nullable<System.DateTime>(dfechaInscripcion);
            this.snss = snss;
            this.sgenero = sgenero;
            this.sicveEstatus = new Nullable<Int16>(sicveEstatus);
            this.inumeroModificacion = new Nullable<Int32>(inumeroModificacion);
            this.btfoto = btfoto;
            this.benviar = new Nullable<Boolean>(benviar);
        }

        /// <summary>
        /// Makes a shallow copy. The strings and Nullable values are independent, but btfoto refers
        /// to the same array as the source, so editing the bytes through one instance changes the
        /// other.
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
        #endregion
        #region Propiedades
        public string sApellidoPaterno {
            get { return this.sapellidoPaterno; }
            set { this.sapellidoPaterno = value; }
        }
        public string sCURPNino {
            get { return this.scurpNino; }
            set { this.scurpNino = value; }
        }
        public string sApellidoMaterno {
            get { return this.sapellidoMaterno; }
            set { this.sapellidoMaterno = value; }
        }
        public string sNombre {
            get { return this.snombre; ; }
            set { this.snombre = value; }
        }
        public Nullable<System.DateTime> dFechaNacimiento {
            get { return this.dfechaNacimiento; }
            set { this.dfechaNacimiento = value; }
        }
        public Nullable<System.DateTime> dFechaInscripcion {
            get { return this.dfechaInscripcion; }
            set { this.dfechaInscripcion = value; }
        }
        public string sNSS {
            get { return this.snss; }
            set { this.snss = value; }
        }
        public string sGenero {
            get { return this.sgenero; }
            set { this.sgenero = value; }
        }
        public Nullable<Int16> siCveEstatus {
            get { return this.sicveEstatus; }
            set { this.sicveEstatus = value; }
        }
        public Nullable<Int32> iNumeroModificacion {
            get { return this.inumeroModificacion; }
            set { this.inumeroModificacion = value; }
        }
        public byte[] btFoto {
            get { return this.btfoto; }
            set { this.btfoto = value; }
        }
        public Nullable<bool> bEnviar {
            get { return this.benviar; }
            set { this.benviar = value; }
        }
		#endregion
        #region Metodos
        /// <summary>
        /// Null strings and empty Nullables add nothing, so a fully cleared instance prints as the
        /// base text plus twelve pipes. btFoto is an array, so a non-null photo prints as its type
        /// name "System.Byte[]" rather than its contents.
        /// </summary>
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.sApellidoPaterno + "|";
            cla = cla + this.sCURPNino + "|";
            cla = cla + this.sApellidoMaterno + "|";
            cla = cla + this.sNombre + "|";
            cla = cla + this.dFechaNacimiento.ToString() + "|";
            cla = cla + this.dFechaInscripcion.ToString() + "|";
            cla = cla + this.sNSS + "|";
            cla = cla + this.sGenero + "|";
            cla = cla + this.siCveEstatus + "|";
            cla = cla + this.iNumeroModificacion + "|";
            cla = cla + this.btFoto + "|";
            cla = cla + this.bEnviar + "|";
            return cla;
        }
        /// <summary>
        /// Sets all twelve properties to null, including the dates, status, counter and flag.
        /// ToString still works afterwards, but reading .Value from any of these Nullable
        /// properties throws InvalidOperationException.
        /// </summary>
        public override void StartNullDto() {
            this.sApellidoPaterno = null;
            this.sCURPNino = null;
            this.sApellidoMaterno = null;
            this.sNombre = null;
            this.dFechaNacimiento = null;
            this.dFechaInscripcion = null;
            this.sNSS = null;
            this.sGenero = null;
            this.siCveEstatus = null;
            this.iNumeroModificacion = null;
            this.btFoto = null;
            this.bEnviar = null;
        }
		#endregion
    }
}
