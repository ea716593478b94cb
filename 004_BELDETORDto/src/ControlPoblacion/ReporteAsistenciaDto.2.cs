/*
 * Carries one row of an attendance report for a child. It holds attendance type, CURP, name,
 * birth, enrolment, leave and day dates, leave reason, current and next room, and a manual marker.
 * It also holds delegation, unit, month, room and shift keys, a child factor, and tutor-type and
 * continuity values at start and end with their dates. The copy constructor duplicates every
 * field. ToString writes the values up to fFactorNino after the AbstractDto text, each followed by
 * '|'. The class has no StartNullDto override, so its non-nullable dates and numbers always hold a
 * value.
 */
using BELDETOR.Dto;
using System;

namespace BELDETOR.Dto.ControlPoblacion
{
    public class ReporteAsistenciaDto : AbstractDto
    {
        private string stipoasistencia = "";
        private string scurpnino = "";
        /// <summary>
        /// Each DateTime initializer is evaluated when the object is created. An unset dNacimiento,
        /// dInscripcion, dBaja or dDia therefore reads as that creation instant, not as
        /// DateTime.MinValue.
        /// </summary>
        private DateTime dnacimiento = DateTime.Now;
        private DateTime dinscripcion = DateTime.Now;
        private DateTime dbaja = DateTime.Now;
        private string scvemotivobaja = "";
        private string snombre = "";
        private DateTime ddia = DateTime.Now;
        private string ssalaactual = "";
        private string ssalasiguiente = "";
        /// <summary>
        /// Stored as a short, so ToString writes a number such as "0" rather than True or False.
        /// </summary>
        private short besmanual;
        private string scvedelegacion = "";
        private string scvenumerounidad = "";
        private string smesconsulta = "";
        private string scvenumerosala = "";
        private string scveturno = "";
        /// <summary>
        /// Decimal keeps its scale, so the default 0.0m prints as "0.0" (with the current culture's
        /// decimal separator), not "0".
        /// </summary>
        private decimal ffactornino = 0.0m;
        /// <summary>
        /// The tutor-type shorts start at 0 and the continuity flags at false. The two DateTime?
        /// fields start as null, unlike the other dates, which start at the creation time.
        /// </summary>
        private short itipoTutorInicio;
        private short itipoTutorFinal;
        private DateTime? dfechaCambioTipoTutor;
        private bool bcontinuidadInicio;
        private bool bcontinuidadFinal;
        private DateTime? dfechaContinuidad;


        public ReporteAsistenciaDto() { }

        /// <summary>
        /// Copies all twenty-three fields one by one; the base part is built by AbstractDto's
        /// parameterless constructor.
        /// </summary>
        public ReporteAsistenciaDto(ReporteAsistenciaDto dto)
        {
            this.stipoasistencia = dto.stipoasistencia;
            this.scurpnino = dto.scurpnino;
            this.dnacimiento = dto.dnacimiento;
            this.dinscripcion = dto.dinscripcion;
            this.dbaja = dto.dbaja;
            this.scvemotivobaja = dto.scvemotivobaja;
            this.snombre = dto.snombre;
            this.ddia = dto.ddia;
            this.ssalaactual = dto.ssalaactual;
            this.ssalasiguiente = dto.ssalasiguiente;
            this.besmanual = dto.besmanual;
            this.scvedelegacion = dto.scvedelegacion;
            this.scvenumerounidad = dto.scvenumerounidad;
            this.smesconsulta = dto.smesconsulta;
            this.scvenumerosala = dto.scvenumerosala;
            this.scveturno = dto.scveturno;
            this.ffactornino = dto.ffactornino;
            this.itipoTutorInicio = dto.itipoTutorInicio;
            this.itipoTutorFinal = dto.itipoTutorFinal;
            this.dfechaCambioTipoTutor = dto.dfechaCambioTipoTutor;
            this.bcontinuidadInicio = dto.bcontinuidadInicio;
            this.bcontinuidadFinal = dto.bcontinuidadFinal;
            this.dfechaContinuidad = dto.dfechaContinuidad;
        }

        public string sTipoAsistencia { get { return stipoasistencia; } set { stipoasistencia = value; } }
        public string sCURPNino { get { return scurpnino; } set { scurpnino = value; } }
        public DateTime dNacimiento { get { return dnacimiento; } set { dnacimiento = value; } }
        public DateTime dInscripcion { get { return dinscripcion; } set { dinscripcion = value; } }
        public DateTime dBaja { get { return dbaja; } set { dbaja = value; } }
        public string sCveMotivoBaja { get { return scvemotivobaja; } set { scvemotivobaja = value; } }
        public string sNombre { get { return snombre; } set { snombre = value; } }
        public DateTime dDia { get { return ddia; } set { ddia = value; } }
        public string sSalaActual { get { return ssalaactual; } set { ssalaactual = value; } }
        public string sSalaSiguiente { get { return ssalasiguiente; } set { ssalasiguiente = value; } }
        public short bEsManual { get { return besmanual; } set { besmanual = value; } }
        public string sCveDelegacion { get { return scvedelegacion; } set { scvedelegacion = value; } }
        public string sCveNumeroUnidad { get { return scvenumerounidad; } set { scvenumerounidad = value; } }
        public string sMesConsulta { get { return smesconsulta; } set { smesconsulta = value; } }
        public string sCveNumeroSala { get { return scvenumerosala; } set { scvenumerosala = value; } }
        public string sCveTurno { get { return scveturno; } set { scveturno = value; } }
        public decimal fFactorNino { get { return ffactornino; } set { ffactornino = value; } }
        public short iTipoTutorInicio { get { return itipoTutorInicio; } set { itipoTutorInicio = value; } }
        public short iTipoTutorFinal { get { return itipoTutorFinal; } set { itipoTutorFinal = value; } }
        public DateTime? dFechaCambioTipoTutor { get { return dfechaCambioTipoTutor; } set { dfechaCambioTipoTutor = value; } }
        public bool bContinuidadInicio { get { return bcontinuidadInicio; } set { bcontinuidadInicio = value; } }
        public bool bContinuidadFinal { get { return bcontinuidadFinal; } set { bcontinuidadFinal = value; } }
        public DateTime? dFechaContinuidad { get { return dfechaContinuidad; } set { dfechaContinuidad = value; } }

        /// <summary>
        /// Writes seventeen values. The fields from iTipoTutorInicio onward travel only through the
        /// properties and the copy constructor, and do not appear in this text. Dates print in the
        /// current culture's format, so the exact characters of the line depend on the thread
        /// culture.
        /// </summary>
        public override string ToString()
        {
            string sTxt = "";
            sTxt += base.ToString();
            sTxt += this.sTipoAsistencia + "|";
            sTxt += this.sCURPNino + "|";
            sTxt += this.dNacimiento.ToString() + "|";
            sTxt += this.dInscripcion.ToString() + "|";
            sTxt += this.dBaja.ToString() + "|";
            sTxt += this.sCveMotivoBaja + "|";
            sTxt += this.sNombre + "|";
            sTxt += this.dDia.ToString() + "|";
            sTxt += this.sSalaActual + "|";
            sTxt += this.sSalaSiguiente + "|";
            sTxt += this.bEsManual.ToString() + "|";
            sTxt += this.sCveDelegacion + "|";
            sTxt += this.sCveNumeroUnidad + "|";
            sTxt += this.sMesConsulta + "|";
            sTxt += this.sCveNumeroSala + "|";
            sTxt += this.sCveTurno + "|";
            sTxt += this.fFactorNino.ToString() + "|";
            return sTxt;
        }

    }
}
