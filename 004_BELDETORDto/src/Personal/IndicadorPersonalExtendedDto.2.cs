using System;


namespace BELDETOR.Dto.Personal
{
    /// <summary>
    /// Clase para mapeo de datos extendidos de IndicadorPersonal 
    /// </summary>
    public class IndicadorPersonalExtendedDto : IndicadorPersonalDto
    {
        #region Campos

        private string smesConsulta = "";
        private string scveTurno = "";
        private string sdescTurno = "";
        private short? sicveCategoria = 0;
        private string sdescCategoria = "";
        private string scveNumeroSala = "";
        private string sdescSala = "";
        private string snombreCompleto = "";
        /// <summary>
        /// The default is a real DateTime (the minimum value), not null, so a new object can be
        /// printed before a day is assigned.
        /// </summary>
        private DateTime? ddia = new DateTime();
        private string stipoAsistencia = "";
        private string scurp = "";
        private string shoraEntrada = "";
        /// <summary>
        /// The entry and exit sequence numbers start at 0 rather than null.
        /// </summary>
        private int? isecEntrada = 0;
        private string shoraSalida = "";
        private int? isecSalida = 0;

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por default sin parametros
        /// </summary>
        public IndicadorPersonalExtendedDto()
        {
        }

        /// <summary>
        /// Constructor que copia los datos de otro DTO
        /// <param name="dto">DTO que contiene la información a copiar</param>
        /// </summary>
        public IndicadorPersonalExtendedDto(IndicadorPersonalExtendedDto dto)
            : base(dto)
        {
            // Every extended field is copied, so the new object carries the same query month,
            // shift, room, person and entry and exit times as the source.
            this.smesConsulta = dto.smesConsulta;
            this.scveTurno = dto.scveTurno;
            this.sdescTurno = dto.sdescTurno;
            this.sicveCategoria = dto.sicveCategoria;
            this.sdescCategoria = dto.sdescCategoria;
            this.scveNumeroSala = dto.scveNumeroSala;
            this.sdescSala = dto.sdescSala;
            this.snombreCompleto = dto.snombreCompleto;
            // The nullable date is a value type, so the copy holds its own date and later changes
            // to the source do not affect it.
            this.ddia = dto.ddia;
            this.stipoAsistencia = dto.stipoAsistencia;
            this.scurp = dto.scurp;
            this.shoraEntrada = dto.shoraEntrada;
            this.isecEntrada = dto.isecEntrada;
            this.shoraSalida = dto.shoraSalida;
            this.isecSalida = dto.isecSalida;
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
        /// Clave de la sCveTurno
        /// </summary>
        public string sCveTurno
        {
            get { return scveTurno; }
            set { scveTurno = value; }
        }

        /// <summary>
        /// Descripcion de la sDescTurno
        /// </summary>
        public string sDescTurno
        {
            get { return sdescTurno; }
            set { sdescTurno = value; }
        }


        /// <summary>
        /// Clave deL siCveCategoria
        /// </summary>
        public short? siCveCategoria
        {
            get { return sicveCategoria; }
            set { sicveCategoria = value; }
        }

        /// <summary>
        /// Descripcion de la sDescCategoria
        /// </summary>
        public string sDescCategoria
        { get { return sdescCategoria; } set { sdescCategoria = value; } }

        /// <summary>
        /// Clave de la sCveNumeroSala
        /// </summary>
        public string sCveNumeroSala
        {
            get { return scveNumeroSala; }
            set { scveNumeroSala = value; }
        }

        /// <summary>
        /// Descripcion de la sdescSala
        /// </summary>
        public string sDescSala
        {
            get { return sdescSala; }
            set { sdescSala = value; }
        }

        /// <summary>
        /// Descripcion de la sNombreCompleto
        /// </summary>
        public string sNombreCompleto
        {
            get { return snombreCompleto; }
            set { snombreCompleto = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor Fecha Registro del objeto
        /// </summary>
        public DateTime? dDia
        {
            get { return ddia; }
            set { ddia = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor sTipoAsistencia del objeto
        /// </summary>
        public string sTipoAsistencia
        {
            get { return stipoAsistencia; }
            set { stipoAsistencia = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor sCURP del objeto
        /// </summary>
        public string sCurp
        {
            get { return scurp; }
            set { scurp = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor sHoraEntrada del objeto
        /// </summary>
        public string sHoraEntrada
        {
            get { return shoraEntrada; }
            set { shoraEntrada = value; }
        }
        /// <summary>
        /// Propiedad que almacena el valor sHoraSalida del objeto
        /// </summary>
        public string sHoraSalida
        {
            get { return shoraSalida; }
            set { shoraSalida = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor iSecEntrada del objeto
        /// </summary>
        public int? iSecEntrada
        {
            get { return isecEntrada; }
            set { isecEntrada = value; }
        }

        /// <summary>
        /// Propiedad que almacena el valor iSecSalida del objeto
        /// </summary>
        public int? iSecSalida
        {
            get { return isecSalida; }
            set { isecSalida = value; }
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
            cadena = cadena + sCveTurno + "|";
            cadena = cadena + sDescTurno + "|";
            // An empty nullable key adds an empty segment rather than failing.
            cadena = cadena + siCveCategoria.ToString() + "|";
            cadena = cadena + sDescCategoria + "|";
            cadena = cadena + sCveNumeroSala + "|";
            cadena = cadena + sDescSala + "|";
            cadena = cadena + sNombreCompleto + "|";
            // An empty date adds an empty segment rather than failing.
            cadena = cadena + (dDia.HasValue ? dDia.Value.ToShortDateString() : "") + "|";
            cadena = cadena + sTipoAsistencia + "|";
            cadena = cadena + sCurp + "|";
            cadena = cadena + sHoraEntrada + "|";
            cadena = cadena + sHoraSalida + "|";
            // The times are written before the sequence numbers, while the fields are declared in
            // the order entry time, entry number, exit time, exit number.
            cadena = cadena + iSecEntrada.ToString() + "|";
            cadena = cadena + iSecSalida.ToString() + "|";
            return cadena;
        }
        /// <summary>
        /// Inicializa un dto
        /// </summary>
        public override void StartNullDto()
        {
            // Only these fields are set to null here; iSecEntrada, iSecEntrada's time and
            // iSecSalida keep their current values.
            this.sMesConsulta = null;
            this.sCveTurno = null;
            this.sDescTurno = null;
            this.siCveCategoria = null;
            this.sDescCategoria = null;
            this.sCveNumeroSala = null;
            this.sDescSala = null;
            this.sNombreCompleto = null;
            // After this, ToString writes an empty segment for dDia until it is assigned again.
            this.dDia = null;
            this.sTipoAsistencia = null;
            this.sCurp = null;
            base.StartNullDto();
        }
        #endregion
    }
}
