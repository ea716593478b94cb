/*
 * Holds one row of an attendance report: sTipoAsistencia, sCURPNino and sNombre, four dates, the
 * current and next sala, claves for delegación, unit, sala, turno and motivo de baja, the
 * consulted month, a manual marker stored as a number and a decimal factor. Instances come from
 * the default constructor plus setters or from the copy constructor. ToString writes every value
 * pipe-delimited after AbstractDto's text.
 */
using System;

namespace BELDETOR.Dto.ControlPoblacion
{
    /// <summary>
    /// Definición del objeto DTO
    /// </summary>
    public class ReporteAsistenciaDto : AbstractDto
    {
        #region Atributos
        private string stipoasistencia = "";
        private string scurpnino = "";
        /// <summary>
        /// Each DateTime default is DateTime.Now, read when the instance is built. A fresh object
        /// therefore holds its creation time, not an empty date, in dNacimiento, dInscripcion,
        /// dBaja and dDia. The four can differ by a few ticks because each initializer reads the
        /// clock separately.
        /// </summary>
        private DateTime dnacimiento = System.DateTime.Now;
        private DateTime dinscripcion = System.DateTime.Now;
        private DateTime dbaja = System.DateTime.Now;
        private string scvemotivobaja = "";
        private string snombre = "";
        private DateTime ddia = System.DateTime.Now;
        private string ssalaactual = "";
        private string ssalasiguiente = "";
        /// <summary>
        /// besmanual is an Int16, not a bool, so ToString writes it as a number such as 0 or 1
        /// instead of True or False.
        /// </summary>
        private Int16 besmanual = 0;
        private string scvedelegacion = "";
        private string scvenumerounidad = "";
        /// <summary>
        /// smesconsulta is plain text, and this class does not check its format.
        /// </summary>
        private string smesconsulta = "";
        private string scvenumerosala = "";
        private string scveturno = "";
        /// <summary>
        /// The literal 0.0m keeps one decimal place, so a fresh instance prints this value as 0.0
        /// under a culture that uses a period as decimal separator.
        /// </summary>
        private decimal ffactornino = 0.0m;

        /// <summary>
        /// Constructor por omisión
        /// </summary>
        public ReporteAsistenciaDto() { }

        /// <summary>
        /// Constructor por copia
        /// </summary>
        public ReporteAsistenciaDto(ReporteAsistenciaDto dto)
        {

            // Copies the fields declared here one by one, while the AbstractDto part comes from
            // its parameterless constructor; a null dto throws NullReferenceException. DateTime,
            // Int16 and decimal are value types and strings are immutable, so changing either
            // instance afterwards does not affect the other.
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

        }
        #endregion

        #region Métodos
        /// <summary>
        /// Propiedades del DTO
        /// </summary>
        public string sTipoAsistencia
        {
            get { return stipoasistencia; }
            set { stipoasistencia = value; }
        }
        public string sCURPNino
        {
            get { return scurpnino; }
            set { scurpnino = value; }
        }
        public DateTime dNacimiento
        {
            get { return dnacimiento; }
            set { dnacimiento = value; }
        }
        public DateTime dInscripcion
        {
            get { return dinscripcion; }
            set { dinscripcion = value; }
        }
        public DateTime dBaja
        {
            get { return dbaja; }
            set { dbaja = value; }
        }
        public string sCveMotivoBaja
        {
            get { return scvemotivobaja; }
            set { scvemotivobaja = value; }
        }
        public string sNombre
        {
            get { return snombre; }
            set { snombre = value; }
        }
        public DateTime dDia
        {
            get { return ddia; }
            set { ddia = value; }
        }
        public string sSalaActual
        {
            get { return ssalaactual; }
            set { ssalaactual = value; }
        }
        public string sSalaSiguiente
        {
            get { return ssalasiguiente; }
            set { ssalasiguiente = value; }
        }
        public Int16 bEsManual
        {
            get { return besmanual; }
            set { besmanual = value; }
        }
        public string sCveDelegacion
        {
            get { return scvedelegacion; }
            set { scvedelegacion = value; }
        }
        public string sCveNumeroUnidad
        {
            get { return scvenumerounidad; }
            set { scvenumerounidad = value; }
        }
        public string sMesConsulta
        {
            get { return smesconsulta; }
            set { smesconsulta = value; }
        }
        public string sCveNumeroSala
        {
            get { return scvenumerosala; }
            set { scvenumerosala = value; }
        }
        public string sCveTurno
        {
            get { return scveturno; }
            set { scveturno = value; }
        }
        public decimal fFactorNino
        {
            get { return ffactornino; }
            set { ffactornino = value; }
        }
        /// <summary>
        /// Método ToString del DTO
        /// </summary>
        public override string ToString()
        {
            // Writes all seventeen values in declaration order, each followed by '|', and null
            // strings become empty fields. DateTime and decimal are converted with the current
            // culture, so dates include the time of day and the text can change with regional
            // settings.
            var s = "";
            s += base.ToString();
            s = s + sTipoAsistencia + "|";
            s = s + sCURPNino + "|";
            s = s + dNacimiento + "|";
            s = s + dInscripcion + "|";
            s = s + dBaja + "|";
            s = s + sCveMotivoBaja + "|";
            s = s + sNombre + "|";
            s = s + dDia + "|";
            s = s + sSalaActual + "|";
            s = s + sSalaSiguiente + "|";
            s = s + bEsManual + "|";
            s = s + sCveDelegacion + "|";
            s = s + sCveNumeroUnidad + "|";
            s = s + sMesConsulta + "|";
            s = s + sCveNumeroSala + "|";
            s = s + sCveTurno + "|";
            s = s + fFactorNino + "|";
            return s;
        }
        #endregion
    }
}
