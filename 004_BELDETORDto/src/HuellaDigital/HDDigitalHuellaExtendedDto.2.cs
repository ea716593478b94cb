using System;


namespace BELDETOR.Dto.HuellaDigital
{
    /// <summary>
    /// Clase para mapeo de datos extendidos de HDDigitalHuella 
    /// </summary>

    public class HDDigitalHuellaExtendedDto : HDDigitalHuellaDto
    {
        #region Campos

        private short iaccionRegistro = 0;
        private string sdescMano = "";
        private string sdescDedo = "";
        private string scurpDigitalH = "";

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por default sin parametros
        /// </summary>
        public HDDigitalHuellaExtendedDto()
        {
        }

        /// <summary>
        /// Constructor que copia los datos de otro DTO
        /// <param name="dto">DTO que contiene la información a copiar</param>
        /// </summary>
        public HDDigitalHuellaExtendedDto(HDDigitalHuellaExtendedDto dto)
            : base(dto)
        {
            // Because the base copy constructor copies only NSS, child CURP and fingerprint, the
            // copy also leaves the base hand, finger and CURP at their defaults.
            this.iaccionRegistro = dto.iaccionRegistro;
            this.sdescMano = dto.sdescMano;
            this.sdescDedo = dto.sdescDedo;
            this.scurpDigitalH = dto.scurpDigitalH;

        }
        #endregion

        #region Propiedades

        /// <summary>
        /// iAccionRegistro
        /// </summary>
        public short iAccionRegistro
        {
            get { return iaccionRegistro; }
            set { iaccionRegistro = value; }
        }

        /// <summary>
        /// DescMano
        /// </summary>
        public string sDescMano
        {
            get { return sdescMano; }
            set { sdescMano = value; }
        }

        /// <summary>
        /// DescDedo
        /// </summary>
        public string sDescDedo
        {
            get { return sdescDedo; }
            set { sdescDedo = value; }
        }

        /// <summary>
        /// CURPDigitalH
        /// </summary>
        public string sCURPDigitalH
        {
            get { return scurpDigitalH; }
            set { scurpDigitalH = value; }
        }




        #endregion

        #region Methods
        /// <summary>
        /// Convierte a un cadena de caracteres el objeto
        /// </summary>
        /// <returns>Cadena con el contenido del objeto</returns>
        public override string ToString()
        {
            String cadena = "";
            cadena += base.ToString();
            // The extended descriptions and the CURP follow the base fields, each followed by "|".
            cadena = cadena + sDescMano + "|";
            cadena = cadena + sDescDedo + "|";
            cadena = cadena + sCURPDigitalH + "|";
            return cadena;
        }


        /// <summary>
        /// Inicializa un dto
        /// </summary>
        public override void StartNullDto()
        {
            // These fields are set to null before the base is cleared; the action value keeps its
            // value.
            this.sDescMano = null;
            this.sDescDedo = null;
            this.sCURPDigitalH = null;
            base.StartNullDto();
        }


        #endregion
    }

}
