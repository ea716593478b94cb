/*
 * Adds to NinoDto the report and display data kept for a child. It holds room and status texts,
 * perinatal and intake measures with their evaluations, a vaccine with its date, location and unit
 * keys, a report month and year, a linked person's names with an enrollment date and hand and
 * finger descriptions, and three census auto-properties. The full copy constructor copies through
 * the public properties after base(dto), while the NinoDto constructor relies on the base alone.
 * ToString appends 22 of these values after the base text as a pipe-terminated row, and
 * StartNullDto nulls the same 22 before calling the base.
 */
using System;

namespace BELDETOR.Dto.Expediente
{
    /// <summary>
    /// The three census auto-properties near the end have no initializers, so a new instance starts
    /// them at false, null and 0.
    /// </summary>
    public class NinoExtendedDto : NinoDto
    {
        #region constants

        #endregion constants

        #region constructors
        /// <summary>
        /// Fields start at their initializers: empty strings, zero numbers, and dfechaAplic at
        /// construction time. The person fields declared among the properties have no initializer,
        /// so their strings start null and dFechaEnrolamiento starts at DateTime.MinValue.
        /// </summary>
        public NinoExtendedDto() 
        { }

        /// <summary>
        /// Copies through the public properties rather than the fields, so any logic put into a
        /// setter also runs while copying; base(dto) handles the inherited part first. The body
        /// dereferences dto, so a null argument ends in an exception.
        /// </summary>
        public NinoExtendedDto(NinoExtendedDto dto) : base(dto)
        {
            this.iOpcion = dto.iOpcion;
            this.sDescEstatus = dto.sDescEstatus;
            this.sDescSala = dto.sDescSala;
            this.sTallaPerinatal = dto.sTallaPerinatal;
            this.nPesoPerinatal = dto.nPesoPerinatal;
            this.sDescVacuna = dto.sDescVacuna;
            this.dFechaAplic = dto.dFechaAplic;
            this.sDescLocalidad = dto.sDescLocalidad;
            this.sDescRegion = dto.sDescRegion;
            this.sCveNumeroSala = dto.sCveNumeroSala;
            this.sMesIngreso = dto.sMesIngreso;
            this.sNombreCompleto = dto.sNombreCompleto;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            this.sCveTurno = dto.sCveTurno;
            this.sInicioReporte = dto.sInicioReporte;
            this.iMes = dto.iMes;
            this.iAnio = dto.iAnio;
            this.nPesoIngreso = dto.nPesoIngreso;
            this.nTallaIngreso = dto.nTallaIngreso;
            // The two evaluation strings are copied through their properties here but nulled
            // through their fields in StartNullDto; both are equivalent because the setters only
            // assign.
            this.sEvalPeso = dto.sEvalPeso;
            this.sEvalTalla = dto.sEvalTalla;
            this.sNombrePersona = dto.sNombrePersona;
            this.sApellidoPaternoPersona = dto.sApellidoPaternoPersona;
            this.sApellidoMaternoPersona = dto.sApellidoMaternoPersona;
            this.sTipoPersona = dto.sTipoPersona ;
            // dFechaEnrolamiento is a non-nullable DateTime, so a concrete value is always copied,
            // including DateTime.MinValue when the source never set it.
            this.dFechaEnrolamiento = dto.dFechaEnrolamiento;
            this.sDescMano = dto.sDescMano;
            this.sDescDedo = dto.sDescDedo;
        }

        /// <summary>
        /// Wraps a plain NinoDto: only the base constructor takes values from dto. Every extended
        /// value keeps its initializer, for example iOpcion 0 and dfechaAplic at construction time,
        /// and the person strings stay null.
        /// </summary>
        public NinoExtendedDto(NinoDto dto) : base(dto)
        {}
        #endregion constructors

        #region fields
        /// <summary>
        /// Starts at 0, so ToString prints "0|" for a fresh object. After StartNullDto sets it to
        /// null, the column is just "|".
        /// </summary>
        private int? iopcion = 0;
        private String sdescEstatus = "";
        private String sdescSala = "";
        private String stallaPerinatal = "";
        /// <summary>
        /// A decimal keeps the scale of its literal, so 0.0M prints with one decimal place ("0.0"
        /// under a culture using a point), not as "0". The same holds for the three intake measures
        /// below.
        /// </summary>
        private decimal? npesoPerinatal = 0.0M;
        private String sdescVacuna = "";
        /// <summary>
        /// Defaults to the construction time, not to null, so a fresh object prints the moment it
        /// was built in this column.
        /// </summary>
        private DateTime? dfechaAplic = DateTime.Now;

        private String sdescLocalidad = "";
        private String sdescRegion = "";

        private String scvenumerosala = "";
        private String smesIngreso = "";
        private String snombreCompleto = "";
        private String scvedelegacion = "";
        private String scvenumerounidad = "";
        private String scveturno = "";
        private String sinicioreporte = "";

        /// <summary>
        /// Both start at 0 rather than at a real month or year, so a fresh object writes "0|0|" for
        /// these two columns.
        /// </summary>
        private int? imes = 0;
        private int? ianio = 0;

        private decimal? npesoingreso = 0.0M;
        private decimal? ntallaingreso = 0.0M;
        /// <summary>
        /// Not part of the ToString row; it is read and written only through nPCIngreso.
        /// </summary>
        private decimal? npcingreso = 0.0M;
        private String sevalpeso = "";
        private String sevaltalla = "";

        #endregion fields

        #region properties
        public String sEvalPeso
        {
            get { return sevalpeso; }
            set { sevalpeso = value; }
        }

        public String sEvalTalla
        {
            get { return sevaltalla; }
            set { sevaltalla = value; }
        }

        public decimal? nPesoIngreso
        {
            get { return npesoingreso; }
            set { npesoingreso = value; }
        }

        public decimal? nTallaIngreso
        {
            get { return ntallaingreso; }
            set { ntallaingreso = value; }
        }

        public decimal? nPCIngreso
        {
            get { return npcingreso; }
            set { npcingreso = value; }
        }

        public int? iOpcion
        {
            get { return iopcion; }
            set { iopcion = value; }
        }

        public String sDescSala
        {
            get { return sdescSala; }
            set { sdescSala = value; }
        }

        public String sDescEstatus
        {
            get { return sdescEstatus; }
            set { sdescEstatus = value; }
        }

        public String sTallaPerinatal
        {
            get { return stallaPerinatal; }
            set { stallaPerinatal = value; }
        }

        public decimal? nPesoPerinatal
        {
            get { return npesoPerinatal; }
            set { npesoPerinatal = value; }
        }

        public String sDescVacuna
        {
            get { return sdescVacuna; }
            set { sdescVacuna = value; }
        }

        public DateTime? dFechaAplic
        {
            get { return dfechaAplic; }
            set { dfechaAplic = value; }
        }

        public String sDescLocalidad
        {
            get { return sdescLocalidad; }
            set { sdescLocalidad = value; }
        }

        public String sDescRegion
        {
            get { return sdescRegion; }
            set { sdescRegion = value; }
        }

        public String sCveNumeroSala
        {
            get { return scvenumerosala; }
            set { scvenumerosala = value; }
        }

        public String sMesIngreso
        {
            get { return smesIngreso; }
            set { smesIngreso = value; }
        }

        public String sNombreCompleto
        {
            get { return snombreCompleto; }
            set { snombreCompleto = value; }
        }

        public String sCveDelegacion
        {
            get { return scvedelegacion; }
            set { scvedelegacion = value; }
        }

        public String sCveNumeroUnidad
        {
            get { return scvenumerounidad; }
            set { scvenumerounidad = value; }
        }

        public String sCveTurno
        {
            get { return scveturno; }
            set { scveturno = value; }
        }

        public String sInicioReporte
        {
            get { return sinicioreporte; }
            set { sinicioreporte = value; }
        }

        public int? iMes
        {
            get { return imes; }
            set { imes = value; }
        }

        public int? iAnio
        {
            get { return ianio; }
            set { ianio = value; }
        }


        /// <summary>
        /// This field and the next person strings have no initializer, unlike the fields above, so
        /// they start null until set.
        /// </summary>
        private String snombrepersona;
        public String sNombrePersona
        {
            get { return snombrepersona; }
            set { snombrepersona = value; }
        }
        private String sapellidopaternopersona;
        public String sApellidoPaternoPersona
        {
            get { return sapellidopaternopersona; }
            set { sapellidopaternopersona = value; }
        }
        private String sapellidomaternopersona;
        public String sApellidoMaternoPersona
        {
            get { return sapellidomaternopersona; }
            set { sapellidomaternopersona = value; }
        }
        private String stipopersona;
        public String sTipoPersona
        {
            get { return stipopersona; }
            set { stipopersona = value; }
        }
        /// <summary>
        /// Non-nullable, so it can never hold null; an unset instance holds DateTime.MinValue.
        /// </summary>
        private DateTime dfechaenrolamiento;
        public DateTime dFechaEnrolamiento
        {
            get { return dfechaenrolamiento; }
            set { dfechaenrolamiento = value; }
        }
        private String sdescmano;
        public String sDescMano
        {
            get { return sdescmano; }
            set { sdescmano = value; }
        }
        private String sdescdedo;
        public String sDescDedo
        {
            get { return sdescdedo; }
            set { sdescdedo = value; }
        }
        #endregion properties

        #region properties constructors
        //Indica si el niño fue integrado en el mes del reporte de censo activo
        public Boolean bIntegracion { get; set; }

        //Clave de Sala del mes siguiente
        public string sCveNumeroSalaMesSiguiente { get; set; }

        //Contador que indica cuántos registros hay en la sala actual.
        public short iNumeroRegistrosEnSalaActual { get; set; }
        #endregion properties constructors

        #region properties service layer

        #endregion properties service layer

        #region methods
        /// <summary>
        /// Appends 22 values after the base text, each followed by "|". Null strings and null
        /// nullable numbers or dates all print as empty columns. Example: a fresh instance gives
        /// "0|" for iOpcion, "0.0|" for nPesoPerinatal, the construction time for dFechaAplic, and
        /// "0|0|" for iMes and iAnio.
        /// </summary>
        public override String ToString()
        {
            String sConcatena = "";
            sConcatena += base.ToString();
            sConcatena += iOpcion.ToString() + "|";
            sConcatena += sDescSala + "|";
            sConcatena += sDescEstatus + "|";
            sConcatena += sTallaPerinatal + "|";
            sConcatena += nPesoPerinatal.ToString() + "|";
            sConcatena += sDescVacuna + "|";
            sConcatena += dFechaAplic.ToString() + "|";
            sConcatena += sDescLocalidad + "|";
            sConcatena += sDescRegion + "|";
            sConcatena += sCveNumeroSala + "|";
            sConcatena += sMesIngreso + "|";
            sConcatena += sNombreCompleto + "|";
            sConcatena += sCveDelegacion + "|";
            sConcatena += sCveNumeroUnidad + "|";
            sConcatena += sCveTurno + "|";
            sConcatena += sInicioReporte + "|";
            sConcatena += iMes.ToString() + "|";
            sConcatena += iAnio.ToString() + "|";
            // Height is written before weight here, the reverse of the copy constructor's order;
            // anything that splits the row by position must follow this order.
            sConcatena += nTallaIngreso.ToString() + "|";
            sConcatena += nPesoIngreso.ToString() + "|";
            sConcatena += sEvalPeso + "|";
            sConcatena += sEvalTalla + "|";
            return sConcatena;
        }

        /// <summary>
        /// Metodo que coloca a null todos los campos de la clase NinoExtendedDto.
        /// </summary>
        public override void StartNullDto()   
        {
            // Nulls exactly the 22 values that ToString writes, then calls the base. The person
            // fields, dFechaEnrolamiento, nPCIngreso and the census properties keep their values,
            // and ToString afterwards prints an empty column for each nulled value.
            this.iOpcion = null;
            this.sDescSala = null;
            this.sDescEstatus = null;
            this.sTallaPerinatal = null;
            this.nPesoPerinatal = null;
            this.sDescVacuna = null;
            this.dFechaAplic = null;
            this.sDescLocalidad = null;
            this.sDescRegion = null;
            this.sCveNumeroSala = null;
            this.sMesIngreso = null;
            this.sNombreCompleto = null;
            this.sCveDelegacion = null;
            this.sCveNumeroUnidad = null;
            this.sCveTurno = null;
            this.sInicioReporte = null;
            this.iMes = null;
            this.iAnio = null;
            this.nPesoIngreso = null;
            this.nTallaIngreso = null;
            this.sevalpeso = null;
            this.sevaltalla = null;
            base.StartNullDto();
        }
        #endregion methods
    }
}
