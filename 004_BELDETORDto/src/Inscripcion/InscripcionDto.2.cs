/*
 * Holds a child's enrollment record: CURP, entry month, room key, year, folio, status, expected
 * enrollment date, delegation and unit keys and birth date, plus a nullable disability flag and a
 * second room key. Values arrive through the eleven-argument constructor, the copy constructor or
 * the property setters. ToString prints only part of this state.
 */
using System;

namespace BELDETOR.Dto.Inscripcion
{
    public class InscripcionDto: AbstractDto
    {
        #region Attributes
        /// <summary>
        /// iinscribir has no property; it is set only by the two constructors, and the only read of
        /// it is in the copy constructor.
        /// </summary>
        private int iinscribir = 0;
        private string scurpNino = "";
        private string smesIngreso = "";
        private string scveNumeroSala = "";
        private Int16 sianio = 0;
        private decimal dcfolio = 0m;
        private Int16 icveEstatus = 0;
        /// <summary>
        /// Both dates default to DateTime.Now at construction, so an object built with the
        /// parameterless constructor carries the current date and time.
        /// </summary>
        private DateTime dfechaProbableInscripcion = DateTime.Now;
        private string scveDelegacion = "";
        private string scveNumUnidad = "";
        private DateTime dfechaNacimiento = DateTime.Now;

        #endregion
        #region Default constructor
        public InscripcionDto() { }
        /// <summary>
        /// Parameters map by position: cveDel goes to scveDelegacion, CveUnidad to scveNumUnidad
        /// and fechaNacimiento to dfechaNacimiento, and the rest match their field names.
        /// bDiscapacidad and sCveNumeroSalaDiscapacidad are not parameters, so they stay null.
        /// </summary>
        public InscripcionDto(int iinscribir,string scurpNino, string smesIngreso, string scveNumeroSala, Int16 sianio, 
            decimal dcfolio, Int16  icveEstatus, DateTime dfechaProbableInscripcion,string cveDel, string CveUnidad,
            DateTime fechaNacimiento)
        {
            this.iinscribir = iinscribir;
            this.scurpNino = scurpNino;
            this.smesIngreso = smesIngreso;
            this.scveNumeroSala =scveNumeroSala;
            this.sianio = sianio;
            this.dcfolio = dcfolio;
            this.icveEstatus = icveEstatus;
            this.dfechaProbableInscripcion = dfechaProbableInscripcion;
            this.scveDelegacion = cveDel;
            this.scveNumUnidad = CveUnidad;
            this.dfechaNacimiento = fechaNacimiento;
        }
        /// <summary>
        /// Copies the eleven backing fields, including iinscribir; the auto-properties
        /// bDiscapacidad and sCveNumeroSalaDiscapacidad are not copied and are null in the new
        /// object.
        /// </summary>
        public InscripcionDto(InscripcionDto dto)
        {
            this.iinscribir = dto.iinscribir;
            this.scurpNino = dto.scurpNino;
            this.smesIngreso = dto.smesIngreso;
            this.scveNumeroSala = dto.scveNumeroSala;
            this.sianio = dto.sianio;
            this.dcfolio = dto.dcfolio;
            this.icveEstatus = dto.icveEstatus;
            this.dfechaProbableInscripcion = dto.dfechaProbableInscripcion;
            this.scveDelegacion = dto.scveDelegacion;
            this.scveNumUnidad = dto.scveNumUnidad;
            this.dfechaNacimiento = dto.dfechaNacimiento;

        }
        #endregion
        #region Implementation of abstract methods
        #endregion
        #region Method re-implementation
        #endregion
        #region Class specific
        public String sCURPNino
        {
            get { return scurpNino; }
            set { scurpNino = value; }
        }
        public String sMesIngreso
        {
            get { return smesIngreso; }
            set { smesIngreso = value; }
        }
        public String sCveNumeroSala
        {
            get { return scveNumeroSala; }
            set { scveNumeroSala = value; }
        }
        public Int16 siAnio
        {
            get { return sianio; }
            set { sianio = value; }
        }
        public decimal dcFolio
        {
            get { return dcfolio; }
            set { dcfolio = value ; }
        }
        public Int16 iCveEstatus
        {
            get { return icveEstatus; }
            set { icveEstatus = value; }
        }
        public DateTime dFechaProbableInscripcion
        {
            get { return dfechaProbableInscripcion; }
            set { dfechaProbableInscripcion = value; }
        }

        public string sCveDelegacion
        {
            get { return scveDelegacion; }
            set { scveDelegacion = value; }
        }

        public string sCveNumUnidad
        {
            get { return scveNumUnidad; }
            set { scveNumUnidad = value; }
        }

        public DateTime dFechaNacimiento
        {
            get { return dfechaNacimiento; }
            set { dfechaNacimiento = value; }
        }

        /// <summary>
        /// Unlike the other members, which start at empty strings, zero or the current time, this
        /// flag and sCveNumeroSalaDiscapacidad start as null.
        /// </summary>
        public bool? bDiscapacidad { get; set; }

        public string sCveNumeroSalaDiscapacidad { get; set; }

        #endregion 
        #region Methods override Object

        #region toString()
        /// <summary>
        /// Appends the CURP, entry month, room key, year, folio, status and expected date after the
        /// AbstractDto text, each followed by '|'. The delegation, unit, birth date, iinscribir and
        /// the two disability members are not printed. A folio of 15m prints as "15". The date uses
        /// DateTime.ToString, which includes the time and follows the current culture.
        /// </summary>
        public override String ToString()
        {
			string temp = "";
            temp+= base.ToString();
            temp += this.sCURPNino + "|";
            temp += this.sMesIngreso + "|";
            temp += this.sCveNumeroSala + "|";
            temp += this.siAnio.ToString() + "|";  
            temp += this.dcFolio.ToString() + "|";
            temp += this.iCveEstatus.ToString() + "|";
            temp += this.dFechaProbableInscripcion.ToString() + "|";
			return temp ;
        }
        #endregion
        #endregion
        #region Method to declare Object test null

        #endregion
    }
}
