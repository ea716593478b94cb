using System;
using System.Collections;

namespace BELDETOR.Dto.Expediente
{
    /// <summary>
    /// Clase extendida para la DTO cartillavacunacion
    /// </summary>
    public class CartillaVacunacionExtendedDto : CartillaVacunacionDto
    {
        #region Atributos

        /// <summary>
        /// Extended vaccination-card row: display texts, unit, delegation and locality keys, month
        /// and year, skipped vaccines, child data, report position fields and a reschedule flag.
        /// </summary>
        private string sdescripcion = "";

        private string sdescDosis = "";

        private string sicono = "";

        /// <summary>
        /// The Nullable ints start at 0, not null. Only StartNullDto or a setter makes them null.
        /// </summary>
        private System.Nullable<int> icveTipoVacuna = new System.Nullable<int>(0);

        private string scveNumeroUnidad = "";

        private string scveDelegacion = "";

        private System.Nullable<int> imes = new System.Nullable<int>(0);

        private System.Nullable<int> ianio = new System.Nullable<int>(0);

        /// <summary>
        /// Starts as an empty list, so a new object can be added to without a null check. After
        /// StartNullDto it is null.
        /// </summary>
        private System.Collections.ArrayList alvacunasOmitidas = new System.Collections.ArrayList();

        private string svacunasOmitidas = "";

        private string snombrecompleto = "";

        /// <summary>
        /// DateTime.Now is read when each object is created, so two new objects can hold different
        /// times. The copy constructor takes the source's values instead.
        /// </summary>
        private System.DateTime dfechanacimiento = System.DateTime.Now;

        private System.DateTime dfechainscripcion = System.DateTime.Now;

        private string sdescvacuna = "";

        /// <summary>
        /// iFila, iColumna and iCveReporteExcel are plain ints. They start at 0 and can never be
        /// null.
        /// </summary>
        private int ifila = 0;

        private int icolumna = 0;

        private int icvereporteexcel = 0;

        private string stipopersona = "";

        private string scveLocalidad = "";

        private string sdescsala = "";

        /// <summary>
        /// Starts as false. As a bool it is never cleared to null.
        /// </summary>
        private bool breprogramada = false;

        private string senfermedad = "";

        #endregion Atributos       

        #region Constructores
        /// <summary>
        /// Constructor de la clase vacio
        /// </summary>
        public CartillaVacunacionExtendedDto()
        { }

        /// <summary>
        /// Constructor de la clase
        /// </summary>
        /// <param name="dto">El dto de la clase</param>
        public CartillaVacunacionExtendedDto(CartillaVacunacionExtendedDto dto)
            : base(dto)
        {
            // The base constructor has copied the CartillaVacunacionDto fields, and these lines
            // copy the extended ones. A field added to this class must be listed here too, or the
            // copy keeps its default.
            this.sdescripcion = dto.sdescripcion;
            // Goes through the property rather than the field. The setter only assigns, so the
            // result is the same.
            this.sDescDosis = dto.sDescDosis;
            this.sicono = dto.sicono;
            this.alvacunasOmitidas = dto.alvacunasOmitidas;
            this.scveNumeroUnidad = dto.scveNumeroUnidad;
            this.scveDelegacion = dto.scveDelegacion;
            this.imes = dto.imes;
            this.ianio = dto.ianio;
            this.icveTipoVacuna = dto.icveTipoVacuna;
            this.svacunasOmitidas = dto.svacunasOmitidas;
            this.snombrecompleto = dto.snombrecompleto;
            this.dfechanacimiento = dto.dfechanacimiento;
            this.dfechainscripcion = dto.dfechainscripcion;
            this.sdescvacuna = dto.sdescvacuna;
            this.ifila = dto.ifila;
            this.icolumna = dto.icolumna;
            this.icvereporteexcel = dto.icvereporteexcel;
            this.stipopersona = dto.stipopersona;
            this.scveLocalidad = dto.scveLocalidad;
            this.sdescsala = dto.sdescsala;
            this.breprogramada = dto.breprogramada;
            this.senfermedad = dto.senfermedad;
        }

        #endregion Constructores

        #region Propiedades

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sDescripcion
        /// </summary>
        public string sDescripcion
        {
            get { return sdescripcion; }
            set { this.sdescripcion = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sDescDosis
        /// </summary>
        public string sDescDosis
        {
            get { return sdescDosis; }
            set { this.sdescDosis = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sIcono
        /// </summary>
        public string sIcono
        {
            get { return sicono; }
            set { this.sicono = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad iCveTipoVacuna
        /// </summary>
        public System.Nullable<int> iCveTipoVacuna
        {
            get { return icveTipoVacuna; }
            set { this.icveTipoVacuna = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sCveNumeroUnidad
        /// </summary>
        public string sCveNumeroUnidad
        {
            get { return scveNumeroUnidad; }
            set { this.scveNumeroUnidad = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sCveDelegacion
        /// </summary>
        public string sCveDelegacion
        {
            get { return scveDelegacion; }
            set { this.scveDelegacion = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad iMes
        /// </summary>
        public System.Nullable<int> iMes
        {
            get { return imes; }
            set { this.imes = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad iAnio
        /// </summary>
        public System.Nullable<int> iAnio
        {
            get { return ianio; }
            set { this.ianio = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad alVacunasOmitidas
        /// </summary>
        public System.Collections.ArrayList alVacunasOmitidas
        {
            get { return alvacunasOmitidas; }
            set { this.alvacunasOmitidas = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sVacunasOmitidas
        /// </summary>
        public string sVacunasOmitidas
        {
            get { return svacunasOmitidas; }
            set { this.svacunasOmitidas = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sNombreCompleto
        /// </summary>
        public string sNombreCompleto
        {
            get { return snombrecompleto; }
            set { this.snombrecompleto = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad dFechaNacimiento
        /// </summary>
        public System.DateTime dFechaNacimiento
        {
            get { return dfechanacimiento; }
            set { this.dfechanacimiento = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad dFechaInscripcion
        /// </summary>
        public System.DateTime dFechaInscripcion
        {
            get { return dfechainscripcion; }
            set { this.dfechainscripcion = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sDescVacuna
        /// </summary>
        public string sDescVacuna
        {
            get { return sdescvacuna; }
            set { this.sdescvacuna = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad iFila
        /// </summary>
        public int iFila
        {
            get { return ifila; }
            set { this.ifila = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad iColumna
        /// </summary>
        public int iColumna
        {
            get { return icolumna; }
            set { this.icolumna = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad iCveReporteExcel
        /// </summary>
        public int iCveReporteExcel
        {
            get { return icvereporteexcel; }
            set { this.icvereporteexcel = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sTipoPersona
        /// </summary>
        public string sTipoPersona
        {
            get { return stipopersona; }
            set { this.stipopersona = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sCveLocalidad
        /// </summary>
        public string sCveLocalidad
        {
            get { return scveLocalidad; }
            set { this.scveLocalidad = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sDescSala
        /// </summary>
        public string sDescSala
        {
            get { return sdescsala; }
            set { this.sdescsala = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad bReprogramada
        /// </summary>
        public bool bReprogramada
        {
            get { return breprogramada; }
            set { this.breprogramada = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sEnfermedad
        /// </summary>
        public string sEnfermedad
        {
            get { return senfermedad; }
            set { this.senfermedad = value; }
        }        

        #endregion Propiedades

        #region Metodos
        /// <summary>
        /// Muestra el contenido del dto en una cadena
        /// </summary>
        /// <returns>regresa el contenido del dto en una cadena</returns>
        public override string ToString()
        {
            string result = "";
            // Base text first, then the extended values in field order, each followed by "|".
            // ToString on a null Nullable returns "", so a null month or year prints as an empty
            // slot.
            result += base.ToString();
            result += this.sDescripcion + "|";
            result += this.sDescDosis + "|";
            result += this.sIcono + "|";            
            result += this.iCveTipoVacuna.ToString() + "|";
            result += this.sCveNumeroUnidad + "|";
            result += this.sCveDelegacion + "|";
            result += this.iMes.ToString() + "|";
            result += this.iAnio.ToString() + "|";            
            result += this.alVacunasOmitidas + "|";
            result += this.sVacunasOmitidas + "|";
            result += this.sNombreCompleto + "|";
            // Both dates use the current culture's short date pattern. A new, uncopied object
            // prints the date it was created.
            result += this.dFechaNacimiento.ToShortDateString() + "|";
            result += this.dFechaInscripcion.ToShortDateString() + "|";
            result += this.sDescVacuna + "|";
            result += this.iFila.ToString() + "|";
            result += this.iColumna.ToString() + "|";
            result += this.iCveReporteExcel.ToString() + "|";
            result += this.sTipoPersona + "|";
            result += this.sCveLocalidad + "|";
            result += this.sDescSala + "|";
            // Prints "True" or "False".
            result += this.bReprogramada.ToString() + "|";
            result += this.sEnfermedad + "|";
            return result;
        }

        /// <summary>
        /// Pone en null todas las propiedades del dto extendido
        /// </summary>
        public override void StartNullDto()
        {


            // Only the reference and Nullable fields are cleared. dFechaNacimiento,
            // dFechaInscripcion, iFila, iColumna, iCveReporteExcel and bReprogramada are value
            // types and keep their current values.
            this.sDescripcion = null;
            this.sDescDosis = null;
            this.sIcono = null;            
            this.iCveTipoVacuna = null;
            this.sCveNumeroUnidad = null;
            this.sCveDelegacion = null;
            this.iMes = null;
            this.iAnio = null;            
            // After this call, code that adds to alVacunasOmitidas must assign a new list first.
            this.alVacunasOmitidas = null;
            this.sVacunasOmitidas = null;
            this.sNombreCompleto = null;            
            this.sDescVacuna = null;
            this.sTipoPersona = null;
            this.sCveLocalidad = null;
            this.sDescSala = null;
            this.sEnfermedad = null;

            // Runs after the extended fields so that the base card fields are reset too.
            base.StartNullDto();
        }
        #endregion Metodos
    }
}
