/*
 * Adds twenty-five values to the inherited BajaDto data: texts, keys, nullable dates and nullable
 * year and month numbers. Each one sits behind a plain get/set property that stores whatever it is
 * given. The copy constructor first hands the source to the base copy constructor and then copies
 * these fields, so a copy carries both layers. ToString puts the base text first and then appends
 * most of these values, each followed by '|', giving one flat line read by position. StartNullDto
 * sets most of the fields here to null and then lets the base clear its own part.
 */
using System;

namespace BELDETOR.Dto.Bajas
{
    public class BajaExtendedDto : BajaDto
    {
        /// <summary>
        /// The nullable dates start at the time each instance is built, not at null, so an
        /// untouched object reports its creation moment. Each initializer reads the clock
        /// separately, so two of these dates can differ by a few ticks.
        /// </summary>
        private Nullable<DateTime> dfechaInscripcion = DateTime.Now;
        /// <summary>
        /// Strings start empty rather than null, so a fresh object prints empty columns. Callers
        /// can read them without a null check until StartNullDto or a setter stores null.
        /// </summary>
        private String sdescripcionSala = "";
        private String sdescripcionTipoBaja = "";
        private String sdescripcionMotivo = "";
        private Nullable<DateTime> dfechaBajaSINDO = DateTime.Now;
        private String sapellidoPaterno = "";
        private String sapellidoMaterno = "";
        private String snombre = "";
        private Nullable<DateTime> dfechaInicio = DateTime.Now;
        private Nullable<DateTime> dfechaFin = DateTime.Now;
        private String scveDelegacion = "";
        private String scveLocalidad = "";
        private String sdescDelegacion = "";
        private String sdescLocalidad = "";
        /// <summary>
        /// This month is kept as text, apart from the numeric month in imes, and no code here keeps
        /// the two in agreement.
        /// </summary>
        private String smesBaja = "";
        private String scveEstatus = "";
        private String scveNumeroUnidad = "";
        /// <summary>
        /// Year and month start at 0, so a fresh object prints 0 in those columns. Only
        /// StartNullDto or a setter makes them null, and a null prints as an empty column.
        /// </summary>
        private Nullable<Int32> ianio = 0;
        private Nullable<Int32> imes = 0;
        private String smesinfo = "";
        private String sdescmoviemiento = "";
        private String sdescsala = "";
        /// <summary>
        /// sfechaNacimiento is a string, not a DateTime like the other dates, so ToString writes it
        /// exactly as stored, with no culture formatting.
        /// </summary>
        private String sfechaNacimiento = "";
        private String snss = "";
        /// <summary>
        /// Starts at 0 like the other numbers; a null stored here prints as an empty last column.
        /// </summary>
        private Nullable<Int32> iesaseguradoDRARONO = 0;

        /// <summary>
        /// The base parameterless constructor runs first, and every field here keeps its
        /// initializer value.
        /// </summary>
        public BajaExtendedDto() : base()
        {
        }

        /// <summary>
        /// Copies field by field from dto, reading its private fields directly. A null dto ends in
        /// a NullReferenceException at the latest when the first field is read.
        /// </summary>
        public BajaExtendedDto(BajaExtendedDto dto)
            : base(dto)
        {
            // Each value, null included, is taken over as it stands. The strings are shared
            // references, which is harmless because .NET strings are immutable, and the nullable
            // dates and numbers are value types copied outright.
            this.dfechaInscripcion = dto.dfechaInscripcion;
            this.sdescripcionSala = dto.sdescripcionSala;
            this.sdescripcionTipoBaja = dto.sdescripcionTipoBaja;
            this.sdescripcionMotivo = dto.sdescripcionMotivo;
            this.dfechaBajaSINDO = dto.dfechaBajaSINDO;
            this.sapellidoPaterno = dto.sapellidoPaterno;
            this.sapellidoMaterno = dto.sapellidoMaterno;
            this.snombre = dto.snombre;
            this.dfechaInicio = dto.dfechaInicio;
            this.dfechaFin = dto.dfechaFin;
            this.scveDelegacion = dto.scveDelegacion;
            this.scveLocalidad = dto.scveLocalidad;
            this.sdescDelegacion = dto.sdescDelegacion;
            this.sdescLocalidad = dto.sdescLocalidad;
            this.smesBaja = dto.smesBaja;
            this.scveEstatus = dto.scveEstatus;
            this.scveNumeroUnidad = dto.scveNumeroUnidad;
            this.ianio = dto.ianio;
            this.imes = dto.imes;
            this.smesinfo = dto.smesinfo;
            this.sdescmoviemiento = dto.sdescmoviemiento;
            this.sdescsala = dto.sdescsala;
            this.sfechaNacimiento = dto.sfechaNacimiento;
            this.snss = dto.snss;
            this.iesaseguradoDRARONO = dto.iesaseguradoDRARONO;
        }

        #region Propiedades - Miembros Públicos
        /// <summary>
        /// Each property below is a bare pass-through to its field, with no validation, trimming or
        /// range check, and each one accepts null.
        /// </summary>
        public System.Nullable<System.DateTime> dFechaInscripcion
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

        public System.String sDescripcionSala
        {
            get
            {
                return this.sdescripcionSala;
            }

            set
            {
                this.sdescripcionSala = value;
            }
        }

        public System.String sDescripcionTipoBaja
        {
            get
            {
                return this.sdescripcionTipoBaja;
            }

            set
            {
                this.sdescripcionTipoBaja = value;
            }
        }

        public System.String sDescripcionMotivo
        {
            get
            {
                return this.sdescripcionMotivo;
            }

            set
            {
                this.sdescripcionMotivo = value;
            }
        }

        public System.Nullable<System.DateTime> dFechaBajaSINDO
        {
            get
            {
                return this.dfechaBajaSINDO;
            }
            set
            {
                this.dfechaBajaSINDO = value;
            }
        }

        public System.String sApellidoPaterno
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

        public System.String sApellidoMaterno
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

        public System.String sNombre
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

        public System.Nullable<System.DateTime> dFechaInicio
        {
            get
            {
                return this.dfechaInicio;
            }
            set
            {
                this.dfechaInicio = value;
            }
        }

        public System.Nullable<System.DateTime> dFechaFin
        {
            get
            {
                return this.dfechaFin;
            }

            set
            {
                this.dfechaFin = value;
            }

        }

        public System.String sCveDelegacion
        {
            get
            {
                return this.scveDelegacion;
            }

            set
            {
                this.scveDelegacion = value;
            }
        }

        public System.String sCveLocalidad
        {
            get
            {
                return this.scveLocalidad;
            }

            set
            {
                this.scveLocalidad = value;
            }
        }

        public System.String sDescDelegacion
        {
            get
            {
                return this.sdescDelegacion;
            }

            set
            {
                this.sdescDelegacion = value;
            }
        }

        public System.String sDescLocalidad
        {
            get
            {
                return this.sdescLocalidad;
            }

            set
            {
                this.sdescLocalidad = value;
            }
        }

        public System.String sMesBaja
        {
            get
            {
                return this.smesBaja;
            }

            set
            {
                this.smesBaja = value;
            }

        }

        public System.String sCveEstatus
        {
            get
            {
                return this.scveEstatus;
            }

            set
            {
                this.scveEstatus = value;
            }
        }

        public System.String sCveNumeroUnidad
        {
            get
            {
                return this.scveNumeroUnidad;
            }

            set
            {
                this.scveNumeroUnidad = value;
            }
        }

        /// <summary>
        /// iAnio and iMes accept any Int32 or null; nothing limits the month to 1 to 12 or the year
        /// to any range.
        /// </summary>
        public System.Nullable<System.Int32> iAnio
        {
            get
            {
                return this.ianio;
            }

            set
            {
                this.ianio = value;
            }
        }
        public System.Nullable<System.Int32> iMes
        {
            get
            {
                return this.imes;
            }

            set
            {
                this.imes = value;
            }
        }

        public System.String sMesInfo
        {
            get
            {
                return this.smesinfo;
            }

            set
            {
                this.smesinfo = value;
            }
        }

        public System.String sDescMoviemiento
        {
            get
            {
                return this.sdescmoviemiento;
            }

            set
            {
                this.sdescmoviemiento = value;
            }
        }

        public System.String sDescSala
        {
            get
            {
                return this.sdescsala;
            }

            set
            {
                this.sdescsala = value;
            }
        }

        public System.String sFechaNacimiento
        {
            get
            {
                return this.sfechaNacimiento;
            }

            set
            {
                this.sfechaNacimiento = value;
            }
        }

        public System.String sNSS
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

        public System.Nullable<System.Int32> iEsAseguradoDRARONO
        {
            get
            {
                return this.iesaseguradoDRARONO;
            }

            set
            {
                this.iesaseguradoDRARONO = value;
            }
        }



        #endregion
        #region Funciones - Miembros Públicos

        /// <summary>
        /// For a fresh object the date columns show the construction time, the text columns are
        /// empty, and iAnio, iMes and iEsAseguradoDRARONO print as 0. After StartNullDto those
        /// numbers print as empty columns too. A null string or number is appended as nothing, so
        /// building the text never throws on null. Values are not escaped, so a '|' inside any
        /// value shifts every later column for a reader that splits on it.
        /// </summary>
        public override System.String ToString()
        {
            string svalue = "";
            // The base part comes first, so the columns added here start right after whatever the
            // base ToString ends with.
            svalue += base.ToString();
            // A null dFechaInscripcion, as StartNullDto leaves it, prints as empty.
            // The date is written in the current culture's short date form,
            // without the time.
            svalue = svalue + (this.dFechaInscripcion.HasValue ? this.dFechaInscripcion.Value.ToShortDateString() : "") + '|';
            svalue = svalue + this.sDescripcionSala + '|';
            svalue = svalue + this.sDescripcionTipoBaja + '|';
            svalue = svalue + this.sDescripcionMotivo + '|';
            svalue = svalue + this.sApellidoPaterno + '|';
            svalue = svalue + this.sApellidoMaterno + '|';
            svalue = svalue + this.sNombre + '|';
            // Unlike the inscription date, these two print with their time part in the current
            // culture's default format. Like it, they print as empty when null.
            svalue = svalue + this.dFechaInicio + '|';
            svalue = svalue + this.dFechaFin + '|';
            svalue = svalue + this.sCveDelegacion + '|';
            svalue = svalue + this.sCveLocalidad + '|';
            svalue = svalue + this.sDescDelegacion + '|';
            svalue = svalue + this.sDescLocalidad + '|';
            svalue = svalue + this.sMesBaja + '|';
            svalue = svalue + this.sCveEstatus + '|';
            svalue = svalue + this.sCveNumeroUnidad + '|';
            // Nullable ints print as digits, or as nothing when null. The '|' is appended either
            // way, so the column count stays the same.
            svalue = svalue + this.iAnio + '|';
            svalue = svalue + this.iMes + '|';
            svalue = svalue + this.sMesInfo + '|';
            svalue = svalue + this.sDescMoviemiento + '|';
            svalue = svalue + this.sDescSala + '|';
            svalue = svalue + this.sFechaNacimiento + '|';
            svalue = svalue + this.sNSS + '|';
            // The text ends with '|', so splitting it on '|' yields one empty element after the
            // last value.
            svalue = svalue + this.iEsAseguradoDRARONO + '|';

            return svalue;
        }

        /// <summary>
        /// Sets this class's values to null through their setters and only then calls the base. A
        /// later ToString then prints empty columns for them, including the dates that until now
        /// held the construction time.
        /// </summary>
        public override void StartNullDto()
        {
            this.dFechaInscripcion = null;
            this.sDescripcionSala = null;
            this.sDescripcionMotivo = null;
            this.dFechaBajaSINDO = null;
            this.sApellidoPaterno = null;
            this.sApellidoMaterno = null;
            this.sNombre = null;
            this.dFechaInicio = null;
            this.dFechaFin = null;
            this.sCveDelegacion = null;
            this.sCveLocalidad = null;
            this.sDescDelegacion = null;
            this.sDescLocalidad = null;
            this.sMesBaja = null;
            this.sCveEstatus = null;
            this.sCveNumeroUnidad = null;
            // The numbers become null rather than 0, so ToString prints empty columns here instead
            // of "0".
            this.iAnio = null;
            this.iMes = null;
            this.sMesInfo = null;
            this.sDescMoviemiento = null;
            this.sDescSala = null;
            this.sFechaNacimiento = null;
            this.sNSS = null;
            this.iEsAseguradoDRARONO = null;
            // The base is cleared last, after this class's own values.
            base.StartNullDto();
        }
        #endregion
    }
}
