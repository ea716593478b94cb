/*
 * Extends NinoTallaPesoDto with the data shown for a child's height and weight follow-up. It holds
 * age and months completed as text, birth date, name, room, a month label with start and end
 * dates, perinatal weight, height and weight as text, and last and scheduled measurement dates. It
 * also holds location keys, an IMC value, action and description texts for weight and height, and
 * the bMayor2A flag. The copy constructor copies the private fields directly after base(dto).
 * ToString appends them after the base text as a pipe-terminated row.
 */
using System;

namespace BELDETOR.Dto.Expediente
{
    public class NinoTallaPesoExtendedDto : NinoTallaPesoDto
    {
        #region constants
        /// <summary>Property names, for binding grid columns by name.</summary>
        public enum Fields { sCURPNino, sNombreNino, sSala, sPeso, sTalla, dFechaMedicion }
        #endregion constants

        #region constructors
        /// <summary>
        /// String fields start empty and the decimals at 0.0. The four non-nullable dates and
        /// dfechaUltimaMedicion start at the moment of construction.
        /// </summary>
        public NinoTallaPesoExtendedDto()
        { }

        /// <summary>
        /// Copies the private fields directly after base(dto) has copied the inherited part. The
        /// body dereferences dto, so a null argument ends in an exception.
        /// </summary>
        public NinoTallaPesoExtendedDto(NinoTallaPesoExtendedDto dto)
            : base(dto)
        {
            this.sedad = dto.sedad;
            this.dfechaNacimiento = dto.dfechaNacimiento;
            this.snombreNino  = dto.snombreNino;
            this.ssala = dto.ssala;
            this.smes = dto.smes;
            this.dfechaInicio = dto.dfechaInicio;
            this.dfechaFin = dto.dfechaFin;
            this.npesoPerinatal = dto.npesoPerinatal;
            this.stalla = dto.stalla;
            this.speso = dto.speso;
            this.dfechaUltimaMedicion = dto.dfechaUltimaMedicion;
            this.scveNumeroSala = dto.scveNumeroSala;
            this.scveDelegacion = dto.scveDelegacion;
            this.scveLocalidad = dto.scveLocalidad;
            this.nimc = dto.nimc;
            this.dfechaprogramada = dto.dfechaprogramada;
            this.saccionesp = dto.saccionesp;
            this.saccionest = dto.saccionest;
            this.sdescripcionpeso = dto.sdescripcionpeso;
            this.sdescripciontalla = dto.sdescripciontalla;
            
            this.smesescumplidos = dto.smesescumplidos;

            this.bmayor2A = dto.bmayor2A;
        }
        #endregion constructors

        #region fields
        /// <summary>
        /// Only dfechaUltimaMedicion is nullable; the other dates, nPesoPerinatal, nimc and
        /// bmayor2A are value types, so they always hold a value and never print as empty.
        /// </summary>
        private String sedad = "";
        private DateTime dfechaNacimiento = DateTime.Now;
        private String snombreNino = "";
        private String ssala = "";
        private String smes = "";
        private DateTime dfechaInicio = DateTime.Now;
        private DateTime dfechaFin = DateTime.Now;
        private decimal npesoPerinatal = 0.0M;
        private String stalla = "";
        private String speso = "";
        private DateTime? dfechaUltimaMedicion = DateTime.Now;
        private String scveNumeroSala = "";
        private String scveDelegacion = "";
        private String scveLocalidad = "";
        private decimal nimc = 0.0M;
        private DateTime dfechaprogramada = DateTime.Now;
        private String saccionesp = "";
        private String saccionest = "";

        private String smesescumplidos = "";
        

        private String sdescripcionpeso = "";
        private String sdescripciontalla = "";

        private Boolean bmayor2A = false;
        #endregion fields

        #region properties
        public string sMesesCumplidos
        {
            get { return smesescumplidos; }
            set { smesescumplidos = value; }
        }

        public string sAccionesP
        {
            get { return saccionesp; }
            set { saccionesp = value; }
        }

        public string sAccionesT
        {
            get { return saccionest; }
            set { saccionest = value; }
        }

        public decimal nImc
        {
            get { return nimc; }
            set { nimc = value; }
        }

        public DateTime dFechaProgramada
        {
            get { return dfechaprogramada; }
            set { dfechaprogramada = value; }
        }

        public String sEdad
        {
            get { return sedad; }
            set { sedad = value; }
        }

        public DateTime dFechaNacimiento
        {
            get { return dfechaNacimiento; }
            set { dfechaNacimiento = value; }
        }

        public String sNombreNino
        {
            get { return snombreNino; }
            set { snombreNino = value; }
        }

        public String sSala
        {
            get { return ssala; }
            set { ssala = value; }
        }

        public String sMes
        {
            get { return smes; }
            set { smes = value; }
        }

        public DateTime dFechaInicio
        {
            get { return dfechaInicio; }
            set { dfechaInicio = value; }
        }

        public DateTime dFechaFin
        {
            get { return dfechaFin; }
            set { dfechaFin = value; }
        }

        public decimal nPesoPerinatal
        {
            get { return npesoPerinatal; }
            set { npesoPerinatal = value; }
        }

        public String sTalla
        {
            get { return stalla; }
            set { stalla = value; }
        }

        public String sPeso
        {
            get { return speso; }
            set { speso = value; }
        }

        public DateTime? dFechaUltimaMedicion
        {
            get { return dfechaUltimaMedicion; }
            set { dfechaUltimaMedicion = value; }
        }

        public String sCveNumeroSala
        {
            get { return scveNumeroSala; }
            set { scveNumeroSala = value; }
        }

        public String sCveDelegacion
        {
            get { return scveDelegacion; }
            set { scveDelegacion = value; }
        }

        public String sCveLocalidad
        {
            get { return scveLocalidad; }
            set { scveLocalidad = value; }
        }

        public String sDescripcionPeso
        {
            get { return sdescripcionpeso; }
            set { sdescripcionpeso = value; }
        }

        public String sDescripcionTalla
        {
            get { return sdescripciontalla; }
            set { sdescripciontalla = value; }
        }

        public bool bMayor2A
        {
            get { return bmayor2A; }
            set { bmayor2A = value; }
        }
        #endregion properties

        #region properties constructors

        #endregion properties constructors

        #region properties service layer

        #endregion properties service layer

        #region methods
        /// <summary>
        /// Appends 22 values after the base text, each followed by "|". The four plain dates use
        /// ToShortDateString and show only the date in the current culture's short format.
        /// dFechaUltimaMedicion uses the nullable ToString, which includes the time and prints
        /// empty when null.
        /// </summary>
        public override String ToString()
        {
            String sConcatena = "";
            sConcatena += base.ToString();
            sConcatena += sMesesCumplidos + "|";
            sConcatena += sEdad + "|";
            sConcatena += dFechaNacimiento.ToShortDateString() + "|";
            // The strings from sNombreNino through sCveLocalidad are called with ToString, so any
            // of them being null throws NullReferenceException. sMesesCumplidos, sEdad and the
            // action and description texts are concatenated directly and print as empty when null.
            sConcatena += sNombreNino.ToString() + "|";
            sConcatena += sSala.ToString() + "|";
            sConcatena += sMes.ToString() + "|";
            sConcatena += dFechaInicio.ToShortDateString() + "|";
            sConcatena += dFechaFin.ToShortDateString() + "|";
            sConcatena += nPesoPerinatal.ToString() + "|";
            // Weight comes before height in the row, while the copy constructor handles stalla
            // first; anything that splits the row by position must follow this order.
            sConcatena += sPeso.ToString() + "|";
            sConcatena += sTalla.ToString() + "|";
            sConcatena += dFechaUltimaMedicion.ToString() + "|";
            sConcatena += sCveNumeroSala.ToString() + "|";
            sConcatena += sCveDelegacion.ToString() + "|";
            sConcatena += sCveLocalidad.ToString() + "|";
            sConcatena += dFechaProgramada.ToShortDateString() + "|";
            sConcatena += sAccionesP + "|";
            sConcatena += sAccionesT + "|";
            sConcatena += nImc.ToString() + "|";
            sConcatena += sDescripcionPeso + "|";
            sConcatena += sDescripcionTalla + "|";
            // Boolean.ToString gives "True" or "False", so the last column always holds one of
            // those two words.
            sConcatena += bMayor2A.ToString() + "|";
            return sConcatena;
        }
        #endregion methods
    }
}
