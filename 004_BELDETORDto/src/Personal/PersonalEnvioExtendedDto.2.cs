using System;


namespace BELDETOR.Dto.Personal
{
    /// <summary>
    /// Clase para mapeo de datos extendidos de Personal 
    /// </summary>
    public class PersonalEnvioExtendedDto : PersonalDto
    {
        #region Campos

        /// <summary>
        /// This class adds the daily attendance fields for a send, directly on top of PersonalDto.
        /// </summary>
        private string smesConsulta = "";
        private string scveNumeroSalaDia = "";
        private string snombreCompleto = "";
        /// <summary>
        /// The default is a real DateTime (the minimum value), not null, so a new object can be
        /// printed before a day is assigned.
        /// </summary>
        private DateTime? ddia = new DateTime();
        private string stipoAsistencia = "";
        private int? iconsecutivoEntrada = 0;
        private string shoraEntrada = "";
        private int? iconsecutivoSalida = 0;
        private string shoraSalida = "";

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por default sin parametros
        /// </summary>
        public PersonalEnvioExtendedDto()
        {
        }

        /// <summary>
        /// Constructor que copia los datos de otro DTO
        /// <param name="dto">DTO que contiene la información a copiar</param>
        /// </summary>
        public PersonalEnvioExtendedDto(PersonalEnvioExtendedDto dto)
            : base(dto)
        {
            // Every extended field is copied after the base constructor has copied the PersonalDto
            // data.
            this.smesConsulta = dto.smesConsulta;
            this.scveNumeroSalaDia = dto.scveNumeroSalaDia;
            this.snombreCompleto = dto.snombreCompleto;
            this.ddia = dto.ddia;
            this.stipoAsistencia = dto.stipoAsistencia;
            this.iconsecutivoEntrada = dto.iconsecutivoEntrada;
            this.shoraEntrada = dto.shoraEntrada;
            this.iconsecutivoSalida = dto.iconsecutivoSalida;
            this.shoraSalida = dto.shoraSalida;
        }
        #endregion

        #region Propiedades

        /// <summary>
        /// sMesConsulta
        /// </summary>
        public string sMesConsulta
        {
            get { return smesConsulta; }
            set { smesConsulta = value; }
        }

        /// <summary>
        /// sCveNumeroSalaDia
        /// </summary>
        public string sCveNumeroSalaDia
        {
            get { return scveNumeroSalaDia; }
            set { scveNumeroSalaDia = value; }
        }

        /// <summary>
        /// sNombreCompleto
        /// </summary>
        public string sNombreCompleto
        {
            get { return snombreCompleto; }
            set { snombreCompleto = value; }
        }

        /// <summary>
        /// dDia
        /// </summary>
        public DateTime? dDia
        {
            get { return ddia; }
            set { ddia = value; }
        }

        /// <summary>
        /// sTipoAsistencia 
        /// </summary>
        public string sTipoAsistencia 
        {
            get { return stipoAsistencia ; }
            set { stipoAsistencia  = value; }
        }

        /// <summary>
        /// iConsecutivoEntrada
        /// </summary>
        public int? iConsecutivoEntrada
        {
            get { return iconsecutivoEntrada; }
            set { iconsecutivoEntrada = value; }
        }

        /// <summary>
        /// sHoraEntrada
        /// </summary>
        public  string sHoraEntrada
        {
            get { return shoraEntrada; }
            set { shoraEntrada = value; }
        }

        /// <summary>
        /// iConsecutivoSalida
        /// </summary>
        public int? iConsecutivoSalida
        {
            get { return iconsecutivoSalida; }
            set { iconsecutivoSalida = value; }
        }
        /// <summary>
        /// sHoraSalida
        /// </summary>
        public string sHoraSalida
        {
            get { return shoraSalida ; }
            set { shoraSalida  = value; }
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
            // The fields are appended after the base text in a fixed order, each followed by "|";
            // anything that splits this line depends on that order.
            cadena = cadena + sMesConsulta + "|";
            cadena = cadena + sCveNumeroSalaDia + "|";
            cadena = cadena + sNombreCompleto + "|";
            // An empty dDia prints as an empty segment, as after StartNullDto. The format follows
            // the current culture.
            cadena = cadena + (dDia.HasValue ? dDia.Value.ToShortDateString() : "") + "|";
            cadena = cadena + sTipoAsistencia + "|";
            // Empty nullable sequence numbers print as empty segments, which keeps the field count
            // fixed.
            cadena = cadena + iConsecutivoEntrada.ToString() + "|";
            cadena = cadena + sHoraEntrada + "|";
            cadena = cadena + iConsecutivoSalida.ToString() + "|";
            cadena = cadena + sHoraSalida + "|";
            return cadena;
        }

        /// <summary>
        /// Inicializa un dto
        /// </summary>
        public override void StartNullDto()
        {
            // All nine extended fields are set to null, including the sequence numbers, before the
            // base is cleared.
            this.sMesConsulta = null;
            this.sCveNumeroSalaDia = null;
            this.sNombreCompleto = null;
            this.dDia = null;
            this.sTipoAsistencia = null;
            this.iConsecutivoEntrada = null;
            this.sHoraEntrada = null;
            this.iConsecutivoSalida = null;
            this.sHoraSalida = null;             
            base.StartNullDto();
        }


        #endregion
    }

}
